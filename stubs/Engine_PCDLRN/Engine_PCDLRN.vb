' Stand-in for Engine_PCDLRN, the maker's library around PCDLRN and its licensing (not to be had
' here). PCDMIS starts and closes the PCDLRN stand-in as the program does; there are no PCDLRN
' settings here. License stands in for a dongle-based licence service: no dongle is here, so it
' always refuses.

Public Class PCDSettings
    Public Function GetPcdmisSetting(SettingsFolder As String, Hive As String, Section As String, Key As String, DefaultValue As String) As String
        Return DefaultValue
    End Function
End Class

Public Class PCDMIS

    Public Structure PCD_
        Public App As PCDLRN.Application
        Public Part As PCDLRN.PartProgram
        Public Parts As PCDLRN.PartPrograms
        Public Cmds As PCDLRN.Commands
        Public Cmd As PCDLRN.Command
        Public Probes, Probe, Tips, Tip, DimCmd As Object
        Public Events As PCDLRN.ApplicationObjectEvents
    End Structure

    ''' <summary>False when another process of this application already runs.</summary>
    Public Function ApplicationCanBeStart(ApplicationName As String) As Boolean
        Return Process.GetProcessesByName(ApplicationName).Length <= 1
    End Function

    Public Function StartPCDMISProces(SettingsFolder As String, Visible As Boolean, Settings As Object, Hidden As Boolean) As PCDLRN.Application
        Dim App As PCDLRN.Application = CreateObject("PCDLRN.Application")
        App.Visible = Visible
        Return App
    End Function

    Public Function ClosePCDMISProces(SettingsFolder As String, App As PCDLRN.Application) As Boolean
        Return App.PartPrograms.CloseAll()
    End Function

    Public Function ReleasePCDMISObjects(SettingsFolder As String, CloseApplication As Boolean, ByRef Objects As PCD_) As Boolean
        Objects = Nothing
        Return True
    End Function

    Public Function OpenCloseTemporaryPartProgramForSetFolderFree(OldFolder As String, PartProgramFolder As String) As Boolean
        Return True
    End Function
End Class

Public Class License

    Public Structure WindowPosition
        Public Top, Left As Integer
    End Structure

    Public Structure LanguageTexts
        Public Lizenz1, Lizenz2, Lizenz3 As String
        Public LicenseRequest1, LicenseRequest2, LicenseRequest3, LicenseRequest4, LicenseRequest5, LicenseRequest6, LicenseRequest7, LicenseRequest8, LicenseRequest9 As String
        Public LicenseRequest10, LicenseRequest11, LicenseRequest12, LicenseRequest13, LicenseRequest14, LicenseRequest15, LicenseRequest16, LicenseRequest17 As String
        Public AdditionalOptions As List(Of String)
        Public InfoUeber0, InfoUeber1, InfoUeber2, InfoUeber3, InfoUeber4, InfoUeber5, InfoUeber6, InfoUeber7, InfoUeber8, InfoUeber9 As String
        Public InfoUeber10, InfoUeber11, InfoUeber12, InfoUeber13, InfoUeber14, InfoUeber15, InfoUeber16, InfoUeber17, InfoUeber18, InfoUeber19 As String
        Public InfoUeber20, InfoUeber21, InfoUeber22, InfoUeber23, InfoUeber24, InfoUeber25, InfoUeber26, InfoUeber27, InfoUeber28, InfoUeber29, InfoUeber30 As String
        Public InfoUeberIsBETAVersion As Boolean
        Public InfoUeberUsedCPU As String
    End Structure

    Public Structure MSGBoxComments_ApplicationInformations
        Public LicenseOrLicenseRequestFile As String
        Public CodeKeyForReadLicenseOrLicenseRequest As Integer
        Public ApplicationPath, FolderAlleUserSettings As String
        Public SoftwareCodeKey, ApplicationMajorVersion As Integer
        Public CommentApplicationMajorVersionIsHigherThanInLicense, CommentExpiryDateExceeded, CommentExpiryDateWillBeExceeded1, CommentExpiryDateIsExceeded, CommentExpiryDateWillBeExceeded2 As String
        Public CommentFalsePortlockID, CommentFalseSoftwareCodeKey, CommentTitle, CommentItIsNotALicenseFile, MSGBOXInfoPCDMISHasToBeStarted As String
        Public LanguageStrings As LanguageTexts
        Public MainForm As Form
        Public LayoutOptionLight As Boolean
        Public PictureLogo, PictureAdditional As Image
        Public LogoImageLayout, AdditionalImageLayout As ImageLayout
        Public Window As WindowPosition
    End Structure

    Public Structure LicenseInformations
        Public Valid As Boolean
        Public PCDLRNObject As PCDLRN.Application
        Public Volume, Type As Integer
        Public ExpiryDate, CustomerName, Plant, DongleID, OrderNumber, Version As String
    End Structure

    ''' <summary>No dongle is here: the user is told, and the licence is never valid.</summary>
    Public Function ReadLicenseOrLicenseRequestFile(Infos As MSGBoxComments_ApplicationInformations) As LicenseInformations
        ShowNoLicense(Infos)
        Return New LicenseInformations With {.Valid = False}
    End Function

    Public Function ShowLicenseInformations(Infos As MSGBoxComments_ApplicationInformations) As Boolean
        ShowNoLicense(Infos)
        Return False
    End Function

    Private Sub ShowNoLicense(Infos As MSGBoxComments_ApplicationInformations)
        With Infos.LanguageStrings
            MessageBox.Show(.Lizenz2 & vbLf & .Lizenz3, Infos.CommentTitle & " - " & .Lizenz1, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End With
    End Sub
End Class
