''' <summary>
''' Edits the in-memory APPSettings in a dialog that stands in for the main window while it is open.
''' Load localises every caption, copies each setting into its control, moves to frmHaupt's position
''' and hides frmHaupt. OK copies the controls back, recomputes the derived program path parts and
''' applies the settings that frmHaupt shows directly; Cancel discards the edits. Both end in
''' FormClosing, which brings frmHaupt back. The four folder combo boxes depend on one another and
''' are rebuilt by OrdnerWahlFuellen on each change, with a flag that stops the rebuild from
''' re-entering itself.
''' </summary>
Public Class frmSettings

    ''' <summary>
    ''' True only while OrdnerWahlFuellen rebuilds the boxes. Clearing Items and setting
    ''' SelectedIndex both raise SelectedIndexChanged, and without this flag each one would start
    ''' another rebuild from half-filled boxes.
    ''' </summary>
    Private OrdnerWahlWirdGefuellt As Boolean

    Private Sub frmSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            With frmHaupt
                ' OK and Cancel both close the form, so the main window comes back at this
                ' dialog's position.
                .Left = Me.Left
                .Top = Me.Top
                .Show()
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            SetDataGridViewColorsFormats(dgvArguments, Color.White, Color.FromArgb(19, 46, 53), True)
            'Sprach Settings setzen
            Me.Text = Language_Strings_For_Einstellungen(0)
            butOK.Text = Language_Strings_For_Einstellungen(1)
            butCancel.Text = Language_Strings_For_Einstellungen(2)
            grpPalettendaten.Text = Language_Strings_For_Einstellungen(3)
            lblNestKnotenName.Text = Language_Strings_For_Einstellungen(4)
            lblMSRPALStartstring.Text = Language_Strings_For_Einstellungen(5)
            lblPartDataFrom.Text = Language_Strings_For_Einstellungen(6)
            rbtXMLFile.Text = Language_Strings_For_Einstellungen(7)
            rbtString.Text = Language_Strings_For_Einstellungen(8)
            lblSeparator.Text = Language_Strings_For_Einstellungen(9)
            lblXMLStartFilePath.Text = Language_Strings_For_Einstellungen(10)
            grpTeileprogramm.Text = Language_Strings_For_Einstellungen(11)
            lblStartPartProgramFromPath.Text = Language_Strings_For_Einstellungen(12)
            chkVollPartProgramWithPath.Text = Language_Strings_For_Einstellungen(13)
            lblArgumentStringForPartprogramString.Text = Language_Strings_For_Einstellungen(14)
            chkUseProgrammMapping.Text = Language_Strings_For_Einstellungen(15)
            dgvArguments.Columns(0).HeaderText = Language_Strings_For_Einstellungen(16)
            dgvArguments.Columns(1).HeaderText = Language_Strings_For_Einstellungen(17)
            grpVerbindung.Text = Language_Strings_For_Einstellungen(18)
            lblTCPIP.Text = Language_Strings_For_Einstellungen(19)
            lblPort.Text = Language_Strings_For_Einstellungen(20)
            lblSendStringOnEndOfPartProgram.Text = Language_Strings_For_Einstellungen(21)
            grpAblauf.Text = Language_Strings_For_Einstellungen(22)
            lblShutDownCounter.Text = Language_Strings_For_Einstellungen(23)
            lblWaitTimeOnStartPCDMIS.Text = Language_Strings_For_Einstellungen(24)
            chkPARK.Text = Language_Strings_For_Einstellungen(25)
            lblKeepCMMFreeAfterRunAfter.Text = Language_Strings_For_Einstellungen(26)
            chkAlwaysInTheForeground.Text = Language_Strings_For_Einstellungen(27)
            chkWriteCommunicationFile.Text = Language_Strings_For_Einstellungen(28)
            lblCommunicationFilesOlderThan.Text = Language_Strings_For_Einstellungen(29)
            grpProgrammkopie.Text = Language_Strings_For_Einstellungen(30)
            chkCreatePartProgramCopyAfterMeasurment.Text = Language_Strings_For_Einstellungen(31)
            chkProgrammkopiePfadGesetzt.Text = Language_Strings_For_Einstellungen(32)
            lblProgrammkopiePfad.Text = Language_Strings_For_Einstellungen(33)
            lblName_1.Text = Language_Strings_For_Einstellungen(34)
            lblName_2.Text = Language_Strings_For_Einstellungen(35)
            lblName_3.Text = Language_Strings_For_Einstellungen(36)
            lblName_4.Text = Language_Strings_For_Einstellungen(37)
            'Werte übernehmen
            With APPSettings
                tbxNestKnotenName.Text = .NestKnotenName
                tbxMSRPALStartstring.Text = .MSRPALStartstring
                ' Any stored value other than exactly "String", including an empty one, selects
                ' the XML file option, and OK then stores "XMLFile".
                rbtString.Checked = (.PartDataFrom = "String")
                rbtXMLFile.Checked = Not rbtString.Checked
                tbxSeparator.Text = .Separator
                tbxXMLStartFilePath.Text = .XMLStartFilePath
                tbxStartPartProgramFromPath.Text = .StartPartProgramFromPath
                chkVollPartProgramWithPath.Checked = .VollPartProgramWithPath
                tbxArgumentStringForPartprogramString.Text = .ArgumentStringForPartprogramString
                chkUseProgrammMapping.Checked = .UseProgrammMapping
                ' The grid is emptied first so that opening the dialog again does not append the
                ' arguments a second time.
                dgvArguments.Rows.Clear()
                For Each MyArgument As Argument In .Arguments
                    dgvArguments.Rows.Add(MyArgument.ArgumentPTS, MyArgument.VariablePCDMIS)
                Next
                tbxTCPIP.Text = .Connecting.TCPIP
                tbxPort.Text = .Connecting.Port
                tbxSendStringOnEndOfPartProgram.Text = .SendStringOnEndOfPartProgram
                ' A NumericUpDown throws when Value lies outside its Minimum and Maximum. The
                ' Catch below would then skip every later line, so the dialog would not be moved
                ' and frmHaupt would stay visible.
                nudShutDownCounter.Value = .ShutDownCounter
                nudWaitTimeOnStartPCDMIS.Value = .WaitTimeOnStartPCDMIS
                chkPARK.Checked = .PARK
                nudKeepCMMFreeAfterRunAfter.Value = .KeepCMMFreeAfterRunAfter
                chkAlwaysInTheForeground.Checked = .AlwaysInTheForeground
                chkWriteCommunicationFile.Checked = .WriteCommunicationFile
                nudCommunicationFilesOlderThan.Value = .CommunicationFilesOlderThan
                chkCreatePartProgramCopyAfterMeasurment.Checked = .CreatePartProgramCopyAfterMeasurment
                chkProgrammkopiePfadGesetzt.Checked = .ProgrammkopiePfadGesetzt
                tbxProgrammkopiePfad.Text = .ProgrammkopiePfad
                ' Name_1 to Name_4 hold combo indices written as text by OK, not folder names. A
                ' value that CInt cannot convert throws and ends this Load at the Catch.
                OrdnerWahlFuellen(New Integer() {CInt(.Name_1), CInt(.Name_2), CInt(.Name_3), CInt(.Name_4)})
            End With
            dgvArguments.BackgroundColor = Me.BackColor
            'Form immer an der Position des Hauptform aufrufen
            With frmHaupt
                Me.Left = .Left
                Me.Top = .Top
                ' frmHaupt stays hidden until FormClosing shows it again, so the two windows
                ' appear as one window in the same place.
                .Hide()
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each folder is picked out of the path parts that the folders before it left, as
    ''' ProgrammPfadBestandsteileErmitteln reads Name_1 to Name_4: the parts not picked yet, then
    ''' empty entries up to five.
    ''' </summary>
    Private Sub OrdnerWahlFuellen(Auswahl As Integer())
        ' GetRange returns a new list, so removing picked parts below leaves the language list
        ' unchanged. Fewer than 42 language entries make this throw.
        Dim Teile As List(Of String) = Language_Strings_For_Einstellungen.GetRange(38, 4)
        Dim Boxen() As ComboBox = {cbxName_1, cbxName_2, cbxName_3, cbxName_4}
        OrdnerWahlWirdGefuellt = True
        For i As Integer = 0 To Boxen.Length - 1
            Boxen(i).Items.Clear()
            ' Each box lists the parts still free, padded with "" to five entries, so index 0 to 4
            ' is always valid. With parts A, B, C, D and box 1 on B, box 2 lists A, C, D, "", "".
            Boxen(i).Items.AddRange(Teile.Concat(Enumerable.Repeat("", 5 - Teile.Count)).ToArray())
            ' The index counts within this box's own shortened list, so a stored index names a
            ' different part once an earlier box changes. In the example above, index 0 in box 2
            ' is A. An index outside -1 to 4 throws.
            Boxen(i).SelectedIndex = Auswahl(i)
            ' This keeps a picked part out of every later box. An empty entry or no selection
            ' removes nothing. Remove takes only the first match, so two identical part names
            ' would leave one of them still available.
            Teile.Remove(CStr(Boxen(i).SelectedItem))
        Next
        OrdnerWahlWirdGefuellt = False
    End Sub

    ''' <summary>
    ''' Box 4 is not handled: nothing comes after it, so its choice never changes another list.
    ''' </summary>
    Private Sub cbxName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxName_1.SelectedIndexChanged, cbxName_2.SelectedIndexChanged, cbxName_3.SelectedIndexChanged
        Try
            ' The current indices are reused as they stand. A change in one box can therefore
            ' change which part a later box shows, but it never empties that box, because every
            ' list always has five entries.
            If Not OrdnerWahlWirdGefuellt Then OrdnerWahlFuellen(New Integer() {cbxName_1.SelectedIndex, cbxName_2.SelectedIndex, cbxName_3.SelectedIndex, cbxName_4.SelectedIndex})
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Try
            With APPSettings
                .NestKnotenName = tbxNestKnotenName.Text
                .MSRPALStartstring = tbxMSRPALStartstring.Text
                ' This is the reverse of the mapping in Load: anything other than the String
                ' option is saved as "XMLFile".
                .PartDataFrom = If(rbtString.Checked, "String", "XMLFile")
                .Separator = tbxSeparator.Text
                .XMLStartFilePath = tbxXMLStartFilePath.Text
                .StartPartProgramFromPath = tbxStartPartProgramFromPath.Text
                .VollPartProgramWithPath = chkVollPartProgramWithPath.Checked
                .ArgumentStringForPartprogramString = tbxArgumentStringForPartprogramString.Text
                .UseProgrammMapping = chkUseProgrammMapping.Checked
                ' A new list replaces the old one, so rows deleted in the grid are gone from the
                ' settings. The blank row the grid keeps for new input is skipped below.
                .Arguments = New List(Of Argument)
                For Each Row As DataGridViewRow In dgvArguments.Rows
                    If Not Row.IsNewRow Then .Arguments.Add(New Argument With {.ArgumentPTS = CStr(Row.Cells(0).Value), .VariablePCDMIS = CStr(Row.Cells(1).Value)})
                Next
                ' ArgumentCounter is set again here so that it always equals the number of rows
                ' just stored.
                .ArgumentCounter = .Arguments.Count
                .Connecting.TCPIP = tbxTCPIP.Text
                .Connecting.Port = tbxPort.Text
                .SendStringOnEndOfPartProgram = tbxSendStringOnEndOfPartProgram.Text
                .ShutDownCounter = CInt(nudShutDownCounter.Value)
                .WaitTimeOnStartPCDMIS = CInt(nudWaitTimeOnStartPCDMIS.Value)
                .PARK = chkPARK.Checked
                .KeepCMMFreeAfterRunAfter = CInt(nudKeepCMMFreeAfterRunAfter.Value)
                .AlwaysInTheForeground = chkAlwaysInTheForeground.Checked
                .WriteCommunicationFile = chkWriteCommunicationFile.Checked
                .CommunicationFilesOlderThan = CInt(nudCommunicationFilesOlderThan.Value)
                .CreatePartProgramCopyAfterMeasurment = chkCreatePartProgramCopyAfterMeasurment.Checked
                .ProgrammkopiePfadGesetzt = chkProgrammkopiePfadGesetzt.Checked
                .ProgrammkopiePfad = tbxProgrammkopiePfad.Text
                ' The positions are stored, not the part names, and Load converts them back with
                ' CInt. A box with no selection stores "-1".
                .Name_1 = CStr(cbxName_1.SelectedIndex)
                .Name_2 = CStr(cbxName_2.SelectedIndex)
                .Name_3 = CStr(cbxName_3.SelectedIndex)
                .Name_4 = CStr(cbxName_4.SelectedIndex)
            End With
            'Was frmHaupt_Load aus den Einstellungen ableitet
            ProgrammPfadBestandsteileErmitteln()
            ' Load only changes the controls, so these values are applied to frmHaupt here;
            ' otherwise they would take effect only when frmHaupt loads again.
            frmHaupt.TopMost = APPSettings.AlwaysInTheForeground
            frmHaupt.MenueMapping.Visible = APPSettings.UseProgrammMapping

            ' Closing runs FormClosing, which shows frmHaupt again after the settings have been
            ' applied to it.
            Me.Close()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Class
