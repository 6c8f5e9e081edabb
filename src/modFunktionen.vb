' Shared helpers for the main form: error logging, starting or reaching PC-DMIS through COM,
' ending processes by name, choosing path parts, filling the license dialog data, waiting on
' locked files, styling grids and showing messages. The routines share state through APPSettings,
' the PCD object, frmHaupt and the language string arrays. Almost every routine catches its
' exceptions and passes the stack trace to DebugdateiSchreibenUndSchliessen, which logs it and
' closes the main form, so an error in one helper ends the session. RunningPCDMIS fills PCD.App,
' and VariableErsetzen works on whatever command PCD.Cmd holds at that moment.
Imports System.IO
Imports PCDMIS_To_Pallet_Manager.modGlobaleVariablen

Module modFunktionen
    ''' <summary>
    ''' Central error handler used by the catch blocks in this module. It hides the main form, shows
    ''' the text (here usually a stack trace) in a modal box, appends a time-stamped header line and
    ''' the text to Debug.txt, then closes frmHaupt.
    ''' </summary>
    Public Sub DebugdateiSchreibenUndSchliessen(ByVal Fehler As String)
        frmHaupt.Hide()
        MessageBox.Show(Fehler, "Error !", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' The file name is joined directly to FolderAlleUserEinstellungen, so that folder setting
        ' must already end with a path separator. File number 99 is fixed rather than taken from
        ' FreeFile.
        FileOpen(99, APPSettings.FolderAlleUserEinstellungen & "Debug.txt", OpenMode.Append)
        PrintLine(99, Format(Today, "dd.MM.yyyy") & "    " & Format(TimeOfDay, "HH:mm:ss") & "          " & My.Application.Info.ProductName & "          Version " & My.Application.Info.Version.ToString)
        PrintLine(99, Fehler)
        FileClose(99)
        ' Closing frmHaupt is what ends the session after a logged error. Callers that return a
        ' value after this call still return it, but the main form is already closing.
        frmHaupt.Close()
    End Sub

    Public Sub InfoPCDMISKannNichtGestartetWerden()
        Try
            ' Entries 2 and 3 of the message table form the two body lines, and entry 4 is the
            ' title. vbSystemModal keeps the box in front of other windows.
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX(2) & vbLf & Language_Strings_For_KommentareFuerMSGBOX(3), vbInformation + vbSystemModal, Language_Strings_For_KommentareFuerMSGBOX(4))

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a quoted string literal as the right side of the assignment in the current flow
    ''' control command. GesuchteVariable is not read here, so the caller must already have placed
    ''' the target command in PCD.Cmd.
    ''' </summary>
    Public Sub VariableErsetzen(GesuchteVariable As String, Optional ErsetzeDurch As String = Nothing)
        'Ersetzt eine Variable durch eine andere, falls ErsetzeDurch ist auf Nothing dann wir der Value ganz gelöscht, sonst die GesuechteVariable durch den Variablen Wert von 
        'Ersetzedurch ersetzt, es werden immer Hochkommata gesetzt, (weil es auch in der XML nicht anders geht !!!!)
        Try
            ' In a VB string comparison Nothing equals "", so an empty string also takes the first
            ' branch. Both branches then produce the same two quote characters, and only a
            ' non-empty value gives a filled literal, e.g. ABC becomes "ABC".
            Select Case ErsetzeDurch
                Case Nothing
                    PCD.Cmd.FlowControlCommand.SetRightSideOfAssignment("""""")
                Case Else
                    PCD.Cmd.FlowControlCommand.SetRightSideOfAssignment("""" & ErsetzeDurch & """")
            End Select

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Ends every process whose name matches ProzesID (the process name without .exe). It returns
    ''' True also when none is running. If one Kill throws, the loop stops, the later processes are
    ''' left running and the error handler closes the main form.
    ''' </summary>
    Public Function AlleProcesseGeschlossen(ProzesID As String) As Boolean
        Try
            Dim Processes As System.Diagnostics.Process()
            Dim RunningProzess As System.Diagnostics.Process

            Processes = Process.GetProcessesByName(ProzesID)
            For Each RunningProzess In Processes
                RunningProzess.Kill()

            Next
            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Gets a PC-DMIS application object into PCD.App. If no PCDLRN process is running,
    ''' CreateObject launches one. Otherwise GetObject is used. If either branch fails, the user is
    ''' told and End stops the whole program at once, so no False is returned for those failures.
    ''' </summary>
    Public Function RunningPCDMIS() As Boolean

        Try
            Dim PCDMIS_Started As Boolean

            PCDMIS_Started = ProzesGestartet("PCDLRN")
            If PCDMIS_Started = False Then
                Try
                    frmHaupt.TCPIPStatusObject.Text = Language_Strings_For_Menu(12)
                    ' The sleeps before and after CreateObject add two seconds to a fresh start,
                    ' on top of the WaitUntilReady call and the final two-second pause.
                    Threading.Thread.Sleep(1000)
                    PCD.App = CreateObject("PCDLRN.Application")  'Treiber PCDLRN starten
                    frmHaupt.PrintCommDebugFile("Connection trial with CreateObject")
                    Threading.Thread.Sleep(1000)
                    PCD.App.WaitUntilReady(10)

                Catch
                    InfoPCDMISKannNichtGestartetWerden()
                    End
                End Try
            ElseIf PCDMIS_Started = True Then
                Try
                    frmHaupt.TCPIPStatusObject.Text = Language_Strings_For_Menu(12)
                    ' Refresh makes the status text appear before GetObject blocks the UI thread.
                    frmHaupt.Refresh()
                    PCD.App = GetObject("", "PCDLRN.Application")  'Treiber PCDLRN starten
                    frmHaupt.PrintCommDebugFile("Connection trial with GetObject")
                    PCD.App.WaitUntilReady(10)
                Catch ex As Exception
                    InfoPCDMISKannNichtGestartetWerden()
                    End
                End Try
            End If

            Threading.Thread.Sleep(2000)
            ' Visibility of the PC-DMIS window follows the PCD.Visible setting, which must be set
            ' before this call.
            PCD.App.Visible = PCD.Visible
            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' True when at least one process with this name exists. It only checks for the process and
    ''' does not check that the COM server inside it is ready.
    ''' </summary>
    Function ProzesGestartet(ProzesID As String) As Boolean
        Try
            Dim Prozesse() As Process

            Prozesse = Process.GetProcessesByName(ProzesID)
            If Prozesse.Length > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks four path parts from five candidate names using the index settings Name_1 to Name_4.
    ''' After each pick the chosen entry is removed from the list, so each later index counts only
    ''' over the entries not yet taken. An index outside 0 to 4 throws and ends in the catch block.
    ''' </summary>
    Public Sub ProgrammPfadBestandsteileErmitteln()
        Try

            Dim Pfade(4) As String, Zähler As Integer
            Pfade(0) = Language_Strings_For_Einstellungen(38)  'NameTemp1
            Pfade(1) = Language_Strings_For_Einstellungen(39)  'NameTemp2
            Pfade(2) = Language_Strings_For_Einstellungen(40)  'Name4
            Pfade(3) = Language_Strings_For_Einstellungen(41)  'Name5
            ' The fifth candidate is empty and serves as the filler value at the end of the list.
            Pfade(4) = ""  'Name6

            APPSettings.PfadTeil_1 = Pfade(APPSettings.Name_1)
            Zähler = 0
            ' Compaction pass: entries that differ from the picked value move forward and the tail
            ' slots keep their old contents. Example with A,B,C,D,"" and Name_1=1 gives
            ' PfadTeil_1=B and the list A,C,D,"","". With Name_2=0 next, PfadTeil_2=A and the list
            ' becomes C,D,"","","".
            For I = 0 To Pfade.Length - 1
                ' When the picked value is empty, every entry passes, so nothing is removed and an
                ' empty part can be picked again. If two candidates hold the same text, both are
                ' removed by one pick.
                If APPSettings.PfadTeil_1 <> Pfade(I) Or APPSettings.PfadTeil_1 = "" Then
                    Pfade(Zähler) = Pfade(I)
                    Zähler = Zähler + 1
                End If
            Next I

            APPSettings.PfadTeil_2 = Pfade(APPSettings.Name_2)
            Zähler = 0
            For I = 0 To Pfade.Length - 1
                If APPSettings.PfadTeil_2 <> Pfade(I) Or APPSettings.PfadTeil_2 = "" Then
                    Pfade(Zähler) = Pfade(I)
                    Zähler = Zähler + 1
                End If
            Next I

            APPSettings.PfadTeil_3 = Pfade(APPSettings.Name_3)
            Zähler = 0
            For I = 0 To Pfade.Length - 1
                If APPSettings.PfadTeil_3 <> Pfade(I) Or APPSettings.PfadTeil_3 = "" Then
                    Pfade(Zähler) = Pfade(I)
                    Zähler = Zähler + 1
                End If
            Next I

            APPSettings.PfadTeil_4 = Pfade(APPSettings.Name_4)

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            APPSettings.Name_1 = 0
            APPSettings.Name_2 = 0
            APPSettings.Name_3 = 0
            APPSettings.Name_4 = 0
            ' The indexes are read back from the AppSettings section of the ini file with 0 as the
            ' default, and then End stops the program.
            APPSettings.Name_1 = CInt(IniRead("AppSettings", "Name_1", 0, ""))
            APPSettings.Name_2 = CInt(IniRead("AppSettings", "Name_2", 0, ""))
            APPSettings.Name_3 = CInt(IniRead("AppSettings", "Name_3", 0, ""))
            APPSettings.Name_4 = CInt(IniRead("AppSettings", "Name_4", 0, ""))
            End
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the first process whose main window title ends in an extension containing .PDF. It
    ''' ends every process that has that process's name and returns True after half a second. Only
    ''' the first matching program is handled. The PDFDatei argument is not read.
    ''' </summary>
    Public Function AlleGeoeffnetenPDFDateienSchliessen(ByRef PDFDatei As String) As Boolean
        ' Alle geöffneten PDF Dateien schließen
        Try
            Dim processlist As Process() = Process.GetProcesses()

            For Each process As Process In processlist
                With process
                    If process.MainWindowTitle <> "" Then
                        Try
                            ' GetExtension can throw on titles with characters that are invalid in
                            ' paths. The empty Catch below skips such a process.
                            If IO.Path.GetExtension(.MainWindowTitle).ToUpper.Contains(".PDF") Then
                                Dim Prozesse() As Process

                                Prozesse = Process.GetProcessesByName(.ProcessName)
                                ' The loop runs backwards and swallows each error, so one process
                                ' that cannot be killed does not stop the rest.
                                For I = Prozesse.Length - 1 To 0 Step -1
                                    Try
                                        Prozesse(I).Kill() 'stop pdf process
                                    Catch ex As Exception
                                    End Try
                                Next I
                                Threading.Thread.Sleep(500)
                                Return True
                            End If
                        Catch
                        End Try
                    End If
                End With
            Next
            ' Also reached when no PDF window was found, so True does not mean that something was
            ' closed.
            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the license and about-dialog settings into the passed structure and returns the same
    ''' structure. On an exception it returns Nothing after the error handler has closed the main
    ''' form.
    ''' </summary>
    Public Function AllLicenseInformations(ByRef MSGBOXCommentsApplicationInformations As Engine_PCDLRN.License.MSGBoxComments_ApplicationInformations) As Engine_PCDLRN.License.MSGBoxComments_ApplicationInformations

        Try

            With MSGBOXCommentsApplicationInformations


                .LicenseOrLicenseRequestFile = "PCDMIS_To_Pallet_Manager_license.dat"
                ' The code key and the software key below are fixed values passed to the license
                ' engine. The software key is also copied into gintProductCode.
                .CodeKeyForReadLicenseOrLicenseRequest = 100

                .ApplicationPath = Application.StartupPath
                ' A trailing backslash is added so the license engine can append file names
                ' directly. For example, C:\App becomes C:\App\.
                If Microsoft.VisualBasic.Right(.ApplicationPath, 1) <> "\" Then
                    .ApplicationPath &= "\"
                End If
                .FolderAlleUserSettings = modGlobaleVariablen.APPSettings.FolderAlleUserEinstellungen
                If Microsoft.VisualBasic.Right(.FolderAlleUserSettings, 1) <> "\" Then
                    .FolderAlleUserSettings &= "\"
                End If

                .SoftwareCodeKey = 14661921
                gintProductCode = .SoftwareCodeKey

                ' Only the major version is passed on, so the license check compares versions at
                ' that level alone.
                .ApplicationMajorVersion = My.Application.Info.Version.Major

                .CommentApplicationMajorVersionIsHigherThanInLicense = "The license you are using is not matching to the product"

                .CommentExpiryDateExceeded = "Expiry Date Exceeded"
                .CommentExpiryDateWillBeExceeded1 = "The license will expire in "
                .CommentExpiryDateIsExceeded = "The license is expire since "
                .CommentExpiryDateWillBeExceeded2 = " day(s)."

                .CommentFalsePortlockID = "Portlock ID doesn't match to the license"
                .CommentFalseSoftwareCodeKey = "Wrong Software Code Key"
                .CommentTitle = My.Application.Info.AssemblyName
                .CommentItIsNotALicenseFile = "It is not a license file"

                .MSGBOXInfoPCDMISHasToBeStarted = "PC-DMIS has to be started!"

                With .LanguageStrings
                    .Lizenz1 = Language_Strings_For_Lizenz(0)
                    .Lizenz2 = Language_Strings_For_Lizenz(1)
                    .Lizenz3 = Language_Strings_For_Lizenz(2)
                    .LicenseRequest1 = Language_Strings_For_LizenzRequest(0)
                    .LicenseRequest2 = Language_Strings_For_LizenzRequest(1)
                    .LicenseRequest3 = Language_Strings_For_LizenzRequest(2)
                    .LicenseRequest4 = Language_Strings_For_LizenzRequest(3)
                    .LicenseRequest5 = Language_Strings_For_LizenzRequest(4)
                    .LicenseRequest6 = Language_Strings_For_LizenzRequest(5)
                    .LicenseRequest7 = Language_Strings_For_LizenzRequest(6)
                    .LicenseRequest8 = Language_Strings_For_LizenzRequest(7)
                    .LicenseRequest9 = Language_Strings_For_LizenzRequest(8)
                    .LicenseRequest10 = Language_Strings_For_LizenzRequest(9)
                    .LicenseRequest11 = Language_Strings_For_LizenzRequest(10)
                    .LicenseRequest12 = Language_Strings_For_LizenzRequest(11)
                    ' Request strings 12 and 13 are skipped, so LicenseRequest13 to 17 take table
                    ' entries 14 to 18.
                    .LicenseRequest13 = Language_Strings_For_LizenzRequest(14)
                    .LicenseRequest14 = Language_Strings_For_LizenzRequest(15)
                    .LicenseRequest15 = Language_Strings_For_LizenzRequest(16)
                    .LicenseRequest16 = Language_Strings_For_LizenzRequest(17)
                    .LicenseRequest17 = Language_Strings_For_LizenzRequest(18)

                    .AdditionalOptions = New List(Of String)
                    .InfoUeber4 = Language_Strings_For_InfoUeber(4)
                    .InfoUeber5 = Language_Strings_For_InfoUeber(5)
                    .InfoUeber6 = Language_Strings_For_InfoUeber(6)
                    .InfoUeber7 = Language_Strings_For_InfoUeber(7)
                    .InfoUeber8 = Language_Strings_For_InfoUeber(8)
                    .InfoUeber9 = Language_Strings_For_InfoUeber(9)
                    .InfoUeber10 = Language_Strings_For_InfoUeber(10)
                    .InfoUeber11 = Language_Strings_For_InfoUeber(11)
                    .InfoUeber12 = Language_Strings_For_InfoUeber(12)
                    .InfoUeber13 = Language_Strings_For_InfoUeber(13)
                    .InfoUeber14 = Language_Strings_For_InfoUeber(14)
                    .InfoUeber15 = Language_Strings_For_InfoUeber(15)
                    .InfoUeber16 = Language_Strings_For_InfoUeber(16)
                    .InfoUeber17 = Language_Strings_For_InfoUeber(17)
                    ' InfoUeber18 is assigned again further down from entry 18, and that later
                    ' value is the one kept.
                    .InfoUeber18 = Language_Strings_For_InfoUeber(25)

                    .InfoUeber0 = Language_Strings_For_InfoUeber(0)
                    .InfoUeber1 = Language_Strings_For_InfoUeber(1)
                    .InfoUeber2 = Language_Strings_For_InfoUeber(2)
                    .InfoUeber3 = Language_Strings_For_InfoUeber(3)

                    .InfoUeber18 = Language_Strings_For_InfoUeber(18)
                    .InfoUeber19 = Language_Strings_For_InfoUeber(19)
                    .InfoUeber20 = Language_Strings_For_InfoUeber(20)
                    .InfoUeber21 = Language_Strings_For_InfoUeber(21)
                    .InfoUeber22 = Language_Strings_For_InfoUeber(22)
                    .InfoUeber23 = Language_Strings_For_InfoUeber(23)
                    .InfoUeber24 = Language_Strings_For_InfoUeber(24)
                    .InfoUeber25 = Language_Strings_For_InfoUeber(25)
                    .InfoUeber26 = Language_Strings_For_InfoUeber(26)
                    .InfoUeber27 = Language_Strings_For_InfoUeber(27)
                    .InfoUeber28 = Language_Strings_For_InfoUeber(28)
                    .InfoUeber29 = Language_Strings_For_InfoUeber(29)
                    .InfoUeber30 = Language_Strings_For_InfoUeber(30)

                    .InfoUeberIsBETAVersion = APPSettings.IsBETAVersion
                    ' Both values are taken from the same IsBETAVersion flag.
                    .InfoUeberUsedCPU = APPSettings.IsBETAVersion

                End With

                ' The engine uses this form reference when it shows its message boxes.
                .MainForm = frmHaupt 'Adresse der Mainform, wird bei MSGBox aufgerufen

                .LayoutOptionLight = False  'true heison very slower!
                ' LayoutOptionLight is set to False just above, so only the first branch runs and
                ' the second logo resource is not loaded.
                Select Case .LayoutOptionLight
                    Case False

                        .PictureLogo = My.Resources.Hexagon_MI_RGB_hires
                        .PictureAdditional = Nothing

                    Case True

                        .PictureLogo = My.Resources.Hexagon_MI_RGB_hires_VB6
                        .PictureAdditional = Nothing
                End Select

                .LogoImageLayout = ImageLayout.Stretch 'Wie wird das Bild angepasst
                .AdditionalImageLayout = ImageLayout.Stretch 'Wie wird das Bild angepasst


                ' The license window opens at the main form's top-left corner.
                With .Window
                    .Top = frmHaupt.Top
                    .Left = frmHaupt.Left

                End With

            End With

            Return MSGBOXCommentsApplicationInformations

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Waits until the file can be opened with an exclusive read/write lock, trying once per
    ''' second. A missing file counts as free and returns True at once.
    ''' </summary>
    Function WaitUntilFileNotInUse(ByVal sFile As String) As Boolean
        Try

            'warte max. 10 Sekunden ob Datei noch geöffnet ist---------------------------------------------------------
            Dim Cnt As Integer
            Cnt = 0
            If System.IO.File.Exists(sFile) = True Then
                Dim DateiBelegt As Boolean
                DateiBelegt = True
                Do While DateiBelegt = True
                    Try
                        Dim fnr As Integer
                        fnr = FreeFile()
                        ' An exclusive open only succeeds when no other handle is open on the
                        ' file, and the file is closed again at once. A success therefore means
                        ' the file was free at that moment, and another process can still open it
                        ' right after.
                        FileOpen(fnr, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                        FileClose(fnr)
                        DateiBelegt = False
                    Catch ex As Exception
                        DateiBelegt = True
                        Threading.Thread.Sleep(1000)
                        Cnt += 1
                        ' After the tenth failed attempt, about ten seconds of sleeping, the user
                        ' is told and False is returned. With four failures and then a success,
                        ' the result is True after about four seconds.
                        If Cnt = 10 Then
                            MsgBox("The file do you try to open or delete is busy." &
                                   "Make sure, that the file:" & vbCrLf &
                                   sFile & vbCrLf &
                                   "can be use, and start the measurement job again!!!", vbInformation + vbSystemModal, "File busy")
                            Return False
                        End If
                    End Try
                Loop
                Return True
            End If
            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Applies the dark grid theme to a DataGridView. Only the text color and the background behind
    ''' the cells come from the arguments. The cell and header back colors are fixed values, and it
    ''' returns False only if a property assignment throws.
    ''' </summary>
    Public Function SetDataGridViewColorsFormats(ByRef MyDGV As DataGridView, ForeColor As Color, BackgroundColor As Color, Optional UseAlternativeRowDefaultCellStyle As Boolean = False) As Boolean
        Try

            With MyDGV

                .CellBorderStyle = DataGridViewCellBorderStyle.Single
                .EnableHeadersVisualStyles = False
                .BorderStyle = BorderStyle.None
                .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
                .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None

                ' DefaultCellStyle and RowsDefaultCellStyle both get the same back color, so cells
                ' look the same whichever style takes precedence.
                .DefaultCellStyle.BackColor = Color.FromArgb(31, 56, 63)
                .BackgroundColor = BackgroundColor
                .EnableHeadersVisualStyles = False

                .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(63, 83, 90)
                .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(63, 83, 90)
                .RowsDefaultCellStyle.BackColor = Color.FromArgb(31, 56, 63)

                .DefaultCellStyle.ForeColor = ForeColor
                .ColumnHeadersDefaultCellStyle.ForeColor = ForeColor
                .RowHeadersDefaultCellStyle.ForeColor = ForeColor
                .RowsDefaultCellStyle.ForeColor = ForeColor
                .Font = New Font("Open Sans", 8.25, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Open Sans", 9.75, FontStyle.Regular)

                .DefaultCellStyle.Font = New Font("Open Sans", 8.25, FontStyle.Regular)
                .RowHeadersDefaultCellStyle.Font = New Font("Open Sans", 9.75, FontStyle.Regular)
                .RowsDefaultCellStyle.Font = New Font("Open Sans", 8.25, FontStyle.Regular)
                ' The row template font is also set so that rows added later start with the same
                ' font size.
                .RowTemplate.DefaultCellStyle.Font = New Font("Open Sans", 8.25, FontStyle.Regular)
                ' If the flag is False, the alternating row style is left as it was, so a style
                ' set earlier stays in effect.
                If UseAlternativeRowDefaultCellStyle Then
                    .AlternatingRowsDefaultCellStyle.Font = New Font("Open Sans", 8.25, FontStyle.Regular)
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(10, 50, 50)

                    .AlternatingRowsDefaultCellStyle.ForeColor = ForeColor
                End If

            End With

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
            Return False
        End Try

    End Function


    Public Sub InfoDateiKannNichtGelesenWerden(FileFullName As String)
        Try
            ' The path is shown in angle brackets on its own line, so an empty or space-padded
            ' name can still be seen. Entries 15 and 16 of the message table give the text and the
            ' title.
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX(15) & vbCr & "<" & FileFullName & ">", vbCritical + vbSystemModal, Language_Strings_For_KommentareFuerMSGBOX(16))

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub


End Module
