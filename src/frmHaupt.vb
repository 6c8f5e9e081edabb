Imports Engine
Imports Engine_PCDLRN
Imports PCDLRN
Imports PCDMIS_To_Pallet_Manager.modGlobaleVariablen
Imports PCDMIS_To_Pallet_Manager.modIniDateien
Imports PCDMIS_To_Pallet_Manager.modFunktionen

Imports System.IO
Imports System.Net.Sockets
Imports System.Xml

''' <summary>
''' Main form that couples a measuring-machine program host with a line-based TCP server. After
''' startup it connects to the server, and a background thread (Listen) turns each received line
''' into a list of nests. Timers then run one part program per nest on the UI thread. When the
''' measuring software reports that a run has ended, TimerProgrammEnde_Tick starts the next nest.
''' After the last nest it parks the machine and sends the end string back to the server.
''' </summary>
Public Class frmHaupt

    ''' <summary>
    ''' The three texts shown in the TCP status label. The label text is compared against them
    ''' later, so the label doubles as the connection state.
    ''' </summary>
    Public Structure StatusInfos
        Dim Conected As String
        Dim NotConected As String
        Dim Recived As String
    End Structure
    ''' <summary>
    ''' MenuAmpel_DoubleClick treats the link as up when the label equals Conected or contains the
    ''' Recived text anywhere. Any new status text must keep that pattern or the toggle will try to
    ''' reconnect an open link.
    ''' </summary>
    Public StatusInformations As StatusInfos

    ''' <summary>
    ''' Stays Nothing until TimerAPPsStart_Tick assigns the designer timer to it. Code that calls
    ''' Start on it, such as MenuAmpel_DoubleClick, depends on startup having reached that tick.
    ''' </summary>
    Public VerbindungZuPTSPMStart As Timer

    ''' <summary>
    ''' Assigned in RunPartProgramm just before the asynchronous run, and set to Nothing again by
    ''' the end and abort timers. OnEndExecution is therefore only handled while a run of this
    ''' application is in progress.
    ''' </summary>
    Private WithEvents PCD_Events As ApplicationObjectEvents
    Private WithEvents Pcd_EventsMaschine As Machine

    ''' <summary>
    ''' The network stream and its reader and writer are created together in StartConnectingAsClient
    ''' and closed together in StopConnectingAsClient. Send and Receive fail (and log) whenever they
    ''' are Nothing.
    ''' </summary>
    Private stream As NetworkStream
    Private streamw As StreamWriter
    Private streamr As StreamReader
    ''' <summary>
    ''' The client and the listener thread are replaced on every connect attempt, because a Thread
    ''' can only be started once and a closed TcpClient cannot connect again.
    ''' </summary>
    Private client As New TcpClient
    Private ListenThread As New System.Threading.Thread(AddressOf Listen)
    Public TCPIPStatusObject As ToolStripStatusLabel

    Dim MyThreadStartPartProgram As New System.Threading.Thread(AddressOf StartPartProgram)
    Private PartProgramName As String
    Dim CMMGeparkt As Boolean = False
    ''' <summary>
    ''' Passed as the four argument arrays of ExecuteCustomCommand in PARK and ENDPARK.
    ''' </summary>
    Dim CustomCommandArg1 As Array
    Dim CustomCommandArg2 As Array
    Dim CustomCommandArg3 As Array
    Dim CustomCommandArg4 As Array
    ''' <summary>
    ''' Full path of the part program file as saved by ProgrammkopieSpeichern; it is the source of
    ''' the timestamped copy.
    ''' </summary>
    Private ProgrammDatei As String

    ''' <summary>
    ''' Settings and the mapping list are written first, so they survive even if releasing the
    ''' measuring-software objects fails. Disconnect errors are swallowed so that closing always
    ''' continues. The End statement terminates the process at once, so nothing after it in the
    ''' closing sequence runs.
    ''' </summary>
    Private Sub frmHaupt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            APPIniSchreiben()
            modXMLFile.SaveMappingList()

            Try

                StopConnectingAsClient()

            Catch ex As Exception
            End Try

            PrintCommDebugFile("Close application")

            ' The current PCD references are copied into a PCD_ value, with probe, tip and
            ' dimension entries left empty, and handed to ReleasePCDMISObjects. Fields are
            ' assigned directly after initialising to Nothing, which works because PCD_ is a value
            ' type.
            Dim MyPCDMIS As New PCDMIS
            Dim PcdObjects As PCDMIS.PCD_ = Nothing
            PcdObjects.App = PCD.App
            PcdObjects.Part = PCD.Part
            PcdObjects.Parts = PCD.Parts
            PcdObjects.Cmds = PCD.Cmds
            PcdObjects.Cmd = PCD.Cmd
            PcdObjects.Probes = Nothing
            PcdObjects.Probe = Nothing
            PcdObjects.Tips = Nothing
            PcdObjects.Tip = Nothing
            PcdObjects.DimCmd = Nothing
            PcdObjects.Events = PCD_Events

            MyPCDMIS.ReleasePCDMISObjects(APPSettings.FolderAlleUserEinstellungen, False, PcdObjects)

            End

        Catch ex As Exception

            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Startup runs in a strict order, and each failed check ends the process with End. First it
    ''' checks that the application may start, then it resolves and migrates the settings folder and
    ''' creates the folders. It then checks registry write access, reads the ini and purges old
    ''' communication logs. Language, mapping list, process list and licence follow, and the rest of
    ''' startup is deferred to TimerAPPsStartEinstellungen.
    ''' </summary>
    Private Sub frmHaupt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Dim MyPCDMIS As New PCDMIS

            If Not MyPCDMIS.ApplicationCanBeStart(My.Application.Info.AssemblyName) Then
                End
            End If

            APPSettings.IsBETAVersion = False

            APPSettings.APPPath = System.Windows.Forms.Application.StartupPath & "\"
            APPSettings.FolderAlleUserEinstellungen = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.AssemblyName & "\"
            ' The old location is remembered before migration, because mapping-file paths are
            ' rewritten from it further down.
            APPSettings.OldFolderAlleUserEinstellungen = APPSettings.FolderAlleUserEinstellungen

            AllUserSettingsFolder = Nothing

            AllUserSettingsFolder = MoveAllUserSettingsFolder()
            APPSettings.FolderAlleUserEinstellungen = AllUserSettingsFolder.FolderAlleUserEinstellungen

            ' The code base of the first loaded assembly is split on "Framework64". One piece
            ' means the text is absent, so the process is treated as x86. A path that contains it
            ' once gives two pieces and x64.
            Dim Resultlength As Integer = Split(My.Application.Info.LoadedAssemblies.Item(0).CodeBase, "Framework64").Length

            Select Case Resultlength
                Case 1
                    APPSettings.UsedCPU = "x86"
                Case Else
                    APPSettings.UsedCPU = "x64"
            End Select

            '************************************************************************************************
            '************************************************************************************************
            '************************************************************************************************
            ' Prüfen ob das Prozessverzeichnis für die Einstellungen existiert
            '************************************************************************************************
            '************************************************************************************************
            '************************************************************************************************
            Dim MyDirAcessRights As New UserAccessRights(APPSettings.FolderAlleUserEinstellungen)

            ' Both the settings folder and its Communication subfolder are created only after the
            ' permission check succeeds; otherwise the application ends instead of running without
            ' a place for logs and settings.
            If Not System.IO.Directory.Exists(APPSettings.FolderAlleUserEinstellungen) Then
                If MyDirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen, "MkDir") Then
                    MkDir(APPSettings.FolderAlleUserEinstellungen)
                Else
                    End
                End If
            End If

            If Not System.IO.Directory.Exists(APPSettings.FolderAlleUserEinstellungen & "Communication") Then
                If MyDirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen, "MkDir") Then
                    MkDir(APPSettings.FolderAlleUserEinstellungen & "Communication")
                Else
                    End
                End If
            End If


            Dim MyRegistryAccessRights = New UserAccessRights("")

            ' Write access to this registry key is a hard requirement; without it the application
            ' ends.
            Dim RegistryPermissionsExist = MyRegistryAccessRights.WritePermissionsForRegistryExist(APPSettings.FolderAlleUserEinstellungen, "HKEY_CLASSES_ROOT\PCDLRN.Application\")

            If RegistryPermissionsExist = False Then
                End
            End If

            ' Prüfen ob das Prozessverzeichnis für die Einstellungen existiert
            APPIniLesen()

            ' Log files are named after the OLE serial number of their day, the same scheme
            ' PrintCommDebugFile uses. With today at serial 45000 and CommunicationFilesOlderThan
            ' at 30, the files 44970.txt down to 35000.txt are checked and deleted. Because
            ' Date.Today is midnight, the serial is whole and the names carry no decimal part.
            If APPSettings.WriteCommunicationFile Then

                For i As Integer = APPSettings.CommunicationFilesOlderThan To 10000 Step 1

                    If System.IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "Communication\" & Date.Today.ToOADate - i & ".txt") Then

                        MyDirAcessRights = New UserAccessRights(APPSettings.FolderAlleUserEinstellungen & "Communication")
                        Dim Success As Boolean = MyDirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen & "Communication", "FileDelete")

                        ' A missing delete permission ends the application, while a failed delete
                        ' of a single file is ignored.
                        If Success Then
                            Try
                                Kill(APPSettings.FolderAlleUserEinstellungen & "Communication\" & Date.Today.ToOADate - i & ".txt")
                            Catch ex As Exception
                            End Try
                        Else
                            End
                        End If

                    End If

                Next

            End If

            SpracheLaden()

            '############################################################################################
            '############################################################################################
            '      Programm Pfad Bestandsteile ermitteln
            '############################################################################################
            '############################################################################################
            ProgrammPfadBestandsteileErmitteln()

            ' TCPIPStatusObject is the alias through which the rest of the class, including the
            ' listener thread, sets the status label.
            TCPIPStatusObject = TCPIPStatus

            TCPIPStatusObject.Text = StatusInformations.NotConected

            APPSettings.PartProgramStartCounter = 0
            Me.TopMost = APPSettings.AlwaysInTheForeground
            Me.TopMost = APPSettings.AlwaysInTheForeground

            Me.MenueMapping.Visible = APPSettings.UseProgrammMapping
            PCD.Visible = True


            '############################################################################################
            '############################################################################################
            '      NC-Programm Mapping laden
            '############################################################################################
            '############################################################################################
            APPSettings.Mapping = New List(Of Mapping_)
            ' Mapping_ is a value type, so each Add stores a copy; reusing MyMapping across lines
            ' therefore does not make the list entries share data.
            Dim MyMapping As Mapping_ = Nothing
            Dim fnr As Integer = FreeFile()
            If System.IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "MyMappingList.txt") Then
                Dim MyDateisystem As New Files
                Dim MappingIstXML As Boolean = MyDateisystem.IsXMLFile(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen & "MyMappingList.txt")

                ' In plain-text format each line is "ProgramID|Resource". The old settings folder
                ' in Resource is replaced by the new one so that mappings survive the folder
                ' migration. A line without "|" throws, which shows the unreadable-file message
                ' and ends the application.
                If MappingIstXML = False Then
                    Try
                        FileOpen(fnr, APPSettings.FolderAlleUserEinstellungen & "MyMappingList.txt", OpenMode.Input)

                        Dim MyLine As String = Nothing
                        While EOF(fnr) = False
                            MyLine = LineInput(fnr)
                            MyMapping.ProgramID = Split(MyLine, "|")(0)
                            MyMapping.Resource = Split(MyLine, "|")(1).Replace(APPSettings.OldFolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen)
                            APPSettings.Mapping.Add(MyMapping)
                        End While
                        FileClose(fnr)
                    Catch ex As Exception
                        InfoDateiKannNichtGelesenWerden(APPSettings.FolderAlleUserEinstellungen & "MyMappingList.txt")
                        End
                    End Try
                Else
                    ' In XML format the n-th ProgramID node is paired with the n-th Resource node
                    ' through 1-based XPath indexes. The count is taken from ProgramID nodes only,
                    ' so each one needs a matching Resource.
                    Select Case MappingIstXML
                        Case True
                            Dim Datei As XmlDocument = New XmlDocument
                            Datei.Load(APPSettings.FolderAlleUserEinstellungen + "MyMappingList.txt")
                            Dim AnzahlPositionen As Integer = Datei.SelectNodes("/ApplicationSettings/Mapping/ProgramID").Count
                            For i As Integer = 0 To (AnzahlPositionen - 1)
                                MyMapping = Nothing
                                MyMapping.ProgramID = Datei.SelectSingleNode("/ApplicationSettings/Mapping/ProgramID[" & CStr(i + 1) & "]").InnerText
                                MyMapping.Resource = Datei.SelectSingleNode("/ApplicationSettings/Mapping/Resource[" & CStr(i + 1) & "]").InnerText
                                APPSettings.Mapping.Add(MyMapping)
                            Next i
                    End Select
                End If

            End If

            '############################################################################################
            '############################################################################################
            '      Prozessliste laden
            '############################################################################################
            '############################################################################################

            If Not System.IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "ProzessListe.set") Then

                FileOpen(fnr, APPSettings.FolderAlleUserEinstellungen & "ProzessListe.set", OpenMode.Output)
                PrintLine(fnr, "PCDMIS_Ergebnis_Konverter")
                PrintLine(fnr, "PCDQDAS")
                FileClose(fnr)

            End If

            FileOpen(fnr, APPSettings.FolderAlleUserEinstellungen & "ProzessListe.set", OpenMode.Input)
            APPSettings.ProzessListe = New List(Of String)
            While EOF(fnr) = False
                APPSettings.ProzessListe.Add(LineInput(fnr))
            End While
            FileClose(fnr)

            Dim MyLicense As New License
            Dim LicenseInfosForMeassage As License.MSGBoxComments_ApplicationInformations = Nothing
            Dim LicenseInfosForMeassage2 As License.MSGBoxComments_ApplicationInformations = Nothing
            LicenseInfosForMeassage = AllLicenseInformations(LicenseInfosForMeassage2)
            LicenseValid = Nothing
            ' The measuring-software application object comes from the licence result. The
            ' remaining startup is run from a timer, so it happens only after Load has returned
            ' and the form is up.
            LicenseValid = MyLicense.ReadLicenseOrLicenseRequestFile(LicenseInfosForMeassage)
            If Not CBool(LicenseValid.Valid) Then
                End
            Else
                PCD.App = LicenseValid.PCDLRNObject
                TimerAPPsStartEinstellungen.Start()
            End If

        Catch ex As Exception

            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' The settings folder is moved from CommonApplicationData\&lt;assembly&gt;\ to a folder under
    ''' CommonDocuments, but only when the old folder holds the ini and the new one does not yet.
    ''' The result carries the new folder, the parent folder and the old folder. If anything throws,
    ''' the old location is returned as the settings folder. The function has no As clause, so it
    ''' returns Object.
    ''' </summary>
    Public Function MoveAllUserSettingsFolder()

        Dim AllUserSettingsFolder As New MySettingsSettings

        Dim MyFolder As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.AssemblyName & "\"
        Dim ProgramDataFolder As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonDocuments) & "\Hexagon\"
        Dim FolderAlleUserEinstellungen As String = ProgramDataFolder & My.Application.Info.AssemblyName & "\"

        Try

            ' Alter Ordner mit Inidatei vorhanden und im neuen Ordner noch keine Inidatei
            Select Case Directory.Exists(MyFolder) And File.Exists(MyFolder & My.Application.Info.AssemblyName & ".ini") And Not File.Exists(FolderAlleUserEinstellungen + My.Application.Info.AssemblyName & ".ini")

                Case True

                    If Not Directory.Exists(FolderAlleUserEinstellungen) Then

                        If Not System.IO.Directory.Exists(ProgramDataFolder) Then
                            MkDir(ProgramDataFolder)
                        End If


                        ' MyFolder ends with "\", so splitting it leaves an empty last element and
                        ' the second-to-last element is the folder name. For example,
                        ' "C:\Data\App\" gives ["C:","Data","App",""] and "App". A window with
                        ' exactly that title is then asked to close.
                        Dim OrdnerName = Split(MyFolder, "\")(Split(MyFolder, "\").Length - 2)

                        NachFensterSuchenUndSchliessen(OrdnerName)

                        ' The measuring-software process must already be running for this step;
                        ' otherwise the user is told to start it and the application ends.
                        If ProzesGestartet("PCDLRN") Then
                            Dim MyPCDMIS As New PCDMIS
                            MyPCDMIS.OpenCloseTemporaryPartProgramForSetFolderFree(MyFolder, ProgramDataFolder & "PC-DMIS\")
                        Else
                            InfoPCDMISMussGestartetWerden()
                            End
                        End If


                        ' The whole folder is moved only when delete permission on the old folder
                        ' exists; otherwise the application ends rather than keep two settings
                        ' locations.
                        Dim DirAcessRights As New UserAccessRights(MyFolder)

                        Dim Success = DirAcessRights.DirectoryPermissionsExist(FolderAlleUserEinstellungen, MyFolder, "FolderDelete")

                        If Success Then
                            IO.Directory.Move(MyFolder, FolderAlleUserEinstellungen)
                        Else
                            End
                        End If

                        ' The three path settings stored in the moved ini may still point into the
                        ' old folder, so the old prefix is replaced with the new folder and
                        ' written back.
                        With APPSettings
                            .XMLStartFilePath = IniRead("Settings", "XMLStartFilePath", String.Empty, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini").Replace(MyFolder, FolderAlleUserEinstellungen)
                            .StartPartProgramFromPath = IniRead("Settings", "StartPartProgramFromPath", String.Empty, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini").Replace(MyFolder, FolderAlleUserEinstellungen)
                            .ProgrammkopiePfad = IniRead("Settings", "ProgrammkopiePfad", String.Empty, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini").Replace(MyFolder, FolderAlleUserEinstellungen)
                            IniWrite("Settings", "XMLStartFilePath", .XMLStartFilePath, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini")
                            IniWrite("Settings", "StartPartProgramFromPath", .StartPartProgramFromPath, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini")
                            IniWrite("Settings", "ProgrammkopiePfad", .ProgrammkopiePfad, FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini")
                        End With

                    End If

                ' Without migration only the parent folder is ensured here; Load creates the
                ' settings folder itself when it is missing.
                Case False

                    If Not System.IO.Directory.Exists(FolderAlleUserEinstellungen) Then
                        If Not System.IO.Directory.Exists(ProgramDataFolder) Then
                            MkDir(ProgramDataFolder)
                        End If
                    End If

            End Select


            AllUserSettingsFolder.ProgramDataFolder = ProgramDataFolder
            AllUserSettingsFolder.FolderAlleUserEinstellungen = FolderAlleUserEinstellungen
            AllUserSettingsFolder.OldFolderAlleUserEinstellungen = MyFolder
            Return AllUserSettingsFolder

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        AllUserSettingsFolder.ProgramDataFolder = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\"
        AllUserSettingsFolder.FolderAlleUserEinstellungen = MyFolder
        AllUserSettingsFolder.OldFolderAlleUserEinstellungen = MyFolder
        Return AllUserSettingsFolder

    End Function

    ''' <summary>
    ''' Only the first process whose main window title equals FensterID exactly is asked to close
    ''' its main window; the process is neither waited for nor killed.
    ''' </summary>
    Sub NachFensterSuchenUndSchliessen(FensterID As String)

        Try
            Dim Prozesse As Process() = Process.GetProcesses()
            Dim MeinProzess As Process
            For Each MeinProzess In Prozesse
                With MeinProzess
                    If .MainWindowTitle = FensterID Then
                        MeinProzess.CloseMainWindow()
                        Exit For
                    End If
                End With
            Next
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Sub InfoPCDMISMussGestartetWerden()

        Try

            MsgBox("PC-DMIS has to be started!!!", MsgBoxStyle.SystemModal Or MsgBoxStyle.Information, "Start PC-DMIS")

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares SafetyPosition.prg in the settings folder, which later park, unpark and
    ''' safety-point moves all open. A template shipped next to the executable is copied over any
    ''' old copy, its mode command is set, and its tip and probe-data commands are removed. Without
    ''' a template a new inch program is built from a mode command and a clearpoint move. It returns
    ''' True once the file is configured and closed.
    ''' </summary>
    Private Function CreateClearPointPartProgram() As Boolean
        Try

            PCD.Parts = PCD.App.PartPrograms

            If PCD.Parts.Count > 0 Then
                PCD.Parts.CloseAll()
                Threading.Thread.Sleep(500)
            End If


            Dim DefaultValue = "PRESET"
            Dim DefaultProbeFile As String = ""
            DefaultProbeFile = MyPCDSettings.GetPcdmisSetting(APPSettings.FolderAlleUserEinstellungen, "LOCAL_MACHINE", "USER_Option", "LastProbeFile", DefaultValue)

            If System.IO.File.Exists(APPSettings.APPPath + "SafetyPosition.prg") Then

                If System.IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg") Then

                    Try
                        System.IO.File.Delete(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg")
                    Catch ex As Exception
                    End Try
                End If

                Try
                    System.IO.File.Copy(APPSettings.APPPath + "SafetyPosition.prg", APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg")
                Catch ex As Exception
                End Try

                Threading.Thread.Sleep(200)
                PCD.Part = PCD.Parts.Open(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg", "CMM1")

                PCD.Cmds = PCD.Part.Commands
                Dim AnzahlCMDS = PCD.Cmds.Count

                ' The command list is walked from the last index down, so Remove only shifts items
                ' that have already been visited.
                For IndexCMDS = AnzahlCMDS To 1 Step -1

                    PCD.Cmd = PCD.Cmds.Item(IndexCMDS)

                    Select Case PCD.Cmd.Type

                        Case OBTYPE.MAN_DCC_MODE

                            PCD.Cmd.SetToggleString(1, ENUM_FIELD_TYPES.MODE_TYPE, 0)

                        Case OBTYPE.SET_ACTIVE_TIP

                            PCD.Cmd.Remove()

                        Case OBTYPE.GET_PROBE_DATA

                            PCD.Cmd.Remove()

                    End Select

                Next

            Else

                PCD.Part = PCD.Parts.Add(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg", UNITTYPE.INCH, "CMM1", DefaultValue)
                PCD.Cmds = PCD.Part.Commands

                PCD.Cmd = PCD.Cmds.Add(OBTYPE.MAN_DCC_MODE, True)
                PCD.Cmd.SetToggleString(1, ENUM_FIELD_TYPES.MODE_TYPE, 0)

                PCD.Cmd = PCD.Cmds.Add(OBTYPE.MOVE_CLEARPOINT, True)

                Dim AnzahlCMDS = PCD.Cmds.Count

                For IndexCMDS = AnzahlCMDS To 1 Step -1
                    PCD.Cmd = PCD.Cmds.Item(IndexCMDS)

                    If PCD.Cmd.Type = OBTYPE.SET_ACTIVE_TIP Then
                        PCD.Cmd.Remove()
                        Exit For
                    End If

                Next

            End If

            ' DMIS output and printing are switched off in the edit window, and the settings are
            ' stored by the Close call further down.
            With PCD.Part.EditWindow

                .SetDMISOutputOptions(False, "", ENUM_DMIS_OVERWRITE.PCD_DMIS_FILE_ADD_INDEX, ENUM_DMIS_OUTPUT_THEOS.PCD_DMIS_OUTPUT_THEOS_NONE, False)

                .SetPrintOptionsEx(PCDPRINTLOC.PCD___OFF, ENUM_PCD_ON_OFF.DMIS_OFF, PCDPRINTFILEMODE.PCD_OVERWRITE, 1, vbNullString, PCDFILEPRINTFORMAT.PCD_TXT, False)

            End With

            PCD.Part.RefreshPart()

            ' The interface is read while this program is open, because GetMachineInterface asks
            ' the active part program for its machine.
            APPSettings.MaschinenInterface = GetMachineInterface()

            PrintCommDebugFile("Used interface =" & APPSettings.MaschinenInterface)


            PCD.Part.Close()
            Threading.Thread.Sleep(500)

            PCD.Cmd = Nothing
            PCD.Cmds = Nothing
            PCD.Part = Nothing
            PCD.Parts = Nothing


            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' The result starts as the driver version of the active machine. If InterfaceInfo.txt exists
    ''' in the settings folder, its first line replaces it, and an unreadable line yields "OFFLINE".
    ''' A shipped InterfaceInfo.txt is only copied as _InterfaceInfo.txt, a name this check does not
    ''' read. The first space-separated word is returned, for example "ABC" from "ABC 4.1". An empty
    ''' value, "RDS" (any case) and any error all give "OFFLINE".
    ''' </summary>
    Private Function GetMachineInterface() As String

        Try

            Dim MaschinenInterface As String = "OFFLINE"
            Dim runtimeDriverVersion As String = String.Empty

            Try

                runtimeDriverVersion = PCD.App.ActivePartProgram.ActiveMachine.DriverVersion

            Catch ex As Exception
                runtimeDriverVersion = String.Empty
            End Try

            ' Wenn es die Datei gibt, dann auslesen
            If File.Exists(AllUserSettingsFolder.FolderAlleUserEinstellungen & "InterfaceInfo.txt") Then

                Dim InterfaceZeile As String = String.Empty
                Dim fschnr As Integer = FreeFile()

                FileOpen(fschnr, AllUserSettingsFolder.FolderAlleUserEinstellungen & "InterfaceInfo.txt", OpenMode.Input)

                Try

                    InterfaceZeile = LineInput(fschnr)

                Catch ex As Exception
                    InterfaceZeile = String.Empty
                End Try

                FileClose(fschnr)

                runtimeDriverVersion = InterfaceZeile

            Else

                If File.Exists(APPSettings.APPPath & "InterfaceInfo.txt") Then

                    If Not File.Exists(AllUserSettingsFolder.FolderAlleUserEinstellungen & "_InterfaceInfo.txt") Then
                        File.Copy(APPSettings.APPPath & "InterfaceInfo.txt", AllUserSettingsFolder.FolderAlleUserEinstellungen & "_InterfaceInfo.txt")

                    End If

                End If

            End If


            Select Case runtimeDriverVersion

                Case String.Empty
                    Return "OFFLINE"

                Case Else

                    Select Case Split(runtimeDriverVersion, " ").Length

                        Case 1
                            MaschinenInterface = runtimeDriverVersion

                        Case Else

                            Try
                                MaschinenInterface = Split(runtimeDriverVersion, " ")(0)
                            Catch ex As Exception
                                MaschinenInterface = runtimeDriverVersion
                            End Try

                    End Select

            End Select

            If MaschinenInterface.ToUpper = "RDS" Then

                Return "OFFLINE"

            Else

                Return MaschinenInterface

            End If


        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return "OFFLINE"

    End Function

    ''' <summary>
    ''' One-shot timer: it stops itself first so it cannot fire again. It then attaches to the
    ''' running measuring software, prepares the safety program and sets the machine interface. Only
    ''' after that does it start the timer that connects to the server, so no pallet can arrive
    ''' before SafetyPosition.prg exists.
    ''' </summary>
    Private Sub TimerAPPsStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAPPsStartEinstellungen.Tick

        Try

            TimerAPPsStartEinstellungen.Stop()


            grpCommunication.Visible = True

            TCPIPStatusObject.Text = Language_Strings_For_Menu.Item(12)
            Dim Result As Boolean = RunningPCDMIS()

            If Result Then
                If Not PCD.App.Visible Then
                    PCD.App.Visible = True
                End If
                PrintCommDebugFile("To PC-DMIS=CONNECTED")
            Else
                PrintCommDebugFile("To PC-DMIS=NOT CONNECTED")

            End If

            PrintCommDebugFile("SafetyPosition.prg will be prepared")
            CreateClearPointPartProgram()
            PrintCommDebugFile("SafetyPosition.prg is ready")
            VerbindungZuPTSPMStart = TimerVerbindungZuPTSPMStart
            VerbindungZuPTSPMStart.Start()

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try

    End Sub

    Private Sub MenueBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenueBeenden.Click
        Try
            Close()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub MenueEinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenueEinstellungen.Click
        Try
            frmSettings.ShowDialog()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' A language switch reloads the texts and repeats the program-path step from Load, because
    ''' that step depends on the loaded language.
    ''' </summary>
    Private Sub MenueDeutsch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenueDeutsch.Click
        Try
            APPSettings.LanguageName = "German"
            CheckedLanguageMenuItem()
            SpracheLaden()

            '############################################################################################
            '############################################################################################
            '      Programm Pfad Bestandsteile ermitteln
            '############################################################################################
            '############################################################################################
            ProgrammPfadBestandsteileErmitteln()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub MenueEnglisch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenueEnglisch.Click
        Try
            APPSettings.LanguageName = "English"
            CheckedLanguageMenuItem()
            SpracheLaden()


            '############################################################################################
            '############################################################################################
            '      Programm Pfad Bestandsteile ermitteln
            '############################################################################################
            '############################################################################################
            ProgrammPfadBestandsteileErmitteln()

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' One-shot timer that performs the actual connect; it is also the restart path used by
    ''' MenuAmpel_DoubleClick.
    ''' </summary>
    Private Sub TimerVerbindungZuPTSPMStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerVerbindungZuPTSPMStart.Tick
        Try
            VerbindungZuPTSPMStart.Stop()
            StartConnectingAsClient(APPSettings.Connecting.TCPIP, APPSettings.Connecting.Port)
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub MenuAmpel_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAmpel.DoubleClick

        Try

            ' Split returning more than one piece means the Recived text occurs in the label, as
            ' in "Received <X>".
            Select Case TCPIPStatusObject.Text = StatusInformations.Conected Or Split(TCPIPStatusObject.Text, StatusInformations.Recived).Length > 1
                Case True
                    StopConnectingAsClient()

                Case False
                    VerbindungZuPTSPMStart.Start()

            End Select

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Connect blocks the calling (UI) thread until it succeeds or fails. On success the streams
    ''' are opened, the listener thread is started, the manual command box is enabled and "ONLINE"
    ''' is sent. Any exception, including a non-numeric Port in CInt, closes the client and shows
    ''' the offline state. Success is visible only in the label and indicator image, because the
    ''' function returns False on every path.
    ''' </summary>
    Public Function StartConnectingAsClient(TCPIP As String, Port As String) As Boolean

        Try
            Try
                client = New TcpClient
                ListenThread = New System.Threading.Thread(AddressOf Listen)

                client.Connect(TCPIP, CInt(Port))

                If client.Connected Then
                    TCPIPStatusObject.Text = StatusInformations.Conected
                    stream = client.GetStream()
                    streamw = New StreamWriter(stream)
                    streamr = New StreamReader(stream)
                    ListenThread.Start()
                    MenuAmpel.BackgroundImage = My.Resources.Resources.YES_SET
                    tbxManCommand.Enabled = True
                    Send("ONLINE")
                    PrintCommDebugFile("To pallet Manager=ONLINE")
                Else
                    InfoConnectityWithPortIsImpossible(Port)
                    TCPIPStatusObject.Text = StatusInformations.NotConected
                    MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                    PrintCommDebugFile("To pallet Manager=OFFLINE")
                End If

            Catch
                client.Close()
                InfoConnectityWithPortIsImpossible(Port)
                TCPIPStatusObject.Text = StatusInformations.NotConected
                MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                PrintCommDebugFile("To pallet Manager=OFFLINE")
            End Try
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function
    Private Sub InfoConnectityWithPortIsImpossible(Port As String)
        Try
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX.Item(0) & vbLf & "<" & Port & ">", MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical, Language_Strings_For_KommentareFuerMSGBOX.Item(0))

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Closing the client first makes a blocked ReadLine in Listen fail, so that loop ends. All
    ''' four Close calls share one Try, so a failure skips the rest silently. The Finally block
    ''' marshals the offline UI state through Invoke, because this method is also called from the
    ''' listener thread when "ABORT" arrives.
    ''' </summary>
    Public Function StopConnectingAsClient() As Boolean
        Try
            Try
                Try
                    client.Close()
                    stream.Close()
                    streamw.Close()
                    streamr.Close()
                Catch
                End Try
            Finally
                If Me.InvokeRequired Then
                    Me.Invoke(Sub()
                                  TCPIPStatusObject.Text = StatusInformations.NotConected
                                  MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                                  tbxManCommand.Enabled = False
                                  PrintCommDebugFile("To pallet Manager=OFFLINE")
                              End Sub)
                Else
                    TCPIPStatusObject.Text = StatusInformations.NotConected
                    MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                    tbxManCommand.Enabled = False
                    PrintCommDebugFile("To pallet Manager=OFFLINE")

                End If
            End Try
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' WriteLine appends the line terminator the server reads by, and Flush sends it at once
    ''' instead of leaving it in the writer buffer.
    ''' </summary>
    Public Sub Send(stext As String)

        Try
            streamw.WriteLine(stext)
            streamw.Flush()

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' ReadLine yields Nothing at end of stream, which Listen uses to detect a closed server. Read
    ''' errors, such as the stream being closed locally, become "".
    ''' </summary>
    Private Function Receive() As String

        Try
            Try
                Return streamr.ReadLine()
            Catch
                Return ""
            End Try
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' WinForms timer ticks run on the UI thread, so StartPartProgram, and the synchronous
    ''' safety-program execution inside it, run there too. The timer is stopped first so each start
    ''' request runs once.
    ''' </summary>
    Private Sub TimerProgramStart_Tick(sender As Object, e As EventArgs) Handles TimerProgramStart.Tick

        Try
            If Me.InvokeRequired Then
                Me.Invoke(Sub()
                              TimerProgramStart.Stop()
                          End Sub)
            Else
                TimerProgramStart.Stop()

            End If

            StartPartProgram()
        Catch ex As Exception
            TimerProgramStart.Stop()
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' NestNummer is incremented first. Listen resets it to 0, so the first run uses nest 1, which
    ''' is index 0 in ProgramData. Open programs are closed with the application made visible for
    ''' the moment, and the machine is moved off its park or safety position. With ShutDownCounter
    ''' 5, counters 0 to 4 just run. At 5 the process is restarted and the counter reset to 0 before
    ''' the run, which sets it to 1.
    ''' </summary>
    Private Sub StartPartProgram()
        Try

            APPSettings.NestNummer += 1

            MyThreadStartPartProgram = Nothing

            PCD.Parts = PCD.App.PartPrograms

            If PCD.Parts.Count > 0 Then
                Dim Visible As Boolean = PCD.App.Visible
                PCD.App.Visible = True
                PCD.Parts.CloseAll()
                Threading.Thread.Sleep(500)
                PCD.App.Visible = Visible
            End If

            CMMGoToParkPosition(False)

            Select Case APPSettings.PartProgramStartCounter < APPSettings.ShutDownCounter
                Case True

                    ' PartProgram here is the function call that builds the program path for the
                    ' current nest.
                    RunPartProgramm(PartProgram)

                Case False

                    ShutDownPCDMISProces()

                    StartPCDMISProces()

                    APPSettings.PartProgramStartCounter = 0

                    RunPartProgramm(PartProgram)


            End Select


        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Matches ProgramID case-insensitively, and the first match wins. When nothing matches, the
    ''' user is told and Nothing is returned.
    ''' </summary>
    Private Function PartProgramForUseProgrammMappingFunction(ProgramArgument As String) As String

        Try

            For i As Integer = 0 To APPSettings.Mapping.Count - 1

                If APPSettings.Mapping.Item(i).ProgramID.ToUpper = ProgramArgument.ToUpper Then
                    Return APPSettings.Mapping.Item(i).Resource
                End If

            Next i

            InfoProgramWurdeNichtGefunden(ProgramArgument)

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Numeric fields of ArgumentStringForPartprogramString are 1-based positions into the current
    ''' nest's Areas. Their values are concatenated in the given order. For example, "2|x|4" joins
    ''' Areas(1).Value and Areas(3).Value, and "x" is ignored. An out-of-range position returns
    ''' Nothing.
    ''' </summary>
    Private Function PartProgram() As String

        Try

            Dim Position As New List(Of Integer)
            Dim PrgNameInterim As String = Nothing

            PartProgramName = Nothing

            With APPSettings

                For i As Integer = 0 To Split(.ArgumentStringForPartprogramString, "|").Count - 1

                    If IsNumeric(Split(.ArgumentStringForPartprogramString, "|")(i)) Then
                        Position.Add(CInt(Split(.ArgumentStringForPartprogramString, "|")(i)))
                    End If

                Next i


                For i As Integer = 0 To Position.Count - 1
                    Try
                        PrgNameInterim += APPSettings.ProgramData.Item(APPSettings.NestNummer - 1).Areas.Item(Position.Item(i) - 1).Value
                    Catch
                        Return Nothing
                    End Try

                Next

                ' Without mapping, ".PRG" is appended unless the name already ends with it in any
                ' case, and StartPartProgramFromPath is prefixed unless VollPartProgramWithPath
                ' says the name is already a full path.
                If Not .UseProgrammMapping Then
                    If Not Microsoft.VisualBasic.Right(PrgNameInterim, 4).ToUpper = ".PRG" Then PrgNameInterim = PrgNameInterim + ".PRG"
                    If Not .VollPartProgramWithPath Then PrgNameInterim = .StartPartProgramFromPath + PrgNameInterim
                Else
                    Select Case True
                        Case True

                            PrgNameInterim = PartProgramForUseProgrammMappingFunction(PrgNameInterim)

                            ' An unmapped ID leaves the run unstarted, so the menu and the command
                            ' box are re-enabled and the status returns to Conected for the next
                            ' request.
                            If IsNothing(PrgNameInterim) Then

                                Threading.Thread.Sleep(500)
                                If Me.InvokeRequired Then
                                    Me.Invoke(Sub()
                                                  Menue.Enabled = True
                                                  tbxManCommand.Enabled = True
                                              End Sub)
                                Else
                                    Menue.Enabled = True
                                    tbxManCommand.Enabled = True

                                End If

                                TCPIPStatusObject.Text = StatusInformations.Conected

                            End If

                    End Select

                End If

                PrintCommDebugFile("Part program Name=" + PrgNameInterim)
                PartProgramName = PrgNameInterim
                Return PrgNameInterim

            End With

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return Nothing

    End Function

    Public Sub InfoProgramWurdeNichtGefunden(MyVarInfo As String)
        Try
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX.Item(12) & " <" & MyVarInfo & ">, " & Language_Strings_For_KommentareFuerMSGBOX.Item(13), MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical, Language_Strings_For_KommentareFuerMSGBOX.Item(14))
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as the program has been started asynchronously, not when it finishes.
    ''' The menu and command box stay disabled until the end or abort timer re-enables them. Event
    ''' sources are attached before AsyncExecute, so the end notification for this run is not
    ''' missed.
    ''' </summary>
    Private Function RunPartProgramm(PartProgram As String) As Boolean

        Try

            If System.IO.File.Exists(PartProgram) Then

                PrintCommDebugFile("Start part program")

                PCD.Part = PCD.App.PartPrograms.Open(PartProgram, "CMM1")

                Threading.Thread.Sleep(500)

                If Me.InvokeRequired Then
                    Me.Invoke(Sub()
                                  Menue.Enabled = False
                                  tbxManCommand.Enabled = False
                              End Sub)
                Else
                    Menue.Enabled = False
                    tbxManCommand.Enabled = False

                End If

                VariablenMitGesetztenEinstellungenInsProgrammSenden()
                ' This counter drives the restart decision in StartPartProgram.
                APPSettings.PartProgramStartCounter += 1

                PCD_Events = PCD.App.ApplicationEvents
                Pcd_EventsMaschine = PCD.App.ActivePartProgram.ActiveMachine

                PCD.Part.AsyncExecute()

                Return True
            Else
                InfoProgramWurdeNichtGefunden(PartProgram)

            End If


        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' An empty array gives True, so with no variables configured the command scan in
    ''' VariablenMitGesetztenEinstellungenInsProgrammSenden stops at the first command.
    ''' </summary>
    Private Function AlleVariablenImProgrammGefunden(VariableGefunden As Boolean()) As Boolean
        Try
            For i As Integer = 0 To VariableGefunden.Length - 1

                If VariableGefunden(i) = False Then
                    Return False
                End If

            Next

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Pairs a variable name in the measuring program with the index of the argument it is fed
    ''' from; found state is tracked in a separate array.
    ''' </summary>
    Public Structure Variable_
        Dim VariableNameInPCDMIS As String
        Dim INDEX As Integer
        Dim VariableImProgrammGefunden As Boolean
    End Structure


    ''' <summary>
    ''' Every argument with a non-empty VariablePCDMIS is collected with its argument index. That
    ''' same index is used in the current nest's Areas, so arguments and areas must share their
    ''' order. Flow-control commands whose left-hand side equals a collected name get the area value
    ''' through VariableErsetzen, or Nothing when the area is missing. Names never found are joined,
    ''' for example "A, C" when only B of A, B and C is found, then shown to the user and logged.
    ''' </summary>
    Public Sub VariablenMitGesetztenEinstellungenInsProgrammSenden()

        Try

            Dim lstVariable_ As New List(Of Variable_)

            Dim MyVariable As Variable_ = Nothing

            For i As Integer = 0 To APPSettings.Arguments.Count - 1

                With APPSettings

                    If Not .Arguments.Item(i).VariablePCDMIS = "" Then

                        MyVariable.INDEX = i
                        MyVariable.VariableNameInPCDMIS = .Arguments.Item(i).VariablePCDMIS
                        lstVariable_.Add(MyVariable)
                    End If

                End With

            Next

            ' With no collected variables, the upper bound is -1 and the array is empty.
            Dim VariableGefunden(lstVariable_.Count - 1) As Boolean

            If IsNothing(PCD.Part) Then PCD.Part = PCD.App.ActivePartProgram
            PCD.Cmds = PCD.Part.Commands

            For i As Integer = 1 To PCD.Cmds.Count

                PCD.Cmd = PCD.Cmds.Item(i)

                ' The check runs before each command, so the scan stops once every name has been
                ' assigned, even if later commands would match again.
                If AlleVariablenImProgrammGefunden(VariableGefunden) = True Then Exit For

                If PCD.Cmd.IsFlowControl Then

                    Dim WertLinkeSeite As String = PCD.Cmd.FlowControlCommand.GetLeftSideOfExpression

                    For i1 As Integer = 0 To lstVariable_.Count - 1

                        If WertLinkeSeite = lstVariable_.Item(i1).VariableNameInPCDMIS Then

                            Try
                                PrintCommDebugFile("Was sent to PC-DMIS part program   " & WertLinkeSeite & "=" & APPSettings.ProgramData(APPSettings.NestNummer - 1).Areas.Item(lstVariable_.Item(i1).INDEX).Value)
                                VariableErsetzen(WertLinkeSeite, APPSettings.ProgramData(APPSettings.NestNummer - 1).Areas.Item(lstVariable_.Item(i1).INDEX).Value)
                            Catch ex As Exception
                                PrintCommDebugFile("Was sent to PC-DMIS part program   " & WertLinkeSeite & "=value doesn't exist")
                                VariableErsetzen(WertLinkeSeite, Nothing)
                            End Try

                            VariableGefunden(i1) = True

                        End If

                    Next

                End If

            Next

            Dim StrVariableNameInPcdmisNichtGefunden As String = Nothing

            For i As Integer = 0 To VariableGefunden.Length - 1

                If VariableGefunden(i) Then Continue For

                Select Case StrVariableNameInPcdmisNichtGefunden

                    Case String.Empty, Nothing
                        StrVariableNameInPcdmisNichtGefunden = lstVariable_.Item(i).VariableNameInPCDMIS
                    Case Else
                        StrVariableNameInPcdmisNichtGefunden = StrVariableNameInPcdmisNichtGefunden + ", " + lstVariable_.Item(i).VariableNameInPCDMIS

                End Select

            Next

            If Not IsNothing(StrVariableNameInPcdmisNichtGefunden) Then
                InfoVariablenExistierenNicht(StrVariableNameInPcdmisNichtGefunden)
                PrintCommDebugFile("Variabel's not exist in PC-DMIS part program   " & StrVariableNameInPcdmisNichtGefunden)
            End If

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    Public Sub InfoVariablenExistierenNicht(MyVarInfo As String)
        Try
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX.Item(5) & vbLf & " <" & MyVarInfo & ">, " & vbLf & Language_Strings_For_KommentareFuerMSGBOX.Item(6), MsgBoxStyle.SystemModal Or MsgBoxStyle.Information, Language_Strings_For_KommentareFuerMSGBOX.Item(7))
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' This event can arrive off the UI thread, so the timers are started through Invoke.
    ''' TerminationType 1 starts the end timer and 2 the abort timer. Any other value starts
    ''' neither, and the menu and command box stay disabled.
    ''' </summary>
    Private Sub PCD_Events_OnEndExecution(ByVal PartProg As PCDLRN.PartProgram, ByVal TerminationType As Integer) Handles PCD_Events.OnEndExecution
        Try

            Select Case TerminationType

                Case 1
                    If Me.InvokeRequired Then
                        Me.Invoke(Sub()
                                      TimerProgrammEnde.Start()
                                  End Sub)
                    Else
                        TimerProgrammEnde.Start()

                    End If

                Case 2
                    If Me.InvokeRequired Then
                        Me.Invoke(Sub()
                                      TimerMessAblaufAbbruch.Start()
                                  End Sub)
                    Else
                        TimerMessAblaufAbbruch.Start()

                    End If


            End Select

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' The timer polls: while any process from the process list still runs, it restarts itself and
    ''' retries on the next tick. Once all are gone, an optional copy is saved and the program is
    ''' closed. With 3 nests, after the third NestNummer is 3 and 3 &gt; 3 fails, so the pallet is
    ''' finished. The machine parks, waits KeepCMMFreeAfterRunAfter seconds and sends
    ''' SendStringOnEndOfPartProgram to the server.
    ''' </summary>
    Private Sub TimerProgrammEnde_Tick(sender As Object, e As EventArgs) Handles TimerProgrammEnde.Tick
        Try
            If Me.InvokeRequired Then
                Me.Invoke(Sub()
                              TimerProgrammEnde.Stop()
                          End Sub)
            Else
                TimerProgrammEnde.Stop()

            End If

            ' Detaching the event sources here keeps a later notification from the closed program
            ' from starting the end handling twice.
            Pcd_EventsMaschine = Nothing
            PCD_Events = Nothing


            If AlleUeberwachtenProzesseGeschlossen() Then

                Dim ParentVisible As Boolean = PCD.App.Visible
                PCD.App.Visible = True
                If APPSettings.CreatePartProgramCopyAfterMeasurment Then ProgrammkopieSpeichern()
                PCD.Part.Close()
                PrintCommDebugFile("End part program")
                Threading.Thread.Sleep(1000)
                PCD.App.Visible = ParentVisible
                PCD.Part = Nothing

                If APPSettings.ProgramData.Count > APPSettings.NestNummer Then
                    If Me.InvokeRequired Then
                        Me.Invoke(Sub()
                                      TimerProgramStart.Start()
                                  End Sub)
                    Else
                        TimerProgramStart.Start()
                    End If

                Else

                    Threading.Thread.Sleep(500)

                    If Me.InvokeRequired Then
                        Me.Invoke(Sub()
                                      Menue.Enabled = True
                                      tbxManCommand.Enabled = True
                                  End Sub)
                    Else
                        Menue.Enabled = True
                        tbxManCommand.Enabled = True
                    End If

                    tbxManCommand.Enabled = False

                    CMMGoToParkPosition(True)
                    Threading.Thread.Sleep(APPSettings.KeepCMMFreeAfterRunAfter * 1000)
                    Send(APPSettings.SendStringOnEndOfPartProgram)
                    PrintCommDebugFile("Pallet ready <" & APPSettings.SendStringOnEndOfPartProgram & "> to server")
                    TCPIPStatusObject.Text = StatusInformations.Conected
                    tbxManCommand.Enabled = True
                    PrintCommDebugFile("Pallet end")

                End If
            Else
                If Me.InvokeRequired Then
                    Me.Invoke(Sub()
                                  TimerProgrammEnde.Start()
                              End Sub)
                Else
                    TimerProgrammEnde.Start()

                End If
            End If

        Catch ex As Exception
            TimerProgrammEnde.Stop()
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' When APPSettings.PARK is off, Parken is ignored and the safety program is executed
    ''' synchronously with only its clearpoint and probe commands marked. This happens both before a
    ''' run and after the last nest. When it is on, Parken True parks only if not already at home,
    ''' and False unparks only if at home. It returns True unless something throws, and the return
    ''' type is Object.
    ''' </summary>
    Private Function CMMGoToParkPosition(Parken As Boolean)

        Try

            Select Case APPSettings.PARK
                Case False

                    PCD.Parts = PCD.App.PartPrograms

                    If PCD.Parts.Count > 0 Then
                        PCD.Parts.CloseAll()
                        Threading.Thread.Sleep(200)
                    End If

                    PCD.Parts = PCD.App.PartPrograms
                    PCD.Part = PCD.Parts.Open(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg", "CMM1")
                    Threading.Thread.Sleep(500)

                    Dim Ok As Boolean = MarkCommands("SAFETYPOINT")

                    ' MarkCommands returns False only after an exception. The fallback then only
                    ' sets the probe file on the first probe-data command and executes the program
                    ' as it is.
                    If Not Ok Then
                        Dim DefaultValue = "PRESET"
                        Dim DefaultProbeFile As String = ""
                        DefaultProbeFile = MyPCDSettings.GetPcdmisSetting(APPSettings.FolderAlleUserEinstellungen, "LOCAL_MACHINE", "USER_Option", "LastProbeFile", DefaultValue)

                        PCD.Cmds = PCD.Part.Commands

                        For i As Integer = 1 To PCD.Cmds.Count

                            PCD.Cmd = PCD.Cmds.Item(i)

                            Select Case PCD.Cmd.Type
                                Case OBTYPE.GET_PROBE_DATA
                                    PCD.Cmd.PutText(DefaultValue, ENUM_FIELD_TYPES.FILE_NAME, 0)
                                    Exit For
                            End Select

                        Next

                        PCD.Part.EXECUTE()

                    Else

                        Select Case Ok
                            Case True
                                PCD.Part.EXECUTE()
                        End Select

                    End If

                    PCD.Part.Close()
                    PCD.Part = Nothing
                    PrintCommDebugFile("Safety position status=" & True)

                Case True

                    Select Case Parken
                        Case False

                            If APPSettings.IsonHomePosition Then ENDPARK()

                        Case True

                            If Not APPSettings.IsonHomePosition Then PARK()

                    End Select

                    PrintCommDebugFile("Park Status=" & APPSettings.IsonHomePosition)

            End Select

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' The safety program is reopened from scratch, and the home-position flag is set only when a
    ''' program became active. If marking failed, custom command 50 is sent to the active machine
    ''' instead of executing the program.
    ''' </summary>
    Private Function PARK() As Boolean

        Try

            PCD.Parts = PCD.App.PartPrograms

            If PCD.Parts.Count > 0 Then
                PCD.Parts.CloseAll()
                Threading.Thread.Sleep(200)
            End If


            PCD.Parts = PCD.App.PartPrograms
            PCD.Part = PCD.Parts.Open(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg", "CMM1")
            Threading.Thread.Sleep(500)


            If Not IsNothing(PCD.App.ActivePartProgram) Then


                Dim Ok As Boolean = MarkCommands("PARK")

                If Not Ok Then
                    PCD.Part.ActiveMachine.ExecuteCustomCommand(50, CustomCommandArg1, CustomCommandArg2, CustomCommandArg3, CustomCommandArg4)
                Else

                    Select Case Ok
                        Case True
                            PCD.Part.EXECUTE()
                    End Select

                End If


                PCD.Part.Close()
                Threading.Thread.Sleep(500)
                APPSettings.IsonHomePosition = True

            End If

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Sets the Marked flag per command type, walking from the last command. Probe-data commands
    ''' are always marked and get "PRESET" as file name. A clearpoint move is marked only for
    ''' "SAFETYPOINT" on a non-OFFLINE interface. Type 32000 commands with ID PARK or ENDPARK are
    ''' marked only when the ID matches the run type and the interface is not OFFLINE. Other types
    ''' keep their flag. On OFFLINE, only probe-data commands end up marked.
    ''' </summary>
    Private Function MarkCommands(ParkEndparkRunType As String) As Boolean
        Try

            PCD.Cmds = PCD.Part.Commands

            Dim AnzahlCMDS = PCD.Cmds.Count

            For IndexCMDS = AnzahlCMDS To 1 Step -1

                PCD.Cmd = PCD.Cmds.Item(IndexCMDS)

                Select Case PCD.Cmd.Type

                    Case OBTYPE.GET_PROBE_DATA

                        Dim DefaultValue = "PRESET"
                        Dim DefaultProbeFile As String = ""
                        DefaultProbeFile = MyPCDSettings.GetPcdmisSetting(APPSettings.FolderAlleUserEinstellungen, "LOCAL_MACHINE", "USER_Option", "LastProbeFile", DefaultValue)
                        PCD.Cmd.PutText(DefaultValue, ENUM_FIELD_TYPES.FILE_NAME, 0)
                        PCD.Cmd.Marked = True

                    Case OBTYPE.MOVE_CLEARPOINT

                        Select Case ParkEndparkRunType

                            Case "SAFETYPOINT"

                                Select Case APPSettings.MaschinenInterface

                                    Case "OFFLINE"

                                        PCD.Cmd.Marked = False

                                    Case Else

                                        PCD.Cmd.Marked = True

                                End Select

                            Case Else
                                PCD.Cmd.Marked = False

                        End Select

                    Case 32000

                        Select Case ParkEndparkRunType

                            Case "PARK"

                                Select Case PCD.Cmd.ID
                                    Case "PARK"

                                        Select Case APPSettings.MaschinenInterface

                                            Case "OFFLINE"

                                                PCD.Cmd.Marked = False

                                            Case Else

                                                PCD.Cmd.Marked = True

                                        End Select

                                    Case "ENDPARK"

                                        PCD.Cmd.Marked = False
                                End Select


                            Case "ENDPARK"

                                Select Case PCD.Cmd.ID
                                    Case "PARK"

                                        PCD.Cmd.Marked = False

                                    Case "ENDPARK"

                                        Select Case APPSettings.MaschinenInterface

                                            Case "OFFLINE"

                                                PCD.Cmd.Marked = False

                                            Case Else

                                                PCD.Cmd.Marked = True

                                        End Select

                                End Select


                            Case "SAFETYPOINT"

                                PCD.Cmd.Marked = False

                        End Select
                End Select

            Next

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Mirror of PARK: it marks the ENDPARK command, falls back to custom command 51, and clears
    ''' the home-position flag only when a program became active.
    ''' </summary>
    Private Function ENDPARK() As Boolean

        Try

            PCD.Parts = PCD.App.PartPrograms

            If PCD.Parts.Count > 0 Then
                PCD.Parts.CloseAll()
                Threading.Thread.Sleep(200)
            End If


            PCD.Parts = PCD.App.PartPrograms
            PCD.Part = PCD.Parts.Open(APPSettings.FolderAlleUserEinstellungen & "SafetyPosition.prg", "CMM1")
            Threading.Thread.Sleep(500)


            If Not IsNothing(PCD.App.ActivePartProgram) Then

                Dim Ok As Boolean = MarkCommands("ENDPARK")

                If Not Ok Then
                    PCD.Part.ActiveMachine.ExecuteCustomCommand(51, CustomCommandArg1, CustomCommandArg2, CustomCommandArg3, CustomCommandArg4)
                Else

                    Select Case Ok
                        Case True
                            PCD.Part.EXECUTE()
                    End Select

                End If

                PCD.Part.Close()
                Threading.Thread.Sleep(500)

                APPSettings.IsonHomePosition = False
            End If

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Polls the process list like the end timer. Once it is clear, the program is quit and the
    ''' controls are re-enabled. No further nest is started and nothing is sent to the server, so
    ''' the pallet stays unfinished from the server's view.
    ''' </summary>
    Private Sub TimerMessAblaufAbbruch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMessAblaufAbbruch.Tick
        Try
            If Me.InvokeRequired Then
                Me.Invoke(Sub()
                              TimerMessAblaufAbbruch.Stop()
                          End Sub)
            Else
                TimerMessAblaufAbbruch.Stop()

            End If

            If AlleUeberwachtenProzesseGeschlossen() Then
                If Me.InvokeRequired Then
                    Me.Invoke(Sub()

                                  PCD_Events = Nothing
                                  PCD.Part.Quit()
                                  Threading.Thread.Sleep(1000)
                                  PCD.Part = Nothing
                                  Menue.Enabled = True
                                  tbxManCommand.Enabled = True

                              End Sub)
                Else
                    PCD_Events = Nothing
                    PCD.Part.Quit()
                    Threading.Thread.Sleep(1000)
                    PCD.Part = Nothing
                    Menue.Enabled = True
                    tbxManCommand.Enabled = True

                End If

                PrintCommDebugFile("Part program run abort")
            Else
                If Me.InvokeRequired Then
                    Me.Invoke(Sub()
                                  TimerMessAblaufAbbruch.Start()
                              End Sub)
                Else
                    TimerMessAblaufAbbruch.Start()

                End If

            End If


        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' True when no listed process is running. An empty list gives True, and so does an exception,
    ''' because the final Return follows the Catch. The return type is Object.
    ''' </summary>
    Private Function AlleUeberwachtenProzesseGeschlossen()
        Try
            For i As Integer = 0 To APPSettings.ProzessListe.Count - 1

                If ProzesGestartet(APPSettings.ProzessListe.Item(i)) Then
                    Return False
                End If

            Next

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return True

    End Function

    Private Sub MenueMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenueMapping.Click
        Try
            frmProgramMapping.ShowDialog()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub MenuLizenzInformationen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLizenzInformationen.Click

        Try
            Dim MyLicense As New License
            Dim LicenseInfosForMeassage As License.MSGBoxComments_ApplicationInformations = Nothing
            Dim NaechesteAufgabe As Boolean
            Dim LicenseInfosForMeassage2 As License.MSGBoxComments_ApplicationInformations = Nothing
            LicenseInfosForMeassage = AllLicenseInformations(LicenseInfosForMeassage2)
            NaechesteAufgabe = MyLicense.ShowLicenseInformations(LicenseInfosForMeassage)
            MyBase.Show()

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    Private Sub MenuInfoUeber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuInfoUeber.Click

        Try
            frmInfo.ShowDialog()
            MyBase.Show()

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Only Enter sends; the text stays in the box after sending, so the same command can be sent
    ''' again.
    ''' </summary>
    Private Sub tbxManCommand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbxManCommand.KeyDown

        Try
            If tbxManCommand.Focused Then
                Select Case e.KeyData
                    Case Keys.Enter
                        Send(tbxManCommand.Text)
                        PrintCommDebugFile("Text to Server=" & tbxManCommand.Text)
                End Select
            End If

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on its own thread for one connection. Each line is logged, a Nothing line closes the
    ''' client, and "ABORT" disconnects. Every other line, including an empty one from a failed
    ''' read, is treated as a pallet request. NestNummer is reset to 0, and the first run starts
    ''' only when at least one nest was parsed.
    ''' </summary>
    Private Sub Listen()

        Try

            While client.Connected
                Dim TCPIPDat As String = Receive()
                ' Nothing is the end of the stream: the server has closed the connection.
                If TCPIPDat Is Nothing Then client.Close()

                If Not TCPIPDat = "" Then PrintCommDebugFile("Received from SERVER=" + TCPIPDat)

                Select Case client.Connected
                    Case False

                        If Me.InvokeRequired Then
                            Me.Invoke(Sub()
                                          TCPIPStatusObject.Text = StatusInformations.NotConected
                                          MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                                          PrintCommDebugFile("To pallet Manager=OFFLINE")
                                      End Sub)
                        Else
                            TCPIPStatusObject.Text = StatusInformations.NotConected
                            MenuAmpel.BackgroundImage = My.Resources.Resources.CANCEL_SET
                            PrintCommDebugFile("To pallet Manager=OFFLINE")

                        End If

                    Case True

                        Select Case TCPIPDat

                            Case "ABORT"

                                StopConnectingAsClient()
                                Continue While

                        End Select

                        Select Case APPSettings.PartDataFrom

                            Case "XMLFile"

                                Dim MyXMLFileName As String = Nothing

                                APPSettings.ProgramData = New List(Of modXMLFile.Nest)

                                ' If the line contains MSRPALStartstring, the trimmed text after
                                ' it names the file. For example, with "START", the line "START
                                ' P17" gives XMLStartFilePath + "P17.XML".
                                Select Case TCPIPDat.Contains(APPSettings.MSRPALStartstring)

                                    Case False
                                        MyXMLFileName = APPSettings.XMLStartFilePath + TCPIPDat + ".XML"

                                    Case True
                                        MyXMLFileName = APPSettings.XMLStartFilePath + Split(TCPIPDat, APPSettings.MSRPALStartstring)(1).Trim + ".XML"

                                End Select

                                ' A file name that resolves outside XMLStartFilePath is not read,
                                ' leaving ProgramData empty so no run starts.
                                If DateiLiegtImOrdner(APPSettings.XMLStartFilePath, MyXMLFileName) Then
                                    APPSettings.ProgramData = modXMLFile.ValuesFromXMLFile(MyXMLFileName)
                                End If
                                If APPSettings.ProgramData.Count > 0 Then Me.Invoke(Sub() TCPIPStatusObject.Text = StatusInformations.Recived + " <" & TCPIPDat & ">")

                            Case "String"

                                APPSettings.ProgramData = New List(Of modXMLFile.Nest)
                                APPSettings.ProgramData = modXMLFile.ValuesFromString(TCPIPDat)
                                If APPSettings.ProgramData.Count > 0 Then Me.Invoke(Sub() TCPIPStatusObject.Text = StatusInformations.Recived)

                        End Select

                        APPSettings.NestNummer = 0
                        If APPSettings.ProgramData.Count > 0 Then
                            PrintCommDebugFile("Pallet run")
                            If Me.InvokeRequired Then
                                Me.Invoke(Sub()
                                              TimerProgramStart.Start()
                                          End Sub)
                            Else
                                TimerProgramStart.Start()

                            End If
                        End If

                End Select

            End While

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' Both paths go through GetFullPath, so ".." segments are resolved before the case-insensitive
    ''' prefix test. For example, folder "D:\Xml\" and "D:\Xml\..\B.XML" resolve to "D:\B.XML",
    ''' which gives False. An empty folder accepts any file, and a path that GetFullPath rejects
    ''' gives False.
    ''' </summary>
    Private Function DateiLiegtImOrdner(Ordner As String, Datei As String) As Boolean
        If String.IsNullOrEmpty(Ordner) Then Return True
        Try
            Dim Basis As String = Path.GetFullPath(Ordner)
            Dim Ziel As String = Path.GetFullPath(Datei)
            Return Ziel.StartsWith(Basis, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ' The listening thread and the UI thread both write the log, through the same file number.
    Private Shared ReadOnly CommunicationFileLock As New Object

    ''' <summary>
    ''' Each value is zero-padded, so 9:05:03 shows as "09:05:03". The file line is day.month.year,
    ''' two spaces, the time, five spaces and the text. The file is named after today's OLE serial
    ''' number, which is the scheme the purge in Load relies on. The list box is updated through
    ''' Invoke and its last entry selected so it scrolls along.
    ''' </summary>
    Public Function PrintCommDebugFile(InfoString As String) As Boolean
        Try

            Dim TimeOutputOnScreen As String

            Dim ProgrammDatum As String = (Date.Today().Day).ToString()
            If ProgrammDatum.Length = 1 Then
                ProgrammDatum = "0" & ProgrammDatum
            End If

            Dim ProgrammMonat As String = (Date.Today().Month).ToString()
            If ProgrammMonat.Length = 1 Then
                ProgrammMonat = "0" & ProgrammMonat
            End If

            Dim ProgrammJahr As String = (Date.Today().Year).ToString()

            Dim ProgrammStunde As String = CStr(TimeOfDay.Hour)
            If ProgrammStunde.Length = 1 Then
                ProgrammStunde = "0" & ProgrammStunde
            End If

            Dim ProgrammMinute As String = CStr(TimeOfDay.Minute)
            If ProgrammMinute.Length = 1 Then
                ProgrammMinute = "0" & ProgrammMinute
            End If

            Dim ProgrammSecunde As String = CStr(TimeOfDay.Second)
            If ProgrammSecunde.Length = 1 Then
                ProgrammSecunde = "0" & ProgrammSecunde
            End If

            Dim TimeOutputInFile As String = ProgrammDatum & "." & ProgrammMonat & "." & ProgrammJahr

            TimeOutputOnScreen = ProgrammStunde & ":" & ProgrammMinute & ":" & ProgrammSecunde

            If APPSettings.WriteCommunicationFile Then
                Dim PfadUndFile As String = APPSettings.FolderAlleUserEinstellungen & "Communication\" & Date.Today().ToOADate & ".txt"
                SyncLock CommunicationFileLock
                    FileOpen(1, PfadUndFile, OpenMode.Append)
                    PrintLine(1, TimeOutputInFile + "  " + TimeOutputOnScreen + "     " + InfoString)
                    FileClose(1)
                End SyncLock

            End If

            If Me.InvokeRequired Then
                Me.Invoke(Sub()
                              lbxCommunication.Items.Add(TimeOutputOnScreen + "     " + InfoString)
                              lbxCommunication.SelectedIndex = lbxCommunication.Items.Count - 1

                          End Sub)
            Else
                lbxCommunication.Items.Add(TimeOutputOnScreen + "     " + InfoString)
                lbxCommunication.SelectedIndex = lbxCommunication.Items.Count - 1
            End If

            Return True

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' The program is saved only if its folder is writable. The copy folder is ProgrammkopiePfad
    ''' when set, otherwise the program's own folder. Up to four subfolder levels follow, each
    ''' chosen by comparing PfadTeil_n with the localized labels 38 to 41, which give file name,
    ''' year, month or day. The copy is named like
    ''' "&lt;dd-MM-yyyy&gt;__&lt;HH-mm-ss&gt;____CopyOf_&lt;name&gt;".
    ''' </summary>
    Public Sub ProgrammkopieSpeichern()
        Try

            If Not IsNothing(PCD.App.ActivePartProgram) Then
                If Not IsNothing(PCD.Part) Then

                    Dim ProgrammOrdner = System.IO.Path.GetDirectoryName(PCD.App.ActivePartProgram.FullName)

                    If Microsoft.VisualBasic.Right(ProgrammOrdner, 1) <> "\" Then
                        ProgrammOrdner = ProgrammOrdner + "\"
                    End If

                    Dim DirAcessRights As New UserAccessRights(ProgrammOrdner)

                    Dim Success = DirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, ProgrammOrdner, "FileWrite")

                    If Success Then
                        PCD.Part.Save()
                        ProgrammDatei = PCD.Part.Path & PCD.Part.Name

                        Dim Teil_1 As String = ""
                        Dim Teil_2 As String = ""
                        Dim Teil_3 As String = ""
                        Dim Teil_4 As String = ""

                        Dim Datei As String = ""
                        Datei = System.IO.Path.GetFileNameWithoutExtension(PCD.Part.Name)

                        Dim Tag As String = (Date.Today().Day).ToString()
                        If Tag.Length = 1 Then
                            Tag = "0" & Tag
                        End If

                        Dim Monat As String = (Date.Today().Month).ToString()
                        If Monat.Length = 1 Then
                            Monat = "0" & Monat
                        End If

                        Dim Jahr As String = (Date.Today().Year).ToString()

                        Dim Stunde As String = CStr(TimeOfDay.Hour)
                        If Stunde.Length = 1 Then
                            Stunde = "0" & Stunde
                        End If

                        Dim Minute As String = CStr(TimeOfDay.Minute)
                        If Minute.Length = 1 Then
                            Minute = "0" & Minute
                        End If

                        Dim Secunde As String = CStr(TimeOfDay.Second)
                        If Secunde.Length = 1 Then
                            Secunde = "0" & Secunde
                        End If

                        Dim sDatum As String = Tag & "-" & Monat & "-" & Jahr
                        Dim sZeit As String = Stunde & "-" & Minute & "-" & Secunde

                        Select Case APPSettings.PfadTeil_1
                            Case Language_Strings_For_Einstellungen.Item(38)
                                Teil_1 = Datei
                            Case Language_Strings_For_Einstellungen.Item(39)
                                Teil_1 = Jahr
                            Case Language_Strings_For_Einstellungen.Item(40)
                                Teil_1 = Monat
                            Case Language_Strings_For_Einstellungen.Item(41)
                                Teil_1 = Tag
                        End Select

                        Select Case APPSettings.PfadTeil_2
                            Case Language_Strings_For_Einstellungen.Item(38)
                                Teil_2 = Datei
                            Case Language_Strings_For_Einstellungen.Item(39)
                                Teil_2 = Jahr
                            Case Language_Strings_For_Einstellungen.Item(40)
                                Teil_2 = Monat
                            Case Language_Strings_For_Einstellungen.Item(41)
                                Teil_2 = Tag
                        End Select

                        Select Case APPSettings.PfadTeil_3
                            Case Language_Strings_For_Einstellungen.Item(38)
                                Teil_3 = Datei
                            Case Language_Strings_For_Einstellungen.Item(39)
                                Teil_3 = Jahr
                            Case Language_Strings_For_Einstellungen.Item(40)
                                Teil_3 = Monat
                            Case Language_Strings_For_Einstellungen.Item(41)
                                Teil_3 = Tag
                        End Select

                        Select Case APPSettings.PfadTeil_4
                            Case Language_Strings_For_Einstellungen.Item(38)
                                Teil_4 = Datei
                            Case Language_Strings_For_Einstellungen.Item(39)
                                Teil_4 = Jahr
                            Case Language_Strings_For_Einstellungen.Item(40)
                                Teil_4 = Monat
                            Case Language_Strings_For_Einstellungen.Item(41)
                                Teil_4 = Tag
                        End Select

                        Dim Orner As String = ""

                        If APPSettings.ProgrammkopiePfadGesetzt Then
                            Orner = APPSettings.ProgrammkopiePfad
                        Else
                            Orner = PCD.Part.Path
                        End If


                        If Microsoft.VisualBasic.Right(Orner, 1) <> "\" Then
                            Orner = Orner + "\"
                        End If

                        ' Missing levels are created one at a time after a permission check. The
                        ' first level without permission ends the method with no copy. The base
                        ' path already ends with "\", so only the later levels add a separator.
                        If Not Teil_1 = "" Then

                            Orner = Orner & Teil_1

                            If Not System.IO.Directory.Exists(Orner) Then

                                DirAcessRights = New UserAccessRights(Orner)
                                If DirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, Orner, "MkDir") Then
                                    MkDir(Orner)
                                Else
                                    Exit Sub
                                End If

                            End If

                        End If


                        If Not Teil_2 = "" Then

                            Orner = Orner & "\" & Teil_2

                            If Not System.IO.Directory.Exists(Orner) Then

                                DirAcessRights = New UserAccessRights(Orner)
                                If DirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, Orner, "MkDir") Then
                                    MkDir(Orner)
                                Else
                                    Exit Sub
                                End If

                            End If

                        End If

                        If Not Teil_3 = "" Then

                            Orner = Orner & "\" & Teil_3

                            If Not System.IO.Directory.Exists(Orner) Then

                                DirAcessRights = New UserAccessRights(Orner)
                                If DirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, Orner, "MkDir") Then
                                    MkDir(Orner)
                                Else
                                    Exit Sub
                                End If

                            End If

                        End If

                        If Not Teil_4 = "" Then

                            Orner = Orner & "\" & Teil_4

                            If Not System.IO.Directory.Exists(Orner) Then

                                DirAcessRights = New UserAccessRights(Orner)
                                If DirAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, Orner, "MkDir") Then
                                    MkDir(Orner)
                                Else
                                    Exit Sub
                                End If

                            End If

                        End If

                        Dim TargetAcessRights As New UserAccessRights(Orner)
                        Dim HasSuccess = TargetAcessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, Orner, "FileCopy")

                        If HasSuccess Then
                            Orner = Orner & "\" & sDatum & "__" & sZeit & "____CopyOf_" & PCD.Part.Name
                            FileCopy(ProgrammDatei, Orner)
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Both language branches name the same document. Any open PDF of that path is closed first,
    ''' and the file is then opened with its associated program only if it exists.
    ''' </summary>
    Private Sub MenuShowUserManual_Click(sender As Object, e As EventArgs) Handles MenuShowUserManual.Click


        Try

            Dim Dokumentname As String = String.Empty

            Select Case APPSettings.LanguageName

                Case "German"

                    Dokumentname = "Bedienerhandbuch.pdf"

                Case Else

                    Dokumentname = "Bedienerhandbuch.pdf"

            End Select

            AlleGeoeffnetenPDFDateienSchliessen(APPSettings.APPPath & Dokumentname)

            If File.Exists(APPSettings.APPPath & Dokumentname) Then System.Diagnostics.Process.Start(APPSettings.APPPath & Dokumentname)

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Visibility and which objects were in use are stored in SettingsOnShutDownPCDLRN before the
    ''' references are cleared and the process is closed. The program file name and machine name are
    ''' stored as Nothing, so StartPCDMISProces does not reopen a program.
    ''' </summary>
    Public Function ShutDownPCDMISProces() As Boolean


        Try

            PrintCommDebugFile("PC-DMIS shut down after " & APPSettings.ShutDownCounter & " runs")


            With SettingsOnShutDownPCDLRN
                .PCDMIS_Sichtbar = PCD.App.Visible
                .PCDMIS_Events = PCD_Events
                .PCDMIS_Parts = PCD.Parts
                .PCDMIS_Cmds = PCD.Cmds
                .PCDMIS_PartProgramFullFileName = Nothing
                .PCDMIS_MachineName = Nothing
            End With

            PCD.App.Visible = False
            PCD_Events = Nothing
            PCD.Parts = Nothing
            PCD.Cmds = Nothing

            Dim PcdmisEngine As New PCDMIS
            PcdmisEngine.ClosePCDMISProces(APPSettings.FolderAlleUserEinstellungen, PCD.App)
            PCD.App = Nothing

        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False


    End Function

    ''' <summary>
    ''' The process is restarted with the stored visibility, and then the thread waits
    ''' WaitTimeOnStartPCDMIS seconds. Parts, commands and events are restored only if they were in
    ''' use before the shutdown. The stored snapshot is cleared so a later restart starts from a new
    ''' one.
    ''' </summary>
    Public Function StartPCDMISProces() As Boolean
        Try

            Dim PcdmisEngine As New PCDMIS
            PCD.App = PcdmisEngine.StartPCDMISProces(APPSettings.FolderAlleUserEinstellungen, SettingsOnShutDownPCDLRN.PCDMIS_Sichtbar, Nothing, False)

            Threading.Thread.Sleep(APPSettings.WaitTimeOnStartPCDMIS * 1000)

            If Not IsNothing(SettingsOnShutDownPCDLRN.PCDMIS_Parts) Then

                PCD.Parts = PCD.App.PartPrograms

            End If

            If Not SettingsOnShutDownPCDLRN.PCDMIS_PartProgramFullFileName = String.Empty Then

                If System.IO.File.Exists(SettingsOnShutDownPCDLRN.PCDMIS_PartProgramFullFileName) Then
                    PCD.Part = PCD.Parts.Open(SettingsOnShutDownPCDLRN.PCDMIS_PartProgramFullFileName, SettingsOnShutDownPCDLRN.PCDMIS_MachineName)
                    Threading.Thread.Sleep(500)
                End If

            End If

            If Not IsNothing(SettingsOnShutDownPCDLRN.PCDMIS_Cmds) Then

                If Not IsNothing(PCD.App.ActivePartProgram) Then
                    PCD.Cmds = PCD.Part.Commands
                End If

            End If

            If Not IsNothing(SettingsOnShutDownPCDLRN.PCDMIS_Events) Then PCD_Events = PCD.App.ApplicationEvents

            SettingsOnShutDownPCDLRN = Nothing

            APPSettings.PCDLRNProcessRestart = Nothing

            PrintCommDebugFile("PC-DMIS READY after restart")

            Return True


        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Forcing the flag to False makes CMMGoToParkPosition(True) park even if the flag already
    ''' claimed home. This applies only when APPSettings.PARK is on; otherwise the safety program
    ''' runs.
    ''' </summary>
    Private Sub butPARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPARK.Click

        APPSettings.IsonHomePosition = False

        CMMGoToParkPosition(True)

    End Sub

    ''' <summary>
    ''' Forcing the flag to True makes the unpark branch act regardless of the recorded state.
    ''' </summary>
    Private Sub butENDPARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butENDPARK.Click

        APPSettings.IsonHomePosition = True

        CMMGoToParkPosition(False)

    End Sub

    ''' <summary>
    ''' Double-clicking the form shows or hides the panel with the manual park buttons.
    ''' </summary>
    Private Sub frmHaupt_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        Panel_PARK_ENDPARK.Visible = Not Panel_PARK_ENDPARK.Visible

    End Sub

End Class
