' Holds process-wide state that all project code reads and writes without qualification: the
' PCDLRN automation objects, the application settings record, state kept for shutting PCDLRN down,
' and the per-user settings folders. Each group is a Structure, which is a value type, so copying
' APPSettings or PCD into a local and editing that copy leaves the module field unchanged. Changes
' must be written through the module field itself.
Imports System.Xml
Imports System.IO
Imports PCDLRN

Module modGlobaleVariablen

#Region "PCD"
    ''' <summary>
    ''' Every object field starts as Nothing and Visible starts as False until code assigns them.
    ''' </summary>
    Public PCD As PcdSession
    Public Structure PcdSession
        Public App As PCDLRN.Application
        Public Part As PCDLRN.PartProgram
        Public Parts As PCDLRN.PartPrograms
        Public Cmds As PCDLRN.Commands
        Public Cmd As PCDLRN.Command
        Public Visible As Boolean
    End Structure

#End Region

#Region "Settings"
    Public gintProductCode As Integer

    ''' <summary>
    ''' Numeric fields default to 0 and Boolean fields to False. String, List and TCPIPData-member
    ''' fields start as Nothing.
    ''' </summary>
    Public Structure Setting
        Public MaschinenInterface As String
        Public NestKnotenName As String 'Name der in dem xml file als unterknoten des Nummernknotens sein muss um gültig zu sein
        Public MSRPALStartstring As String
        Public OldFolderAlleUserEinstellungen As String
        Public PCDLRNProcessRestart As Double
        Public IsBETAVersion As Boolean
        Public ProgrammkopiePfad As String
        ''' <summary>
        ''' This one declaration makes all eight fields String.
        ''' </summary>
        Public Name_1, Name_2, Name_3, Name_4, PfadTeil_1, PfadTeil_2, PfadTeil_3, PfadTeil_4 As String
        Public FolderAlleUserEinstellungen As String
        Public APPPath As String
        Public XMLStartFilePath As String
        Public PartDataFrom As String 'From File : From UDP
        Public StartPartProgramFromPath As String
        Public Separator As String
        Public ArgumentCounter As Integer 'Counter for schleifen for all arguments
        Public VollPartProgramWithPath As Boolean
        ''' <summary>
        ''' Arguments, ProgramData, ProzessListe and Mapping are Nothing until a New list is
        ''' assigned, so calling Add before that throws NullReferenceException.
        ''' </summary>
        Public Arguments As List(Of Argument)
        Public LanguageName As String
        Public ArgumentStringForPartprogramString As String
        Public Connecting As TCPIPData
        Public SendStringOnEndOfPartProgram As String
        Public ProgramData As List(Of Nest)
        Public ShutDownCounter As Integer
        Public PartProgramStartCounter As Integer
        Public WaitTimeOnStartPCDMIS As Integer
        Public ProzessListe As List(Of String)
        Public NestNummer As Integer 'nur zwischenspeicher
        Public AlwaysInTheForeground As Boolean
        Public UseProgrammMapping As Boolean
        Public Mapping As List(Of Mapping_)
        Public UsedCPU As String
        Public PARK As Boolean
        Public KeepCMMFreeAfterRunAfter As Integer
        Public CommunicationFilesOlderThan As Integer
        Public IsonHomePosition As Boolean
        Public WriteCommunicationFile As Boolean
        Public CreatePartProgramCopyAfterMeasurment As Boolean
        Public ProgrammkopiePfadGesetzt As Boolean

    End Structure
    ''' <summary>
    ''' Single shared instance, so every field access goes through APPSettings.Field.
    ''' </summary>
    Public APPSettings As Setting
    Public SettingsOnShutDownPCDLRN As SettingsOnShutDownPCDLRN_
    Public Structure Mapping_
        Public ProgramID As String
        Public Resource As String
    End Structure
    Public Structure Argument
        Public ArgumentPTS As String
        Public VariablePCDMIS As String
    End Structure
    Public Structure TCPIPData
        Public TCPIP As String
        ''' <summary>
        ''' Port is stored as text, so it must be parsed before it can be used as a socket port
        ''' number.
        ''' </summary>
        Public Port As String
    End Structure


    Public Structure SettingsOnShutDownPCDLRN_
        Public PCDMIS_Sichtbar As Boolean
        Public PCDMIS_Events As PCDLRN.ApplicationObjectEvents
        Public PCDMIS_Parts As PCDLRN.PartPrograms
        Public PCDMIS_Cmds As PCDLRN.Commands
        Public PCDMIS_PartProgramFullFileName As String
        Public PCDMIS_MachineName As String
        Public CurrentStatusString As String
        Public PCDMIS_MessageBoxForeColor As System.Drawing.Color

    End Structure

    Public Structure MySettingsSettings
        Public ProgramDataFolder As String
        Public FolderAlleUserEinstellungen As String
        Public OldFolderAlleUserEinstellungen As String
    End Structure

    Public AllUserSettingsFolder As MySettingsSettings

#End Region


    ''' <summary>
    ''' This field initializer runs when the module is first used, so MyPCDSettings already exists
    ''' before any code can reach it.
    ''' </summary>
    Public MyPCDSettings As New Engine_PCDLRN.PCDSettings

End Module
