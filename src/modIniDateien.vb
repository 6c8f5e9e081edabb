' Loads and saves the application settings held in APPSettings, using a per-application settings
' file in the all-users settings folder. Single values are read through IniRead, which uses either
' a UTF-8 reader from the Engine library or the Windows profile API, depending on how the file
' tests for encoding. Single values are written through the profile API. APPIniSchreiben instead
' rewrites the whole file as indented UTF-8 XML under ApplicationSettings/Settings. APPIniLesen
' fills APPSettings key by key, lets a one-shot Loops.dat file override the shutdown counter, and
' then echoes the loaded values to the communication debug file. Every routine catches its own
' exceptions and only logs the stack trace, so failures show up as a log entry and, for IniRead, a
' Nothing result.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Text
Imports System.Xml
Imports System.Runtime.InteropServices
Imports PCDMIS_To_Pallet_Manager.modGlobaleVariablen
Imports PCDMIS_To_Pallet_Manager.modFunktionen
Imports Engine
Imports Engine.Files
Imports Engine_PCDLRN
Imports PCDMIS_To_Pallet_Manager.modEngine
Module modIniDateien
    ''' <summary>
    ''' Holds the path most recently built by IniPath.
    ''' </summary>
    Private INI_IniFileName As String

    ''' <summary>
    ''' ANSI profile API: copies at most nSize-1 characters of the value (or of lpDefault when the
    ''' key is missing) and returns how many it copied.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileStringA Lib "kernel32.dll" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function WritePrivateProfileStringA Lib "kernel32.dll" (ByVal lpSection As String, ByVal lpSetting As String, ByVal lpValue As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns the value of Key in Section, or Default when the key is absent. IniFile defaults to
    ''' the application's own settings file. Section, Key and IniFile are ByRef, so a variable
    ''' passed as an empty IniFile comes back holding the full path.
    ''' </summary>
    Public Function IniRead(ByRef Section As String, ByRef Key As String, Optional ByRef [Default] As String = "", Optional ByRef IniFile As String = "") As String
        Try
            Dim MyDateisystem As New Files
            If IniFile = "" Then IniFile = IniPath()
            ' If the file stays in use, nothing is read and the function falls through to the
            ' final Return Nothing.
            If WaitUntilFileNotInUse(IniFile) = True Then

                ' UTF-8 files go to the Engine reader, which receives the settings folder as well
                ' as the file path; all other files are read with the ANSI profile API.
                Select Case MyDateisystem.IsUTF8File(APPSettings.FolderAlleUserEinstellungen, IniFile)
                    Case True
                        Return MyDateisystem.Read_INI_Setting_UTF8File(APPSettings.FolderAlleUserEinstellungen, IniFile, Section, Key, [Default])
                    Case False
                        ' With 256 characters of capacity, any value longer than 255 characters
                        ' comes back cut off.
                        Dim ResString As New StringBuilder(256)
                        Dim lSize As Integer = 0
                        lSize = GetPrivateProfileStringA(Section, Key, [Default], ResString, ResString.Capacity, IniFile)
                        ' Left keeps only the lSize characters the API reports as copied.
                        Return Left(ResString.ToString, lSize)
                End Select

            End If
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
        ' Reached when the file stayed in use or an exception was logged, so callers get Nothing
        ' rather than Default.
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes one key through the profile API into IniFile, or into IniPath when IniFile is empty.
    ''' The file is not converted or checked for encoding first.
    ''' </summary>
    Public Sub IniWrite(ByRef Section As String, ByRef Key As String, ByRef Value As String, Optional ByRef IniFile As String = "")
        Try
            Dim Lng As Long
            Select Case IniFile
                Case ""
                    Lng = WritePrivateProfileStringA(Section, Key, Value, IniPath)
                Case Else
                    Lng = WritePrivateProfileStringA(Section, Key, Value, IniFile)
            End Select
            ' The API returns zero on failure; raising error 5 sends that case to the Catch below,
            ' so a failed write is only logged and never reaches the caller.
            If Lng = 0 Then
                Err.Raise(5)
            End If
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Public Function IniPath() As String
        Try
            ' The folder is joined to the name without adding a separator, so
            ' FolderAlleUserEinstellungen must already end with one.
            INI_IniFileName = APPSettings.FolderAlleUserEinstellungen & My.Application.Info.AssemblyName & ".ini"
            Return INI_IniFileName
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Fills APPSettings from the settings file and then logs the result. Nothing is loaded unless
    ''' read permission on the settings folder is confirmed, but PrintSettingsIntoCommunication
    ''' still runs and prints whatever APPSettings already held.
    ''' </summary>
    Public Sub APPIniLesen()
        Try
            With APPSettings
                Dim MyUserAccessRights As New UserAccessRights(.FolderAlleUserEinstellungen)
                Dim PermissionExist As Boolean = MyUserAccessRights.DirectoryPermissionsExist(.FolderAlleUserEinstellungen, .FolderAlleUserEinstellungen, "FileRead")
                If PermissionExist = True Then

                    Dim fnr As Integer
                    ' A Loops.dat file in the settings folder takes precedence over the stored
                    ' ShutDownCounter and is consumed once it has been read.
                    If System.IO.File.Exists(APPSettings.FolderAlleUserEinstellungen & "Loops.dat") = True Then
                        fnr = FreeFile()
                        FileOpen(fnr, APPSettings.FolderAlleUserEinstellungen & "Loops.dat", OpenMode.Input)
                        ' An empty Loops.dat has no line to read and counts as text that is not
                        ' numeric.
                        Dim Loops As String = If(EOF(fnr), "", LineInput(fnr))
                        ' Only the first line counts. For example, " 75 " trims to 75 and sets
                        ' ShutDownCounter to 75, while "abc" or an empty line gives 100. CLng
                        ' already rounds, so "\ 1" does not change the result.
                        If IsNumeric(Trim(Loops)) = True Then
                            .ShutDownCounter = CLng(Trim(Loops)) \ 1
                        Else
                            .ShutDownCounter = 100
                        End If
                        ' The file is closed before the delete below so the handle is no longer
                        ' open on it.
                        FileClose(fnr)
                        If System.IO.Directory.Exists(APPSettings.FolderAlleUserEinstellungen) = True Then
                            ' Without delete permission the file stays in place and overrides the
                            ' counter again at the next load.
                            If MyUserAccessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, APPSettings.FolderAlleUserEinstellungen & "Loops.dat", "FileDelete") = True Then
                                System.IO.File.Delete(APPSettings.FolderAlleUserEinstellungen & "Loops.dat")
                            End If
                        End If

                    Else
                        ' Reached only when Loops.dat is absent; a missing key gives 50.
                        .ShutDownCounter = CInt(IniRead("Settings", "ShutDownCounter", 50))
                    End If

                    .NestKnotenName = IniRead("Settings", "NestKnotenName", "N_")
                    .MSRPALStartstring = IniRead("Settings", "MSRPALStartstring", "MSRPAL")
                    ' A stored value that CInt or CBool cannot convert throws. The Catch then
                    ' skips every setting after it and also the PrintSettingsIntoCommunication
                    ' call.
                    .WaitTimeOnStartPCDMIS = CInt(IniRead("Settings", "WaitTimeOnStartPCDMIS", 5))
                    .LanguageName = IniRead("Settings", "LanguageName", "German")
                    .XMLStartFilePath = IniRead("Settings", "XMLStartFilePath", "")
                    .StartPartProgramFromPath = IniRead("Settings", "StartPartProgramFromPath", "")
                    .ArgumentCounter = CInt(IniRead("Settings", "ArgumentCounter", 0))
                    .VollPartProgramWithPath = CBool(IniRead("Settings", "VollPartProgramWithPath", True))
                    .PartDataFrom = IniRead("Settings", "PartDataFrom", "XMLFile")
                    .Separator = IniRead("Settings", "Separator", "|")
                    .ArgumentStringForPartprogramString = IniRead("Settings", "ArgumentStringForPartprogramString", "")

                    Dim MyArgument As New Argument
                    .Arguments = New List(Of Argument)
                    ' ArgumentCounter decides how many indexed key pairs are read. For example, 2
                    ' reads Arguments.ArgumentPTS0/VariablePCDMIS0 and
                    ' Arguments.ArgumentPTS1/VariablePCDMIS1.
                    For i As Integer = 0 To .ArgumentCounter - 1
                        MyArgument.ArgumentPTS = IniRead("Settings", "Arguments.ArgumentPTS" & CStr(i), Nothing)
                        MyArgument.VariablePCDMIS = IniRead("Settings", "Arguments.VariablePCDMIS" & CStr(i), Nothing)
                        .Arguments.Add(MyArgument)
                    Next
                    .Connecting.TCPIP = IniRead("Settings", "Connecting.TCPIP", "127.0.0.1")
                    .Connecting.Port = IniRead("Settings", "Connecting.Port", "2012")
                    .SendStringOnEndOfPartProgram = IniRead("Settings", "SendStringOnEndOfPartProgram", "MEND")
                    .AlwaysInTheForeground = CBool(IniRead("Settings", "AlwaysInTheForeground", CStr(True)))
                    .UseProgrammMapping = CBool(IniRead("Settings", "UseProgrammMapping", CStr(False)))
                    .PARK = CBool(IniRead("Settings", "PARK", CStr(False)))
                    .KeepCMMFreeAfterRunAfter = CInt(IniRead("Settings", "KeepCMMFreeAfterRunAfter", CStr(5)))
                    .CommunicationFilesOlderThan = CInt(IniRead("Settings", "CommunicationFilesOlderThan", CStr(2)))
                    .WriteCommunicationFile = CBool(IniRead("Settings", "WriteCommunicationFile", CStr(True)))
                    .CreatePartProgramCopyAfterMeasurment = CBool(IniRead("Settings", "CreatePartProgramCopyAfterMeasurment", CStr(True)))
                    .ProgrammkopiePfadGesetzt = CBool(IniRead("Settings", "ProgrammkopiePfadGesetzt", CStr(False)))
                    ' The sentinel default shows whether ProgrammkopiePfad exists in the
                    ' AppSettings section. If it does not, that path and Name_1 to Name_4 are read
                    ' from Settings instead.
                    .ProgrammkopiePfad = IniRead("AppSettings", "ProgrammkopiePfad", "Setting doesin't exist")
                    Dim MyIniSection As String
                    If .ProgrammkopiePfad = "Setting doesin't exist" Then MyIniSection = "Settings" Else MyIniSection = "AppSettings"
                    .ProgrammkopiePfad = IniRead(MyIniSection, "ProgrammkopiePfad", "")
                    ' The round trip through CInt stores the Name values as plain integer text:
                    ' "007" becomes "7", and non-numeric text throws.
                    .Name_1 = CStr(CInt(IniRead(MyIniSection, "Name_1", "0")))
                    .Name_2 = CStr(CInt(IniRead(MyIniSection, "Name_2", "0")))
                    .Name_3 = CStr(CInt(IniRead(MyIniSection, "Name_3", "0")))
                    .Name_4 = CStr(CInt(IniRead(MyIniSection, "Name_4", "0")))

                End If
            End With
            ' Inside the Try, so it runs whether or not permission was granted, but not after an
            ' exception earlier in the loading.
            PrintSettingsIntoCommunication()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each loaded setting as a "Key=Value" line to the form's communication debug file. An
    ''' exception stops the remaining lines, and only the stack trace is logged.
    ''' </summary>
    Public Sub PrintSettingsIntoCommunication()
        Try
            With APPSettings
                frmHaupt.PrintCommDebugFile("XMLStartFilePath=" & .XMLStartFilePath)
                frmHaupt.PrintCommDebugFile("StartPartProgramFromPath=" & .StartPartProgramFromPath)
                frmHaupt.PrintCommDebugFile("ArgumentCounter=" & CStr(.ArgumentCounter))
                frmHaupt.PrintCommDebugFile("VollPartProgramWithPath=" & CStr(.VollPartProgramWithPath))
                frmHaupt.PrintCommDebugFile("PartDataFrom=" & .PartDataFrom)
                frmHaupt.PrintCommDebugFile("Separator=" & .Separator)
                frmHaupt.PrintCommDebugFile("ArgumentStringForPartprogramString=" & .ArgumentStringForPartprogramString)

                ' Indexes Arguments up to ArgumentCounter - 1, so Arguments must hold at least
                ' that many entries, as APPIniLesen ensures when it has run.
                For i As Integer = 0 To .ArgumentCounter - 1
                    frmHaupt.PrintCommDebugFile("ArgumentPTS" & CStr(i) & "=" & .Arguments(i).ArgumentPTS)
                    frmHaupt.PrintCommDebugFile("VariablePCDMIS" & CStr(i) & "=" & .Arguments(i).VariablePCDMIS)
                Next

                frmHaupt.PrintCommDebugFile("Connecting.TCPIP=" & .Connecting.TCPIP)
                frmHaupt.PrintCommDebugFile("Connecting.Port=" & .Connecting.Port)
                frmHaupt.PrintCommDebugFile("SendStringOnEndOfPartProgram=" & .SendStringOnEndOfPartProgram)
                frmHaupt.PrintCommDebugFile("AlwaysInTheForeground=" & CStr(.AlwaysInTheForeground))
                frmHaupt.PrintCommDebugFile("UseProgrammMapping=" & CStr(.UseProgrammMapping))
                frmHaupt.PrintCommDebugFile("PARK=" & CStr(.PARK))

                frmHaupt.PrintCommDebugFile("KeepCMMFreeAfterRunAfter=" & CStr(.KeepCMMFreeAfterRunAfter))
                frmHaupt.PrintCommDebugFile("CommunicationFilesOlderThan=" & CStr(.CommunicationFilesOlderThan))
                frmHaupt.PrintCommDebugFile("WriteCommunicationFile=" & CStr(.WriteCommunicationFile))
                frmHaupt.PrintCommDebugFile("CreatePartProgramCopyAfterMeasurment=" & CStr(.CreatePartProgramCopyAfterMeasurment))
                frmHaupt.PrintCommDebugFile("ProgrammkopiePfadGesetzt=" & CStr(.ProgrammkopiePfadGesetzt))
                frmHaupt.PrintCommDebugFile("ProgrammkopiePfad=" & .ProgrammkopiePfad)
                ' The four Name values are all logged under the same label, in order 1 to 4.
                frmHaupt.PrintCommDebugFile("AppSettings=" & .Name_1)
                frmHaupt.PrintCommDebugFile("AppSettings=" & .Name_2)
                frmHaupt.PrintCommDebugFile("AppSettings=" & .Name_3)
                frmHaupt.PrintCommDebugFile("AppSettings=" & .Name_4)
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one element whose text is Value. With DeleteSpace True, the element name is ID with
    ''' its spaces removed. With DeleteSpace False, ItemIndex "0" uses ID as it stands, and any
    ''' other ItemIndex takes the two-argument path below. Every call in this module passes True and
    ''' "0".
    ''' </summary>
    Public Sub CreateNode(ByVal ID As String, ByVal Value As String, ByVal XMLWriter As XmlTextWriter, Optional ByVal DeleteSpace As Boolean = True, Optional ByVal ItemIndex As String = "0")
        Try
            With XMLWriter
                Select Case DeleteSpace
                    Case False ' ein Leerzeichen kann bedeutend sein...
                        Select Case ItemIndex

                            Case "0" ' kein Index hinzufügen
                                .WriteStartElement(ID)
                            Case Else
                                ' In XmlWriter's two-argument overload, the first argument is the
                                ' local name and the second the namespace URI, so ItemIndex names
                                ' the element and ID becomes its namespace.
                                .WriteStartElement(ItemIndex, ID) ' der Index wird hinzugefügt (zum suchen später vorhanden)
                        End Select
                    Case True ' Kein Leerzeichen verwenden!
                        ' For example, "Part Name" is written as the element <PartName>.
                        .WriteStartElement(ID.Replace(" ", ""))
                End Select
                ' WriteString escapes characters such as < and &, so any value can be stored
                ' safely.
                .WriteString(Value) ' welcher werte soll in diesen Knoten?
                .WriteEndElement() ' den Knoten beenden
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the settings file with an XML snapshot of APPSettings: each setting becomes its own
    ''' element under ApplicationSettings/Settings. Nothing is written unless write permission is
    ''' confirmed for the file path.
    ''' </summary>
    Public Sub APPIniSchreiben()
        Try
            Dim MyUserAccessRights As New UserAccessRights(IniPath())
            Dim PermissionExist As Boolean = MyUserAccessRights.DirectoryPermissionsExist(APPSettings.FolderAlleUserEinstellungen, IniPath, "FileWrite")  'Create User Setting file
            If PermissionExist = True Then

                With APPSettings

                    ' Creating the writer on IniPath overwrites any existing file, and
                    ' Encoding.UTF8 makes the output UTF-8.
                    Dim _XmlTextWriter As New XmlTextWriter(IniPath, System.Text.Encoding.UTF8) ' Connect To File

                    ' Add Formatting so the XML-Output is easier to read in the standard XML editor
                    _XmlTextWriter.Formatting = Formatting.Indented
                    _XmlTextWriter.Indentation = 4

                    ' Write Start Of Document
                    _XmlTextWriter.WriteStartDocument(True)

                    ' Start ApplicationSettings node
                    _XmlTextWriter.WriteStartElement("ApplicationSettings")
                    _XmlTextWriter.WriteStartElement("Settings")
                    ' Create Element
                    CreateNode("NestKnotenName", .NestKnotenName, _XmlTextWriter, True, "0")
                    CreateNode("MSRPALStartstring", .MSRPALStartstring, _XmlTextWriter, True, "0")
                    CreateNode("ShutDownCounter", CStr(.ShutDownCounter), _XmlTextWriter, True, "0")
                    CreateNode("XMLStartFilePath", .XMLStartFilePath, _XmlTextWriter, True, "0")
                    CreateNode("WaitTimeOnStartPCDMIS", CStr(.WaitTimeOnStartPCDMIS), _XmlTextWriter, True, "0")
                    CreateNode("LanguageName", .LanguageName, _XmlTextWriter, True, "0")
                    CreateNode("StartPartProgramFromPath", .StartPartProgramFromPath, _XmlTextWriter, True, "0")

                    CreateNode("ArgumentCounter", CStr(.ArgumentCounter), _XmlTextWriter, True, "0")

                    CreateNode("VollPartProgramWithPath", CStr(.VollPartProgramWithPath), _XmlTextWriter, True, "0")
                    CreateNode("PartDataFrom", .PartDataFrom, _XmlTextWriter, True, "0")
                    CreateNode("Separator", .Separator, _XmlTextWriter, True, "0")
                    CreateNode("ArgumentStringForPartprogramString", .ArgumentStringForPartprogramString, _XmlTextWriter, True, "0")


                    ' Writes one indexed pair per entry actually in Arguments, using the same key
                    ' names APPIniLesen reads back.
                    For i As Integer = 0 To .Arguments.Count - 1
                        CreateNode("Arguments.ArgumentPTS" & CStr(i), .Arguments(i).ArgumentPTS, _XmlTextWriter, True, "0")
                        CreateNode("Arguments.VariablePCDMIS" & CStr(i), .Arguments(i).VariablePCDMIS, _XmlTextWriter, True, "0")
                    Next
                    CreateNode("Connecting.TCPIP", .Connecting.TCPIP, _XmlTextWriter, True, "0")
                    CreateNode("Connecting.Port", .Connecting.Port, _XmlTextWriter, True, "0")
                    CreateNode("SendStringOnEndOfPartProgram", .SendStringOnEndOfPartProgram, _XmlTextWriter, True, "0")
                    CreateNode("AlwaysInTheForeground", CStr(.AlwaysInTheForeground), _XmlTextWriter, True, "0")
                    CreateNode("UseProgrammMapping", CStr(.UseProgrammMapping), _XmlTextWriter, True, "0")
                    CreateNode("PARK", CStr(.PARK), _XmlTextWriter, True, "0")

                    CreateNode("KeepCMMFreeAfterRunAfter", CStr(.KeepCMMFreeAfterRunAfter), _XmlTextWriter, True, "0")
                    CreateNode("CommunicationFilesOlderThan", CStr(.CommunicationFilesOlderThan), _XmlTextWriter, True, "0")
                    CreateNode("WriteCommunicationFile", CStr(.WriteCommunicationFile), _XmlTextWriter, True, "0")
                    CreateNode("CreatePartProgramCopyAfterMeasurment", CStr(.CreatePartProgramCopyAfterMeasurment), _XmlTextWriter, True, "0")
                    CreateNode("ProgrammkopiePfadGesetzt", CStr(.ProgrammkopiePfadGesetzt), _XmlTextWriter, True, "0")
                    CreateNode("ProgrammkopiePfad", .ProgrammkopiePfad, _XmlTextWriter, True, "0")
                    CreateNode("Name_1", .Name_1, _XmlTextWriter, True, "0")
                    CreateNode("Name_2", .Name_2, _XmlTextWriter, True, "0")
                    CreateNode("Name_3", .Name_3, _XmlTextWriter, True, "0")
                    CreateNode("Name_4", .Name_4, _XmlTextWriter, True, "0")
                    ' The end elements must close in reverse order: Settings first, then
                    ' ApplicationSettings. Close then flushes the document to the file.
                    _XmlTextWriter.WriteEndElement()
                    ' write closing ApplicationSettings node
                    _XmlTextWriter.WriteEndElement()
                    ' Write End Of Document
                    _XmlTextWriter.WriteEndDocument()
                    ' Close Stream and write to file
                    _XmlTextWriter.Close()
                End With
            End If
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Module
