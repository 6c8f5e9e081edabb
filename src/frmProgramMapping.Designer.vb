<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgramMapping
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgramMapping))
        Me.dgvProgrammMapping = New System.Windows.Forms.DataGridView()
        Me.ProgramName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VerbindenMit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.taskmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.dgvProgrammMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvProgrammMapping
        '
        Me.dgvProgrammMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProgrammMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ProgramName, Me.VerbindenMit})
        Me.dgvProgrammMapping.Location = New System.Drawing.Point(12, 14)
        Me.dgvProgrammMapping.Name = "dgvProgrammMapping"
        Me.dgvProgrammMapping.RowHeadersWidth = 60
        Me.dgvProgrammMapping.Size = New System.Drawing.Size(794, 579)
        Me.dgvProgrammMapping.TabIndex = 6
        '
        'ProgramName
        '
        Me.ProgramName.HeaderText = "Program Name"
        Me.ProgramName.Name = "ProgramName"
        Me.ProgramName.Width = 200
        '
        'VerbindenMit
        '
        Me.VerbindenMit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VerbindenMit.HeaderText = "Verbinden Mit_"
        Me.VerbindenMit.Name = "VerbindenMit"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.butOK.FlatAppearance.BorderSize = 2
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butOK.Location = New System.Drawing.Point(460, 600)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(170, 43)
        Me.butOK.TabIndex = 17
        Me.butOK.Text = "OK_"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.butCancel.FlatAppearance.BorderSize = 2
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butCancel.Location = New System.Drawing.Point(636, 600)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(170, 43)
        Me.butCancel.TabIndex = 16
        Me.butCancel.Text = "Cancel_"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'taskmenu
        '
        Me.taskmenu.Name = "taskmenu"
        Me.taskmenu.Size = New System.Drawing.Size(61, 4)
        '
        'frmProgramMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(818, 657)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.dgvProgrammMapping)
        Me.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProgramMapping"
        Me.Text = "Program Mapping_"
        CType(Me.dgvProgrammMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvProgrammMapping As DataGridView
    Friend WithEvents ProgramName As DataGridViewTextBoxColumn
    Friend WithEvents VerbindenMit As DataGridViewTextBoxColumn
    Friend WithEvents butOK As Button
    Friend WithEvents butCancel As Button
    Friend WithEvents taskmenu As ContextMenuStrip
End Class
