<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHaupt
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
        Me.components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmHaupt))
        Me.StatusLeiste = New StatusStrip()
        Me.TCPIPStatus = New ToolStripStatusLabel()
        Me.TimerVerbindungZuPTSPMStart = New Timer(Me.components)
        Me.TimerAPPsStartEinstellungen = New Timer(Me.components)
        Me.TimerProgramStart = New Timer(Me.components)
        Me.TimerProgrammEnde = New Timer(Me.components)
        Me.TimerMessAblaufAbbruch = New Timer(Me.components)
        Me.tbxManCommand = New TextBox()
        Me.grpCommunication = New GroupBox()
        Me.butENDPARK = New Button()
        Me.butPARK = New Button()
        Me.lbxCommunication = New ListBox()
        Me.lblDirekteingabeAnServer = New Label()
        Me.Menue = New MenuStrip()
        Me.MenueDatei = New ToolStripMenuItem()
        Me.MenueSprache = New ToolStripMenuItem()
        Me.MenueDeutsch = New ToolStripMenuItem()
        Me.MenueEnglisch = New ToolStripMenuItem()
        Me.MenueBeenden = New ToolStripMenuItem()
        Me.MenueExtras = New ToolStripMenuItem()
        Me.MenueEinstellungen = New ToolStripMenuItem()
        Me.MenueMapping = New ToolStripMenuItem()
        Me.MenuAmpel = New ToolStripMenuItem()
        Me.MenuePassword = New ToolStripMenuItem()
        Me.MenueAUTOCellActivate = New ToolStripMenuItem()
        Me.MenuInfo = New ToolStripMenuItem()
        Me.MenuLizenzInformationen = New ToolStripMenuItem()
        Me.MenuShowUserManual = New ToolStripMenuItem()
        Me.MenuInfoUeber = New ToolStripMenuItem()
        Me.PictureBox1 = New PictureBox()
        Me.Panel_PARK_ENDPARK = New Panel()
        Me.StatusLeiste.SuspendLayout()
        Me.grpCommunication.SuspendLayout()
        Me.Menue.SuspendLayout()
        CType(Me.PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_PARK_ENDPARK.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusLeiste
        '
        Me.StatusLeiste.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.StatusLeiste.Items.AddRange(New ToolStripItem() {Me.TCPIPStatus})
        Me.StatusLeiste.Location = New Point(0, 442)
        Me.StatusLeiste.Name = "StatusLeiste"
        Me.StatusLeiste.Size = New Size(680, 22)
        Me.StatusLeiste.TabIndex = 6
        Me.StatusLeiste.Text = "StatusLeiste"
        '
        'TCPIPStatus
        '
        Me.TCPIPStatus.Name = "TCPIPStatus"
        Me.TCPIPStatus.Size = New Size(0, 17)
        '
        'TimerVerbindungZuPTSPMStart
        '
        Me.TimerVerbindungZuPTSPMStart.Interval = 1000
        '
        'TimerAPPsStartEinstellungen
        '
        '
        'TimerProgramStart
        '
        Me.TimerProgramStart.Interval = 500
        '
        'TimerProgrammEnde
        '
        '
        'TimerMessAblaufAbbruch
        '
        '
        'tbxManCommand
        '
        Me.tbxManCommand.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxManCommand.BorderStyle = BorderStyle.FixedSingle
        Me.tbxManCommand.Enabled = False
        Me.tbxManCommand.Font = New Font("Open Sans", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.tbxManCommand.ForeColor = Color.White
        Me.tbxManCommand.Location = New Point(198, 49)
        Me.tbxManCommand.Name = "tbxManCommand"
        Me.tbxManCommand.Size = New Size(315, 25)
        Me.tbxManCommand.TabIndex = 7
        '
        'grpCommunication
        '
        Me.grpCommunication.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left), AnchorStyles)
        Me.grpCommunication.Controls.Add(Me.lbxCommunication)
        Me.grpCommunication.Font = New Font("Open Sans", 9.25!)
        Me.grpCommunication.ForeColor = Color.White
        Me.grpCommunication.Location = New Point(12, 85)
        Me.grpCommunication.Name = "grpCommunication"
        Me.grpCommunication.Size = New Size(656, 354)
        Me.grpCommunication.TabIndex = 8
        Me.grpCommunication.TabStop = False
        Me.grpCommunication.Text = "Communication_"
        Me.grpCommunication.Visible = False
        '
        'butENDPARK
        '
        Me.butENDPARK.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left), AnchorStyles)
        Me.butENDPARK.ForeColor = Color.Black
        Me.butENDPARK.Location = New Point(105, 3)
        Me.butENDPARK.Name = "butENDPARK"
        Me.butENDPARK.Size = New Size(96, 22)
        Me.butENDPARK.TabIndex = 10
        Me.butENDPARK.Text = "ENDPARK"
        Me.butENDPARK.UseVisualStyleBackColor = True
        '
        'butPARK
        '
        Me.butPARK.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left), AnchorStyles)
        Me.butPARK.ForeColor = Color.Black
        Me.butPARK.Location = New Point(3, 3)
        Me.butPARK.Name = "butPARK"
        Me.butPARK.Size = New Size(96, 22)
        Me.butPARK.TabIndex = 9
        Me.butPARK.Text = "PARK"
        Me.butPARK.UseVisualStyleBackColor = True
        '
        'lbxCommunication
        '
        Me.lbxCommunication.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        Me.lbxCommunication.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.lbxCommunication.BorderStyle = BorderStyle.None
        Me.lbxCommunication.ForeColor = Color.White
        Me.lbxCommunication.FormattingEnabled = True
        Me.lbxCommunication.ItemHeight = 17
        Me.lbxCommunication.Location = New Point(6, 21)
        Me.lbxCommunication.Name = "lbxCommunication"
        Me.lbxCommunication.Size = New Size(644, 323)
        Me.lbxCommunication.TabIndex = 8
        '
        'lblDirekteingabeAnServer
        '
        Me.lblDirekteingabeAnServer.Font = New Font("Open Sans", 9.25!)
        Me.lblDirekteingabeAnServer.Location = New Point(15, 49)
        Me.lblDirekteingabeAnServer.Name = "lblDirekteingabeAnServer"
        Me.lblDirekteingabeAnServer.Size = New Size(177, 23)
        Me.lblDirekteingabeAnServer.TabIndex = 9
        Me.lblDirekteingabeAnServer.Text = "Direkteingabe An Server_"
        Me.lblDirekteingabeAnServer.TextAlign = ContentAlignment.MiddleLeft
        '
        'Menue
        '
        Me.Menue.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.Menue.BackgroundImageLayout = ImageLayout.Stretch
        Me.Menue.Font = New Font("Open Sans", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Menue.ImeMode = ImeMode.NoControl
        Me.Menue.Items.AddRange(New ToolStripItem() {Me.MenueDatei, Me.MenueExtras, Me.MenuAmpel, Me.MenuePassword, Me.MenueAUTOCellActivate, Me.MenuInfo})
        Me.Menue.Location = New Point(0, 0)
        Me.Menue.Name = "Menue"
        Me.Menue.Size = New Size(680, 31)
        Me.Menue.TabIndex = 3
        Me.Menue.Text = "Menue"
        '
        'MenueDatei
        '
        Me.MenueDatei.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueDatei.DropDownItems.AddRange(New ToolStripItem() {Me.MenueSprache, Me.MenueBeenden})
        Me.MenueDatei.ForeColor = Color.White
        Me.MenueDatei.Name = "MenueDatei"
        Me.MenueDatei.Size = New Size(57, 27)
        Me.MenueDatei.Text = "Datei_"
        '
        'MenueSprache
        '
        Me.MenueSprache.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueSprache.DropDownItems.AddRange(New ToolStripItem() {Me.MenueDeutsch, Me.MenueEnglisch})
        Me.MenueSprache.ForeColor = Color.White
        Me.MenueSprache.Name = "MenueSprache"
        Me.MenueSprache.Size = New Size(135, 22)
        Me.MenueSprache.Text = "Sprache_"
        '
        'MenueDeutsch
        '
        Me.MenueDeutsch.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueDeutsch.ForeColor = Color.White
        Me.MenueDeutsch.Image = My.Resources.Resources.FLGGERM
        Me.MenueDeutsch.Name = "MenueDeutsch"
        Me.MenueDeutsch.Size = New Size(131, 22)
        Me.MenueDeutsch.Text = "Deutsch_"
        '
        'MenueEnglisch
        '
        Me.MenueEnglisch.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueEnglisch.ForeColor = Color.White
        Me.MenueEnglisch.Image = My.Resources.Resources.FLGUK
        Me.MenueEnglisch.Name = "MenueEnglisch"
        Me.MenueEnglisch.Size = New Size(131, 22)
        Me.MenueEnglisch.Text = "Englisch_"
        '
        'MenueBeenden
        '
        Me.MenueBeenden.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueBeenden.ForeColor = Color.White
        Me.MenueBeenden.Name = "MenueBeenden"
        Me.MenueBeenden.Size = New Size(135, 22)
        Me.MenueBeenden.Text = "Beenden_"
        '
        'MenueExtras
        '
        Me.MenueExtras.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueExtras.DropDownItems.AddRange(New ToolStripItem() {Me.MenueEinstellungen, Me.MenueMapping})
        Me.MenueExtras.ForeColor = Color.White
        Me.MenueExtras.Name = "MenueExtras"
        Me.MenueExtras.Size = New Size(63, 27)
        Me.MenueExtras.Text = "Extras_"
        '
        'MenueEinstellungen
        '
        Me.MenueEinstellungen.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueEinstellungen.ForeColor = Color.White
        Me.MenueEinstellungen.Name = "MenueEinstellungen"
        Me.MenueEinstellungen.Size = New Size(162, 22)
        Me.MenueEinstellungen.Text = "Einstellungen_"
        '
        'MenueMapping
        '
        Me.MenueMapping.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenueMapping.ForeColor = Color.White
        Me.MenueMapping.Name = "MenueMapping"
        Me.MenueMapping.Size = New Size(162, 22)
        Me.MenueMapping.Text = "Mapping_"
        '
        'MenuAmpel
        '
        Me.MenuAmpel.Alignment = ToolStripItemAlignment.Right
        Me.MenuAmpel.AutoSize = False
        Me.MenuAmpel.BackgroundImage = CType(resources.GetObject("MenuAmpel.BackgroundImage"), Image)
        Me.MenuAmpel.BackgroundImageLayout = ImageLayout.Stretch
        Me.MenuAmpel.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.MenuAmpel.DoubleClickEnabled = True
        Me.MenuAmpel.Name = "MenuAmpel"
        Me.MenuAmpel.Size = New Size(27, 27)
        Me.MenuAmpel.TextAlign = ContentAlignment.MiddleRight
        '
        'MenuePassword
        '
        Me.MenuePassword.Alignment = ToolStripItemAlignment.Right
        Me.MenuePassword.AutoSize = False
        Me.MenuePassword.BackgroundImageLayout = ImageLayout.Stretch
        Me.MenuePassword.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.MenuePassword.DoubleClickEnabled = True
        Me.MenuePassword.Name = "MenuePassword"
        Me.MenuePassword.Size = New Size(27, 27)
        Me.MenuePassword.Text = "   "
        Me.MenuePassword.Visible = False
        '
        'MenueAUTOCellActivate
        '
        Me.MenueAUTOCellActivate.Alignment = ToolStripItemAlignment.Right
        Me.MenueAUTOCellActivate.AutoSize = False
        Me.MenueAUTOCellActivate.BackgroundImageLayout = ImageLayout.Stretch
        Me.MenueAUTOCellActivate.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.MenueAUTOCellActivate.DoubleClickEnabled = True
        Me.MenueAUTOCellActivate.Enabled = False
        Me.MenueAUTOCellActivate.Name = "MenueAUTOCellActivate"
        Me.MenueAUTOCellActivate.Size = New Size(27, 27)
        Me.MenueAUTOCellActivate.Visible = False
        '
        'MenuInfo
        '
        Me.MenuInfo.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenuInfo.DropDownItems.AddRange(New ToolStripItem() {Me.MenuLizenzInformationen, Me.MenuShowUserManual, Me.MenuInfoUeber})
        Me.MenuInfo.ForeColor = Color.White
        Me.MenuInfo.Name = "MenuInfo"
        Me.MenuInfo.Size = New Size(50, 27)
        Me.MenuInfo.Text = "Info_"
        '
        'MenuLizenzInformationen
        '
        Me.MenuLizenzInformationen.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenuLizenzInformationen.ForeColor = Color.White
        Me.MenuLizenzInformationen.Name = "MenuLizenzInformationen"
        Me.MenuLizenzInformationen.Size = New Size(224, 22)
        Me.MenuLizenzInformationen.Text = "Lizenz Informationen_"
        '
        'MenuShowUserManual
        '
        Me.MenuShowUserManual.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenuShowUserManual.ForeColor = Color.White
        Me.MenuShowUserManual.Name = "MenuShowUserManual"
        Me.MenuShowUserManual.Size = New Size(224, 22)
        Me.MenuShowUserManual.Text = "MenuShomUserManual_"
        '
        'MenuInfoUeber
        '
        Me.MenuInfoUeber.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.MenuInfoUeber.ForeColor = Color.White
        Me.MenuInfoUeber.Name = "MenuInfoUeber"
        Me.MenuInfoUeber.Size = New Size(224, 22)
        Me.MenuInfoUeber.Text = "Menu Info Ueber . . . _"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), Image)
        Me.PictureBox1.BackgroundImageLayout = ImageLayout.Zoom
        Me.PictureBox1.Location = New Point(519, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Size(149, 44)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Panel_PARK_ENDPARK
        '
        Me.Panel_PARK_ENDPARK.BackColor = Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.Panel_PARK_ENDPARK.Controls.Add(Me.butENDPARK)
        Me.Panel_PARK_ENDPARK.Controls.Add(Me.butPARK)
        Me.Panel_PARK_ENDPARK.Location = New Point(248, 2)
        Me.Panel_PARK_ENDPARK.Name = "Panel_PARK_ENDPARK"
        Me.Panel_PARK_ENDPARK.Size = New Size(207, 29)
        Me.Panel_PARK_ENDPARK.TabIndex = 11
        Me.Panel_PARK_ENDPARK.Visible = False
        '
        'frmHaupt
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 15.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ClientSize = New Size(680, 464)
        Me.Controls.Add(Me.Panel_PARK_ENDPARK)
        Me.Controls.Add(Me.lblDirekteingabeAnServer)
        Me.Controls.Add(Me.grpCommunication)
        Me.Controls.Add(Me.tbxManCommand)
        Me.Controls.Add(Me.StatusLeiste)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Menue)
        Me.Font = New Font("Open Sans", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New Size(696, 149)
        Me.Name = "frmHaupt"
        Me.Text = "Haupt_"
        Me.StatusLeiste.ResumeLayout(False)
        Me.StatusLeiste.PerformLayout()
        Me.grpCommunication.ResumeLayout(False)
        Me.Menue.ResumeLayout(False)
        Me.Menue.PerformLayout()
        CType(Me.PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_PARK_ENDPARK.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menue As MenuStrip
    Friend WithEvents MenueDatei As ToolStripMenuItem
    Friend WithEvents MenueSprache As ToolStripMenuItem
    Friend WithEvents MenueDeutsch As ToolStripMenuItem
    Friend WithEvents MenueEnglisch As ToolStripMenuItem
    Friend WithEvents MenueBeenden As ToolStripMenuItem
    Friend WithEvents MenueExtras As ToolStripMenuItem
    Friend WithEvents MenueEinstellungen As ToolStripMenuItem
    Friend WithEvents MenueMapping As ToolStripMenuItem
    Friend WithEvents MenuePassword As ToolStripMenuItem
    Friend WithEvents MenueAUTOCellActivate As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents MenuInfo As ToolStripMenuItem
    Friend WithEvents StatusLeiste As StatusStrip
    Friend WithEvents TCPIPStatus As ToolStripStatusLabel
    Friend WithEvents TimerVerbindungZuPTSPMStart As Timer
    Friend WithEvents MenuAmpel As ToolStripMenuItem
    Friend WithEvents TimerAPPsStartEinstellungen As Timer
    Public WithEvents TimerProgramStart As Timer
    Public WithEvents TimerProgrammEnde As Timer
    Friend WithEvents TimerMessAblaufAbbruch As Timer
    Friend WithEvents MenuInfoUeber As ToolStripMenuItem
    Friend WithEvents MenuLizenzInformationen As ToolStripMenuItem
    Friend WithEvents tbxManCommand As TextBox
    Friend WithEvents grpCommunication As GroupBox
    Friend WithEvents lbxCommunication As ListBox
    Friend WithEvents lblDirekteingabeAnServer As Label
    Friend WithEvents MenuShowUserManual As ToolStripMenuItem
    Friend WithEvents butENDPARK As Button
    Friend WithEvents butPARK As Button
    Friend WithEvents Panel_PARK_ENDPARK As Panel


End Class
