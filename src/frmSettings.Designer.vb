<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits Form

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

    Private components As ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.grpPalettendaten = New GroupBox()
        Me.lblNestKnotenName = New Label()
        Me.tbxNestKnotenName = New TextBox()
        Me.lblMSRPALStartstring = New Label()
        Me.tbxMSRPALStartstring = New TextBox()
        Me.lblPartDataFrom = New Label()
        Me.rbtXMLFile = New RadioButton()
        Me.rbtString = New RadioButton()
        Me.lblSeparator = New Label()
        Me.tbxSeparator = New TextBox()
        Me.lblXMLStartFilePath = New Label()
        Me.tbxXMLStartFilePath = New TextBox()
        Me.grpTeileprogramm = New GroupBox()
        Me.lblStartPartProgramFromPath = New Label()
        Me.tbxStartPartProgramFromPath = New TextBox()
        Me.chkVollPartProgramWithPath = New CheckBox()
        Me.lblArgumentStringForPartprogramString = New Label()
        Me.tbxArgumentStringForPartprogramString = New TextBox()
        Me.chkUseProgrammMapping = New CheckBox()
        Me.dgvArguments = New DataGridView()
        Me.ArgumentPTS = New DataGridViewTextBoxColumn()
        Me.VariablePCDMIS = New DataGridViewTextBoxColumn()
        Me.grpVerbindung = New GroupBox()
        Me.lblTCPIP = New Label()
        Me.tbxTCPIP = New TextBox()
        Me.lblPort = New Label()
        Me.tbxPort = New TextBox()
        Me.lblSendStringOnEndOfPartProgram = New Label()
        Me.tbxSendStringOnEndOfPartProgram = New TextBox()
        Me.grpAblauf = New GroupBox()
        Me.lblShutDownCounter = New Label()
        Me.nudShutDownCounter = New NumericUpDown()
        Me.lblWaitTimeOnStartPCDMIS = New Label()
        Me.nudWaitTimeOnStartPCDMIS = New NumericUpDown()
        Me.chkPARK = New CheckBox()
        Me.lblKeepCMMFreeAfterRunAfter = New Label()
        Me.nudKeepCMMFreeAfterRunAfter = New NumericUpDown()
        Me.chkAlwaysInTheForeground = New CheckBox()
        Me.chkWriteCommunicationFile = New CheckBox()
        Me.lblCommunicationFilesOlderThan = New Label()
        Me.nudCommunicationFilesOlderThan = New NumericUpDown()
        Me.grpProgrammkopie = New GroupBox()
        Me.chkCreatePartProgramCopyAfterMeasurment = New CheckBox()
        Me.chkProgrammkopiePfadGesetzt = New CheckBox()
        Me.lblProgrammkopiePfad = New Label()
        Me.tbxProgrammkopiePfad = New TextBox()
        Me.lblName_1 = New Label()
        Me.cbxName_1 = New ComboBox()
        Me.lblName_2 = New Label()
        Me.cbxName_2 = New ComboBox()
        Me.lblName_3 = New Label()
        Me.cbxName_3 = New ComboBox()
        Me.lblName_4 = New Label()
        Me.cbxName_4 = New ComboBox()
        Me.butOK = New Button()
        Me.butCancel = New Button()
        Me.grpPalettendaten.SuspendLayout()
        Me.grpTeileprogramm.SuspendLayout()
        Me.grpVerbindung.SuspendLayout()
        Me.grpAblauf.SuspendLayout()
        Me.grpProgrammkopie.SuspendLayout()
        CType(Me.dgvArguments, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudShutDownCounter, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWaitTimeOnStartPCDMIS, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudKeepCMMFreeAfterRunAfter, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCommunicationFilesOlderThan, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpPalettendaten
        '
        Me.grpPalettendaten.Controls.Add(Me.lblNestKnotenName)
        Me.grpPalettendaten.Controls.Add(Me.tbxNestKnotenName)
        Me.grpPalettendaten.Controls.Add(Me.lblMSRPALStartstring)
        Me.grpPalettendaten.Controls.Add(Me.tbxMSRPALStartstring)
        Me.grpPalettendaten.Controls.Add(Me.lblPartDataFrom)
        Me.grpPalettendaten.Controls.Add(Me.rbtXMLFile)
        Me.grpPalettendaten.Controls.Add(Me.rbtString)
        Me.grpPalettendaten.Controls.Add(Me.lblSeparator)
        Me.grpPalettendaten.Controls.Add(Me.tbxSeparator)
        Me.grpPalettendaten.Controls.Add(Me.lblXMLStartFilePath)
        Me.grpPalettendaten.Controls.Add(Me.tbxXMLStartFilePath)
        Me.grpPalettendaten.ForeColor = Color.White
        Me.grpPalettendaten.Location = New Point(12, 12)
        Me.grpPalettendaten.Name = "grpPalettendaten"
        Me.grpPalettendaten.Size = New Size(395, 168)
        Me.grpPalettendaten.TabIndex = 0
        Me.grpPalettendaten.Text = "Palettendaten_"
        '
        'lblNestKnotenName
        '
        Me.lblNestKnotenName.Location = New Point(8, 25)
        Me.lblNestKnotenName.Name = "lblNestKnotenName"
        Me.lblNestKnotenName.Size = New Size(200, 20)
        Me.lblNestKnotenName.TabIndex = 1
        Me.lblNestKnotenName.Text = "NestKnotenName_"
        '
        'tbxNestKnotenName
        '
        Me.tbxNestKnotenName.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxNestKnotenName.BorderStyle = BorderStyle.FixedSingle
        Me.tbxNestKnotenName.ForeColor = Color.White
        Me.tbxNestKnotenName.Location = New Point(210, 22)
        Me.tbxNestKnotenName.Name = "tbxNestKnotenName"
        Me.tbxNestKnotenName.Size = New Size(173, 23)
        Me.tbxNestKnotenName.TabIndex = 2
        '
        'lblMSRPALStartstring
        '
        Me.lblMSRPALStartstring.Location = New Point(8, 53)
        Me.lblMSRPALStartstring.Name = "lblMSRPALStartstring"
        Me.lblMSRPALStartstring.Size = New Size(200, 20)
        Me.lblMSRPALStartstring.TabIndex = 3
        Me.lblMSRPALStartstring.Text = "MSRPALStartstring_"
        '
        'tbxMSRPALStartstring
        '
        Me.tbxMSRPALStartstring.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxMSRPALStartstring.BorderStyle = BorderStyle.FixedSingle
        Me.tbxMSRPALStartstring.ForeColor = Color.White
        Me.tbxMSRPALStartstring.Location = New Point(210, 50)
        Me.tbxMSRPALStartstring.Name = "tbxMSRPALStartstring"
        Me.tbxMSRPALStartstring.Size = New Size(173, 23)
        Me.tbxMSRPALStartstring.TabIndex = 4
        '
        'lblPartDataFrom
        '
        Me.lblPartDataFrom.Location = New Point(8, 81)
        Me.lblPartDataFrom.Name = "lblPartDataFrom"
        Me.lblPartDataFrom.Size = New Size(200, 20)
        Me.lblPartDataFrom.TabIndex = 5
        Me.lblPartDataFrom.Text = "PartDataFrom_"
        '
        'rbtXMLFile
        '
        Me.rbtXMLFile.Location = New Point(210, 78)
        Me.rbtXMLFile.Name = "rbtXMLFile"
        Me.rbtXMLFile.Size = New Size(85, 23)
        Me.rbtXMLFile.TabIndex = 6
        Me.rbtXMLFile.Text = "XMLFile_"
        '
        'rbtString
        '
        Me.rbtString.Location = New Point(300, 78)
        Me.rbtString.Name = "rbtString"
        Me.rbtString.Size = New Size(83, 23)
        Me.rbtString.TabIndex = 7
        Me.rbtString.Text = "String_"
        '
        'lblSeparator
        '
        Me.lblSeparator.Location = New Point(8, 109)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New Size(200, 20)
        Me.lblSeparator.TabIndex = 8
        Me.lblSeparator.Text = "Separator_"
        '
        'tbxSeparator
        '
        Me.tbxSeparator.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxSeparator.BorderStyle = BorderStyle.FixedSingle
        Me.tbxSeparator.ForeColor = Color.White
        Me.tbxSeparator.Location = New Point(210, 106)
        Me.tbxSeparator.Name = "tbxSeparator"
        Me.tbxSeparator.Size = New Size(173, 23)
        Me.tbxSeparator.TabIndex = 9
        '
        'lblXMLStartFilePath
        '
        Me.lblXMLStartFilePath.Location = New Point(8, 137)
        Me.lblXMLStartFilePath.Name = "lblXMLStartFilePath"
        Me.lblXMLStartFilePath.Size = New Size(200, 20)
        Me.lblXMLStartFilePath.TabIndex = 10
        Me.lblXMLStartFilePath.Text = "XMLStartFilePath_"
        '
        'tbxXMLStartFilePath
        '
        Me.tbxXMLStartFilePath.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxXMLStartFilePath.BorderStyle = BorderStyle.FixedSingle
        Me.tbxXMLStartFilePath.ForeColor = Color.White
        Me.tbxXMLStartFilePath.Location = New Point(210, 134)
        Me.tbxXMLStartFilePath.Name = "tbxXMLStartFilePath"
        Me.tbxXMLStartFilePath.Size = New Size(173, 23)
        Me.tbxXMLStartFilePath.TabIndex = 11
        '
        'grpTeileprogramm
        '
        Me.grpTeileprogramm.Controls.Add(Me.lblStartPartProgramFromPath)
        Me.grpTeileprogramm.Controls.Add(Me.tbxStartPartProgramFromPath)
        Me.grpTeileprogramm.Controls.Add(Me.chkVollPartProgramWithPath)
        Me.grpTeileprogramm.Controls.Add(Me.lblArgumentStringForPartprogramString)
        Me.grpTeileprogramm.Controls.Add(Me.tbxArgumentStringForPartprogramString)
        Me.grpTeileprogramm.Controls.Add(Me.chkUseProgrammMapping)
        Me.grpTeileprogramm.Controls.Add(Me.dgvArguments)
        Me.grpTeileprogramm.ForeColor = Color.White
        Me.grpTeileprogramm.Location = New Point(12, 186)
        Me.grpTeileprogramm.Name = "grpTeileprogramm"
        Me.grpTeileprogramm.Size = New Size(395, 404)
        Me.grpTeileprogramm.TabIndex = 12
        Me.grpTeileprogramm.Text = "Teileprogramm_"
        '
        'lblStartPartProgramFromPath
        '
        Me.lblStartPartProgramFromPath.Location = New Point(8, 25)
        Me.lblStartPartProgramFromPath.Name = "lblStartPartProgramFromPath"
        Me.lblStartPartProgramFromPath.Size = New Size(200, 20)
        Me.lblStartPartProgramFromPath.TabIndex = 13
        Me.lblStartPartProgramFromPath.Text = "StartPartProgramFromPath_"
        '
        'tbxStartPartProgramFromPath
        '
        Me.tbxStartPartProgramFromPath.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxStartPartProgramFromPath.BorderStyle = BorderStyle.FixedSingle
        Me.tbxStartPartProgramFromPath.ForeColor = Color.White
        Me.tbxStartPartProgramFromPath.Location = New Point(210, 22)
        Me.tbxStartPartProgramFromPath.Name = "tbxStartPartProgramFromPath"
        Me.tbxStartPartProgramFromPath.Size = New Size(173, 23)
        Me.tbxStartPartProgramFromPath.TabIndex = 14
        '
        'chkVollPartProgramWithPath
        '
        Me.chkVollPartProgramWithPath.Location = New Point(8, 50)
        Me.chkVollPartProgramWithPath.Name = "chkVollPartProgramWithPath"
        Me.chkVollPartProgramWithPath.Size = New Size(375, 23)
        Me.chkVollPartProgramWithPath.TabIndex = 15
        Me.chkVollPartProgramWithPath.Text = "VollPartProgramWithPath_"
        '
        'lblArgumentStringForPartprogramString
        '
        Me.lblArgumentStringForPartprogramString.Location = New Point(8, 81)
        Me.lblArgumentStringForPartprogramString.Name = "lblArgumentStringForPartprogramString"
        Me.lblArgumentStringForPartprogramString.Size = New Size(200, 20)
        Me.lblArgumentStringForPartprogramString.TabIndex = 16
        Me.lblArgumentStringForPartprogramString.Text = "ArgumentStringForPartprogramString_"
        '
        'tbxArgumentStringForPartprogramString
        '
        Me.tbxArgumentStringForPartprogramString.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxArgumentStringForPartprogramString.BorderStyle = BorderStyle.FixedSingle
        Me.tbxArgumentStringForPartprogramString.ForeColor = Color.White
        Me.tbxArgumentStringForPartprogramString.Location = New Point(210, 78)
        Me.tbxArgumentStringForPartprogramString.Name = "tbxArgumentStringForPartprogramString"
        Me.tbxArgumentStringForPartprogramString.Size = New Size(173, 23)
        Me.tbxArgumentStringForPartprogramString.TabIndex = 17
        '
        'chkUseProgrammMapping
        '
        Me.chkUseProgrammMapping.Location = New Point(8, 106)
        Me.chkUseProgrammMapping.Name = "chkUseProgrammMapping"
        Me.chkUseProgrammMapping.Size = New Size(375, 23)
        Me.chkUseProgrammMapping.TabIndex = 18
        Me.chkUseProgrammMapping.Text = "UseProgrammMapping_"
        '
        'dgvArguments
        '
        Me.dgvArguments.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArguments.Columns.AddRange(New DataGridViewColumn() {Me.ArgumentPTS, Me.VariablePCDMIS})
        Me.dgvArguments.RowHeadersWidth = 40
        Me.dgvArguments.Location = New Point(8, 136)
        Me.dgvArguments.Name = "dgvArguments"
        Me.dgvArguments.Size = New Size(375, 258)
        Me.dgvArguments.TabIndex = 19
        '
        'ArgumentPTS
        '
        Me.ArgumentPTS.HeaderText = "ArgumentPTS_"
        Me.ArgumentPTS.Name = "ArgumentPTS"
        Me.ArgumentPTS.Width = 150
        '
        'VariablePCDMIS
        '
        Me.VariablePCDMIS.HeaderText = "VariablePCDMIS_"
        Me.VariablePCDMIS.Name = "VariablePCDMIS"
        Me.VariablePCDMIS.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        '
        'grpVerbindung
        '
        Me.grpVerbindung.Controls.Add(Me.lblTCPIP)
        Me.grpVerbindung.Controls.Add(Me.tbxTCPIP)
        Me.grpVerbindung.Controls.Add(Me.lblPort)
        Me.grpVerbindung.Controls.Add(Me.tbxPort)
        Me.grpVerbindung.Controls.Add(Me.lblSendStringOnEndOfPartProgram)
        Me.grpVerbindung.Controls.Add(Me.tbxSendStringOnEndOfPartProgram)
        Me.grpVerbindung.ForeColor = Color.White
        Me.grpVerbindung.Location = New Point(415, 12)
        Me.grpVerbindung.Name = "grpVerbindung"
        Me.grpVerbindung.Size = New Size(391, 112)
        Me.grpVerbindung.TabIndex = 20
        Me.grpVerbindung.Text = "Verbindung_"
        '
        'lblTCPIP
        '
        Me.lblTCPIP.Location = New Point(8, 25)
        Me.lblTCPIP.Name = "lblTCPIP"
        Me.lblTCPIP.Size = New Size(200, 20)
        Me.lblTCPIP.TabIndex = 21
        Me.lblTCPIP.Text = "TCPIP_"
        '
        'tbxTCPIP
        '
        Me.tbxTCPIP.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxTCPIP.BorderStyle = BorderStyle.FixedSingle
        Me.tbxTCPIP.ForeColor = Color.White
        Me.tbxTCPIP.Location = New Point(210, 22)
        Me.tbxTCPIP.Name = "tbxTCPIP"
        Me.tbxTCPIP.Size = New Size(173, 23)
        Me.tbxTCPIP.TabIndex = 22
        '
        'lblPort
        '
        Me.lblPort.Location = New Point(8, 53)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New Size(200, 20)
        Me.lblPort.TabIndex = 23
        Me.lblPort.Text = "Port_"
        '
        'tbxPort
        '
        Me.tbxPort.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxPort.BorderStyle = BorderStyle.FixedSingle
        Me.tbxPort.ForeColor = Color.White
        Me.tbxPort.Location = New Point(210, 50)
        Me.tbxPort.Name = "tbxPort"
        Me.tbxPort.Size = New Size(173, 23)
        Me.tbxPort.TabIndex = 24
        '
        'lblSendStringOnEndOfPartProgram
        '
        Me.lblSendStringOnEndOfPartProgram.Location = New Point(8, 81)
        Me.lblSendStringOnEndOfPartProgram.Name = "lblSendStringOnEndOfPartProgram"
        Me.lblSendStringOnEndOfPartProgram.Size = New Size(200, 20)
        Me.lblSendStringOnEndOfPartProgram.TabIndex = 25
        Me.lblSendStringOnEndOfPartProgram.Text = "SendStringOnEndOfPartProgram_"
        '
        'tbxSendStringOnEndOfPartProgram
        '
        Me.tbxSendStringOnEndOfPartProgram.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxSendStringOnEndOfPartProgram.BorderStyle = BorderStyle.FixedSingle
        Me.tbxSendStringOnEndOfPartProgram.ForeColor = Color.White
        Me.tbxSendStringOnEndOfPartProgram.Location = New Point(210, 78)
        Me.tbxSendStringOnEndOfPartProgram.Name = "tbxSendStringOnEndOfPartProgram"
        Me.tbxSendStringOnEndOfPartProgram.Size = New Size(173, 23)
        Me.tbxSendStringOnEndOfPartProgram.TabIndex = 26
        '
        'grpAblauf
        '
        Me.grpAblauf.Controls.Add(Me.lblShutDownCounter)
        Me.grpAblauf.Controls.Add(Me.nudShutDownCounter)
        Me.grpAblauf.Controls.Add(Me.lblWaitTimeOnStartPCDMIS)
        Me.grpAblauf.Controls.Add(Me.nudWaitTimeOnStartPCDMIS)
        Me.grpAblauf.Controls.Add(Me.chkPARK)
        Me.grpAblauf.Controls.Add(Me.lblKeepCMMFreeAfterRunAfter)
        Me.grpAblauf.Controls.Add(Me.nudKeepCMMFreeAfterRunAfter)
        Me.grpAblauf.Controls.Add(Me.chkAlwaysInTheForeground)
        Me.grpAblauf.Controls.Add(Me.chkWriteCommunicationFile)
        Me.grpAblauf.Controls.Add(Me.lblCommunicationFilesOlderThan)
        Me.grpAblauf.Controls.Add(Me.nudCommunicationFilesOlderThan)
        Me.grpAblauf.ForeColor = Color.White
        Me.grpAblauf.Location = New Point(415, 130)
        Me.grpAblauf.Name = "grpAblauf"
        Me.grpAblauf.Size = New Size(391, 224)
        Me.grpAblauf.TabIndex = 27
        Me.grpAblauf.Text = "Ablauf_"
        '
        'lblShutDownCounter
        '
        Me.lblShutDownCounter.Location = New Point(8, 25)
        Me.lblShutDownCounter.Name = "lblShutDownCounter"
        Me.lblShutDownCounter.Size = New Size(200, 20)
        Me.lblShutDownCounter.TabIndex = 28
        Me.lblShutDownCounter.Text = "ShutDownCounter_"
        '
        'nudShutDownCounter
        '
        Me.nudShutDownCounter.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.nudShutDownCounter.BorderStyle = BorderStyle.FixedSingle
        Me.nudShutDownCounter.ForeColor = Color.White
        Me.nudShutDownCounter.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudShutDownCounter.Location = New Point(210, 22)
        Me.nudShutDownCounter.Name = "nudShutDownCounter"
        Me.nudShutDownCounter.Size = New Size(173, 23)
        Me.nudShutDownCounter.TabIndex = 29
        '
        'lblWaitTimeOnStartPCDMIS
        '
        Me.lblWaitTimeOnStartPCDMIS.Location = New Point(8, 53)
        Me.lblWaitTimeOnStartPCDMIS.Name = "lblWaitTimeOnStartPCDMIS"
        Me.lblWaitTimeOnStartPCDMIS.Size = New Size(200, 20)
        Me.lblWaitTimeOnStartPCDMIS.TabIndex = 30
        Me.lblWaitTimeOnStartPCDMIS.Text = "WaitTimeOnStartPCDMIS_"
        '
        'nudWaitTimeOnStartPCDMIS
        '
        Me.nudWaitTimeOnStartPCDMIS.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.nudWaitTimeOnStartPCDMIS.BorderStyle = BorderStyle.FixedSingle
        Me.nudWaitTimeOnStartPCDMIS.ForeColor = Color.White
        Me.nudWaitTimeOnStartPCDMIS.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudWaitTimeOnStartPCDMIS.Location = New Point(210, 50)
        Me.nudWaitTimeOnStartPCDMIS.Name = "nudWaitTimeOnStartPCDMIS"
        Me.nudWaitTimeOnStartPCDMIS.Size = New Size(173, 23)
        Me.nudWaitTimeOnStartPCDMIS.TabIndex = 31
        '
        'chkPARK
        '
        Me.chkPARK.Location = New Point(8, 78)
        Me.chkPARK.Name = "chkPARK"
        Me.chkPARK.Size = New Size(375, 23)
        Me.chkPARK.TabIndex = 32
        Me.chkPARK.Text = "PARK_"
        '
        'lblKeepCMMFreeAfterRunAfter
        '
        Me.lblKeepCMMFreeAfterRunAfter.Location = New Point(8, 109)
        Me.lblKeepCMMFreeAfterRunAfter.Name = "lblKeepCMMFreeAfterRunAfter"
        Me.lblKeepCMMFreeAfterRunAfter.Size = New Size(200, 20)
        Me.lblKeepCMMFreeAfterRunAfter.TabIndex = 33
        Me.lblKeepCMMFreeAfterRunAfter.Text = "KeepCMMFreeAfterRunAfter_"
        '
        'nudKeepCMMFreeAfterRunAfter
        '
        Me.nudKeepCMMFreeAfterRunAfter.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.nudKeepCMMFreeAfterRunAfter.BorderStyle = BorderStyle.FixedSingle
        Me.nudKeepCMMFreeAfterRunAfter.ForeColor = Color.White
        Me.nudKeepCMMFreeAfterRunAfter.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudKeepCMMFreeAfterRunAfter.Location = New Point(210, 106)
        Me.nudKeepCMMFreeAfterRunAfter.Name = "nudKeepCMMFreeAfterRunAfter"
        Me.nudKeepCMMFreeAfterRunAfter.Size = New Size(173, 23)
        Me.nudKeepCMMFreeAfterRunAfter.TabIndex = 34
        '
        'chkAlwaysInTheForeground
        '
        Me.chkAlwaysInTheForeground.Location = New Point(8, 134)
        Me.chkAlwaysInTheForeground.Name = "chkAlwaysInTheForeground"
        Me.chkAlwaysInTheForeground.Size = New Size(375, 23)
        Me.chkAlwaysInTheForeground.TabIndex = 35
        Me.chkAlwaysInTheForeground.Text = "AlwaysInTheForeground_"
        '
        'chkWriteCommunicationFile
        '
        Me.chkWriteCommunicationFile.Location = New Point(8, 162)
        Me.chkWriteCommunicationFile.Name = "chkWriteCommunicationFile"
        Me.chkWriteCommunicationFile.Size = New Size(375, 23)
        Me.chkWriteCommunicationFile.TabIndex = 36
        Me.chkWriteCommunicationFile.Text = "WriteCommunicationFile_"
        '
        'lblCommunicationFilesOlderThan
        '
        Me.lblCommunicationFilesOlderThan.Location = New Point(8, 193)
        Me.lblCommunicationFilesOlderThan.Name = "lblCommunicationFilesOlderThan"
        Me.lblCommunicationFilesOlderThan.Size = New Size(200, 20)
        Me.lblCommunicationFilesOlderThan.TabIndex = 37
        Me.lblCommunicationFilesOlderThan.Text = "CommunicationFilesOlderThan_"
        '
        'nudCommunicationFilesOlderThan
        '
        Me.nudCommunicationFilesOlderThan.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.nudCommunicationFilesOlderThan.BorderStyle = BorderStyle.FixedSingle
        Me.nudCommunicationFilesOlderThan.ForeColor = Color.White
        Me.nudCommunicationFilesOlderThan.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudCommunicationFilesOlderThan.Location = New Point(210, 190)
        Me.nudCommunicationFilesOlderThan.Name = "nudCommunicationFilesOlderThan"
        Me.nudCommunicationFilesOlderThan.Size = New Size(173, 23)
        Me.nudCommunicationFilesOlderThan.TabIndex = 38
        '
        'grpProgrammkopie
        '
        Me.grpProgrammkopie.Controls.Add(Me.chkCreatePartProgramCopyAfterMeasurment)
        Me.grpProgrammkopie.Controls.Add(Me.chkProgrammkopiePfadGesetzt)
        Me.grpProgrammkopie.Controls.Add(Me.lblProgrammkopiePfad)
        Me.grpProgrammkopie.Controls.Add(Me.tbxProgrammkopiePfad)
        Me.grpProgrammkopie.Controls.Add(Me.lblName_1)
        Me.grpProgrammkopie.Controls.Add(Me.cbxName_1)
        Me.grpProgrammkopie.Controls.Add(Me.lblName_2)
        Me.grpProgrammkopie.Controls.Add(Me.cbxName_2)
        Me.grpProgrammkopie.Controls.Add(Me.lblName_3)
        Me.grpProgrammkopie.Controls.Add(Me.cbxName_3)
        Me.grpProgrammkopie.Controls.Add(Me.lblName_4)
        Me.grpProgrammkopie.Controls.Add(Me.cbxName_4)
        Me.grpProgrammkopie.ForeColor = Color.White
        Me.grpProgrammkopie.Location = New Point(415, 360)
        Me.grpProgrammkopie.Name = "grpProgrammkopie"
        Me.grpProgrammkopie.Size = New Size(391, 230)
        Me.grpProgrammkopie.TabIndex = 39
        Me.grpProgrammkopie.Text = "Programmkopie_"
        '
        'chkCreatePartProgramCopyAfterMeasurment
        '
        Me.chkCreatePartProgramCopyAfterMeasurment.Location = New Point(8, 22)
        Me.chkCreatePartProgramCopyAfterMeasurment.Name = "chkCreatePartProgramCopyAfterMeasurment"
        Me.chkCreatePartProgramCopyAfterMeasurment.Size = New Size(375, 23)
        Me.chkCreatePartProgramCopyAfterMeasurment.TabIndex = 40
        Me.chkCreatePartProgramCopyAfterMeasurment.Text = "CreatePartProgramCopyAfterMeasurment_"
        '
        'chkProgrammkopiePfadGesetzt
        '
        Me.chkProgrammkopiePfadGesetzt.Location = New Point(8, 50)
        Me.chkProgrammkopiePfadGesetzt.Name = "chkProgrammkopiePfadGesetzt"
        Me.chkProgrammkopiePfadGesetzt.Size = New Size(375, 23)
        Me.chkProgrammkopiePfadGesetzt.TabIndex = 41
        Me.chkProgrammkopiePfadGesetzt.Text = "ProgrammkopiePfadGesetzt_"
        '
        'lblProgrammkopiePfad
        '
        Me.lblProgrammkopiePfad.Location = New Point(8, 81)
        Me.lblProgrammkopiePfad.Name = "lblProgrammkopiePfad"
        Me.lblProgrammkopiePfad.Size = New Size(200, 20)
        Me.lblProgrammkopiePfad.TabIndex = 42
        Me.lblProgrammkopiePfad.Text = "ProgrammkopiePfad_"
        '
        'tbxProgrammkopiePfad
        '
        Me.tbxProgrammkopiePfad.BackColor = Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbxProgrammkopiePfad.BorderStyle = BorderStyle.FixedSingle
        Me.tbxProgrammkopiePfad.ForeColor = Color.White
        Me.tbxProgrammkopiePfad.Location = New Point(210, 78)
        Me.tbxProgrammkopiePfad.Name = "tbxProgrammkopiePfad"
        Me.tbxProgrammkopiePfad.Size = New Size(173, 23)
        Me.tbxProgrammkopiePfad.TabIndex = 43
        '
        'lblName_1
        '
        Me.lblName_1.Location = New Point(8, 109)
        Me.lblName_1.Name = "lblName_1"
        Me.lblName_1.Size = New Size(200, 20)
        Me.lblName_1.TabIndex = 44
        Me.lblName_1.Text = "Name_1_"
        '
        'cbxName_1
        '
        Me.cbxName_1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbxName_1.Location = New Point(210, 106)
        Me.cbxName_1.Name = "cbxName_1"
        Me.cbxName_1.Size = New Size(173, 23)
        Me.cbxName_1.TabIndex = 45
        '
        'lblName_2
        '
        Me.lblName_2.Location = New Point(8, 137)
        Me.lblName_2.Name = "lblName_2"
        Me.lblName_2.Size = New Size(200, 20)
        Me.lblName_2.TabIndex = 46
        Me.lblName_2.Text = "Name_2_"
        '
        'cbxName_2
        '
        Me.cbxName_2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbxName_2.Location = New Point(210, 134)
        Me.cbxName_2.Name = "cbxName_2"
        Me.cbxName_2.Size = New Size(173, 23)
        Me.cbxName_2.TabIndex = 47
        '
        'lblName_3
        '
        Me.lblName_3.Location = New Point(8, 165)
        Me.lblName_3.Name = "lblName_3"
        Me.lblName_3.Size = New Size(200, 20)
        Me.lblName_3.TabIndex = 48
        Me.lblName_3.Text = "Name_3_"
        '
        'cbxName_3
        '
        Me.cbxName_3.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbxName_3.Location = New Point(210, 162)
        Me.cbxName_3.Name = "cbxName_3"
        Me.cbxName_3.Size = New Size(173, 23)
        Me.cbxName_3.TabIndex = 49
        '
        'lblName_4
        '
        Me.lblName_4.Location = New Point(8, 193)
        Me.lblName_4.Name = "lblName_4"
        Me.lblName_4.Size = New Size(200, 20)
        Me.lblName_4.TabIndex = 50
        Me.lblName_4.Text = "Name_4_"
        '
        'cbxName_4
        '
        Me.cbxName_4.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbxName_4.Location = New Point(210, 190)
        Me.cbxName_4.Name = "cbxName_4"
        Me.cbxName_4.Size = New Size(173, 23)
        Me.cbxName_4.TabIndex = 51
        '
        'butOK
        '
        Me.butOK.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.butOK.FlatAppearance.BorderSize = 2
        Me.butOK.FlatStyle = FlatStyle.Flat
        Me.butOK.UseVisualStyleBackColor = True
        Me.butOK.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.butOK.Location = New Point(460, 600)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New Size(170, 43)
        Me.butOK.TabIndex = 52
        Me.butOK.Text = "OK_"
        '
        'butCancel
        '
        Me.butCancel.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.butCancel.FlatAppearance.BorderSize = 2
        Me.butCancel.FlatStyle = FlatStyle.Flat
        Me.butCancel.UseVisualStyleBackColor = True
        Me.butCancel.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.butCancel.Location = New Point(636, 600)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New Size(170, 43)
        Me.butCancel.TabIndex = 53
        Me.butCancel.Text = "Cancel_"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 15.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ClientSize = New Size(818, 657)
        Me.Controls.Add(Me.grpPalettendaten)
        Me.Controls.Add(Me.grpTeileprogramm)
        Me.Controls.Add(Me.grpVerbindung)
        Me.Controls.Add(Me.grpAblauf)
        Me.Controls.Add(Me.grpProgrammkopie)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Font = New Font("Open Sans", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.Name = "frmSettings"
        Me.Text = "Settings_"
        Me.grpPalettendaten.ResumeLayout(False)
        Me.grpTeileprogramm.ResumeLayout(False)
        Me.grpVerbindung.ResumeLayout(False)
        Me.grpAblauf.ResumeLayout(False)
        Me.grpProgrammkopie.ResumeLayout(False)
        CType(Me.dgvArguments, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudShutDownCounter, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWaitTimeOnStartPCDMIS, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudKeepCMMFreeAfterRunAfter, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCommunicationFilesOlderThan, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpPalettendaten As GroupBox
    Friend WithEvents lblNestKnotenName As Label
    Friend WithEvents tbxNestKnotenName As TextBox
    Friend WithEvents lblMSRPALStartstring As Label
    Friend WithEvents tbxMSRPALStartstring As TextBox
    Friend WithEvents lblPartDataFrom As Label
    Friend WithEvents rbtXMLFile As RadioButton
    Friend WithEvents rbtString As RadioButton
    Friend WithEvents lblSeparator As Label
    Friend WithEvents tbxSeparator As TextBox
    Friend WithEvents lblXMLStartFilePath As Label
    Friend WithEvents tbxXMLStartFilePath As TextBox
    Friend WithEvents grpTeileprogramm As GroupBox
    Friend WithEvents lblStartPartProgramFromPath As Label
    Friend WithEvents tbxStartPartProgramFromPath As TextBox
    Friend WithEvents chkVollPartProgramWithPath As CheckBox
    Friend WithEvents lblArgumentStringForPartprogramString As Label
    Friend WithEvents tbxArgumentStringForPartprogramString As TextBox
    Friend WithEvents chkUseProgrammMapping As CheckBox
    Friend WithEvents dgvArguments As DataGridView
    Friend WithEvents ArgumentPTS As DataGridViewTextBoxColumn
    Friend WithEvents VariablePCDMIS As DataGridViewTextBoxColumn
    Friend WithEvents grpVerbindung As GroupBox
    Friend WithEvents lblTCPIP As Label
    Friend WithEvents tbxTCPIP As TextBox
    Friend WithEvents lblPort As Label
    Friend WithEvents tbxPort As TextBox
    Friend WithEvents lblSendStringOnEndOfPartProgram As Label
    Friend WithEvents tbxSendStringOnEndOfPartProgram As TextBox
    Friend WithEvents grpAblauf As GroupBox
    Friend WithEvents lblShutDownCounter As Label
    Friend WithEvents nudShutDownCounter As NumericUpDown
    Friend WithEvents lblWaitTimeOnStartPCDMIS As Label
    Friend WithEvents nudWaitTimeOnStartPCDMIS As NumericUpDown
    Friend WithEvents chkPARK As CheckBox
    Friend WithEvents lblKeepCMMFreeAfterRunAfter As Label
    Friend WithEvents nudKeepCMMFreeAfterRunAfter As NumericUpDown
    Friend WithEvents chkAlwaysInTheForeground As CheckBox
    Friend WithEvents chkWriteCommunicationFile As CheckBox
    Friend WithEvents lblCommunicationFilesOlderThan As Label
    Friend WithEvents nudCommunicationFilesOlderThan As NumericUpDown
    Friend WithEvents grpProgrammkopie As GroupBox
    Friend WithEvents chkCreatePartProgramCopyAfterMeasurment As CheckBox
    Friend WithEvents chkProgrammkopiePfadGesetzt As CheckBox
    Friend WithEvents lblProgrammkopiePfad As Label
    Friend WithEvents tbxProgrammkopiePfad As TextBox
    Friend WithEvents lblName_1 As Label
    Friend WithEvents cbxName_1 As ComboBox
    Friend WithEvents lblName_2 As Label
    Friend WithEvents cbxName_2 As ComboBox
    Friend WithEvents lblName_3 As Label
    Friend WithEvents cbxName_3 As ComboBox
    Friend WithEvents lblName_4 As Label
    Friend WithEvents cbxName_4 As ComboBox
    Friend WithEvents butOK As Button
    Friend WithEvents butCancel As Button
End Class
