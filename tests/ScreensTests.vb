''' <summary>
''' Exercises the main form's dialogs and menus: settings, language, program mapping, about, licence
''' information and File &gt; Exit. It also covers the error box with its Debug.txt entry and the
''' string encryption round trip. A dialog is opened from its menu item with Haupt.Open and closed
''' by a button inside Haupt.EndModal. The test then waits for the main form to be visible again
''' before it checks the settings. The Exit test runs itself a second time in a child dotnet test
''' process, which it steers through environment variables, because exiting ends the process.
''' </summary>
Public Class ScreensTests

    <Fact>
    Public Sub SettingsDialogPutsTheNewValuesIntoTheSettingsOnOkAndKeepsThemOnCancel()
        Using Haupt As New Haupt()
            Haupt.Show()
            Dim Dialog As frmSettings = Haupt.Open(Of frmSettings)(Haupt.Form.MenueEinstellungen)
            ' The main form stays hidden while the settings dialog is open.
            Assert.False(Haupt.Form.Visible)
            Haupt.EndModal(Dialog, Sub()
                                       Dialog.tbxNestKnotenName.Text = "Nest"
                                       Dialog.nudShutDownCounter.Value = 9
                                       Dialog.chkUseProgrammMapping.Checked = True
                                       ' One argument row gives ArgumentCounter 1. Name_1 and
                                       ' Name_2 are saved as the selected indexes, so 1 becomes
                                       ' "1" and 0 becomes "0".
                                       Dialog.dgvArguments.Rows.Add("Part", "PART_NO")
                                       Dialog.cbxName_1.SelectedIndex = 1
                                       Dialog.cbxName_2.SelectedIndex = 0
                                       Dialog.butOK.PerformClick()
                                   End Sub)
            Haupt.WaitFor(Function() Haupt.Form.Visible)
            Dim Expect = Sub()
                             With APPSettings
                                 Assert.Equal({"Nest", "1", "0"}, {.NestKnotenName, .Name_1, .Name_2})
                                 Assert.Equal({9, 1}, {.ShutDownCounter, .ArgumentCounter})
                                 Assert.True(.UseProgrammMapping)
                                 Assert.Equal("Part=PART_NO", .Arguments(0).ArgumentPTS & "=" & .Arguments(0).VariablePCDMIS)
                                 ' The path parts follow from Name_1 and Name_2.
                                 ' ProgrammPfadBestandsteileErmitteln derives them again after the
                                 ' reload, so Expect holds both times.
                                 Assert.Equal({"Jahr", "Dateiname", "Monat", "Tag"}, {.PfadTeil_1, .PfadTeil_2, .PfadTeil_3, .PfadTeil_4})
                             End With
                         End Sub
            Expect()
            ' Switching on UseProgrammMapping makes the mapping menu available.
            Assert.True(Haupt.Form.MenueMapping.Available)
            ' Writes the ini, replaces the settings with fresh ones on the same folder and reads
            ' them back. The second Expect therefore checks what survived the file.
            Haupt.Run(Sub()
                          APPIniSchreiben()
                          APPSettings = New Setting With {.FolderAlleUserEinstellungen = Haupt.Folder}
                          APPIniLesen()
                          ProgrammPfadBestandsteileErmitteln()
                      End Sub)
            Expect()

            Dialog = Haupt.Open(Of frmSettings)(Haupt.Form.MenueEinstellungen)
            Haupt.EndModal(Dialog, Sub()
                                       Dialog.tbxNestKnotenName.Text = "Other"
                                       ' Cancel must discard the edited "Other" and keep "Nest".
                                       Dialog.butCancel.PerformClick()
                                   End Sub)
            Haupt.WaitFor(Function() Haupt.Form.Visible)
            Assert.Equal("Nest", APPSettings.NestKnotenName)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageMenuLoadsTheCaptionsAndTicksTheLanguage()
        Using Haupt As New Haupt()
            ' Switching to English also changes PfadTeil_1 from "Dateiname" to "File name", and
            ' switching back restores it.
            Haupt.Raise(Haupt.Form.MenueEnglisch, "OnClick")
            Assert.Equal({"File", "Settings", "Licence information"}, {Haupt.Form.MenueDatei.Text, Haupt.Form.MenueEinstellungen.Text, Haupt.Form.MenuLizenzInformationen.Text})
            Assert.Equal({False, True}, {Haupt.Form.MenueDeutsch.Checked, Haupt.Form.MenueEnglisch.Checked})
            Assert.Equal({"English", "File name"}, {APPSettings.LanguageName, APPSettings.PfadTeil_1})
            Haupt.Raise(Haupt.Form.MenueDeutsch, "OnClick")
            Assert.Equal({"Datei", "Dateiname"}, {Haupt.Form.MenueDatei.Text, APPSettings.PfadTeil_1})
            Assert.Equal({True, False}, {Haupt.Form.MenueDeutsch.Checked, Haupt.Form.MenueEnglisch.Checked})
        End Using
    End Sub

    <Fact>
    Public Sub MappingDialogShowsTheListRefusesADuplicateIdAndKeepsTheEditedList()
        Using Haupt As New Haupt()
            APPSettings.Mapping.Add(New Mapping_ With {.ProgramID = "P-100", .Resource = "/prg/A.PRG"})
            APPSettings.Mapping.Add(New Mapping_ With {.ProgramID = "P-200", .Resource = "/prg/B.PRG"})
            Haupt.Show()
            Dim Dialog As frmProgramMapping = Haupt.Open(Of frmProgramMapping)(Haupt.Form.MenueMapping)
            ' Edits go through the editing control, so the dialog checks them as typed input. They
            ' are posted because a refused id shows a box that Confirm must close.
            Dim Edit = Sub(Row As Integer, Text As String)
                           Haupt.Post(Sub()
                                          With Dialog.dgvProgrammMapping
                                              .CurrentCell = .Rows(Row).Cells(0)
                                              .BeginEdit(False)
                                              .EditingControl.Text = Text
                                              .EndEdit()
                                          End With
                                      End Sub)
                       End Sub
            ' Row 1 gets "p-100", which clashes with row 0's "P-100" regardless of case. The box
            ' names the id in upper case, and the cell returns to "P-200".
            Edit(1, "p-100")
            Haupt.Confirm("<P-100> gibt es schon")
            Haupt.WaitFor(Function() CStr(Haupt.Run(Function() Dialog.dgvProgrammMapping.Rows(1).Cells(0).Value)) = "P-200")
            Edit(0, "P-150")
            Haupt.EndModal(Dialog, Sub() Dialog.butOK.PerformClick())
            Haupt.WaitFor(Function() Haupt.Form.Visible)
            Assert.Equal({"P-150=/prg/A.PRG", "P-200=/prg/B.PRG"}, APPSettings.Mapping.Select(Function(m) m.ProgramID & "=" & m.Resource))
            Haupt.Run(Sub() SaveMappingList())
            Dim Saved As New Xml.XmlDocument
            Saved.Load(Haupt.Folder & "MyMappingList.txt")
            ' In XPath, [2] counts within one Mapping element, so the file keeps ProgramID and
            ' Resource as repeated siblings under Mapping. The second pair is the P-200 entry.
            Assert.Equal("P-200=/prg/B.PRG", Saved.SelectSingleNode("/ApplicationSettings/Mapping/ProgramID[2]").InnerText & "=" & Saved.SelectSingleNode("/ApplicationSettings/Mapping/Resource[2]").InnerText)

            Dialog = Haupt.Open(Of frmProgramMapping)(Haupt.Form.MenueMapping)
            Haupt.EndModal(Dialog, Sub()
                                       ' After the first row is removed, the second becomes row 0,
                                       ' so two removals at index 0 clear the list.
                                       Dialog.dgvProgrammMapping.Rows.RemoveAt(0)
                                       Dialog.dgvProgrammMapping.Rows.RemoveAt(0)
                                       Dialog.butOK.PerformClick()
                                   End Sub)
            Haupt.WaitFor(Function() Haupt.Form.Visible)
            Assert.Empty(APPSettings.Mapping)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndItsLicence()
        Using Haupt As New Haupt()
            LicenseValid = New Engine_PCDLRN.License.LicenseInformations With {.Valid = True, .CustomerName = "Customer", .ExpiryDate = "unbegrenzt", .Volume = 2, .Type = 1}
            Haupt.Show()
            Dim Info As frmInfo = Haupt.Open(Of frmInfo)(Haupt.Form.MenuInfoUeber)
            ' The labels come from LicenseValid. The expiry text is shown exactly as given.
            Assert.Equal({"Info", "Lizenz für", "Customer", "unbegrenzt", "Standard", "Dauerlizenz"}, {Info.Text, Info.Label1.Text, Info.lbl_Kunde.Text, Info.Lbl_Datum.Text, Info.lbl_LizenzUmfang.Text, Info.Lbl_art.Text})
            Haupt.EndModal(Info, Sub() Info.OKButton.PerformClick())
            Haupt.WaitFor(Function() Haupt.Form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceInformationIsShownByTheLicenceLibraryInTheChosenLanguage()
        Using Haupt As New Haupt()
            Haupt.Show()
            ' Wait:=False because the licence window stays open until Confirm closes it by its
            ' caption.
            Haupt.Raise(Haupt.Form.MenuLizenzInformationen, "OnClick", Wait:=False)
            Haupt.Confirm("PCDMIS_To_Pallet_Manager - Lizenz")
            Haupt.WaitFor(Function() Haupt.Form.Visible)
        End Using
    End Sub

    ''' <summary>File > Exit ends the process, so it runs in a test host of its own, which this test starts.</summary>
    <Fact>
    Public Sub FileExitSavesSettingsAndMappingAndClosesTheConnection()
        Dim Folder As String = Environment.GetEnvironmentVariable("EXIT_FOLDER")
        ' EXIT_FOLDER is set only in the child process. There the test connects to the parent's
        ' server, changes a setting and a mapping, and clicks Exit, which ends the child's test
        ' host.
        If Folder IsNot Nothing Then
            Using Haupt As New Haupt(Sub() APPSettings.FolderAlleUserEinstellungen = Folder)
                Haupt.Show()
                Haupt.Run(Sub() Haupt.Form.StartConnectingAsClient("127.0.0.1", Environment.GetEnvironmentVariable("EXIT_PORT")))
                APPSettings.NestKnotenName = "Nest"
                APPSettings.Mapping.Add(New Mapping_ With {.ProgramID = "P-100", .Resource = "/prg/A.PRG"})
                Haupt.Raise(Haupt.Form.MenueBeenden, "OnClick")
            End Using
            Return
        End If
        Haupt.HoldDisplay()
        Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
        Directory.CreateDirectory(Folder & "Communication")
        Using Server As New PalletManager()
            ' Runs this same test assembly, filtered to this test, in a new dotnet test process.
            ' Its output is redirected so it can go into the failure message.
            Dim Child As New ProcessStartInfo("dotnet", "test """ & AppDomain.CurrentDomain.BaseDirectory & "/PCDMISToPalletManager.Tests.dll"" --filter FullyQualifiedName~FileExitSaves") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Child.EnvironmentVariables("EXIT_FOLDER") = Folder
            Child.EnvironmentVariables("EXIT_PORT") = Server.Port
            Using Running As Process = Process.Start(Child)
                ' The child's run always ends "aborted": End stops its test host.
                Dim Output = Running.StandardOutput.ReadToEndAsync(), Errors = Running.StandardError.ReadToEndAsync()
                Dim Ended As Boolean = Running.WaitForExit(120000)
                ' After 120 seconds a child that has not ended is killed and the test fails.
                If Not Ended Then Running.Kill()
                Assert.True(Ended AndAlso File.Exists(Folder & "PCDMIS_To_Pallet_Manager.ini"), "The child test run " & If(Ended AndAlso Output.Wait(10000) AndAlso Errors.Wait(10000), "said: " & Output.Result & Errors.Result, "did not end"))
            End Using
            Assert.Contains("<NestKnotenName>Nest</NestKnotenName>", File.ReadAllText(Folder & "PCDMIS_To_Pallet_Manager.ini"))
            Assert.Contains("<ProgramID>P-100</ProgramID>", File.ReadAllText(Folder & "MyMappingList.txt"))
            ' The log must show the disconnect, then exactly two whitespace-separated tokens, then
            ' "Close application".
            Assert.Matches("To pallet Manager=OFFLINE\s+\S+\s+\S+\s+Close application", Haupt.LogOf(Folder))
            ' The child sent only ONLINE before it closed.
            Assert.Equal({"ONLINE"}, Server.Received)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorIsShownAndWrittenToTheErrorLog()
        Using Haupt As New Haupt()
            ' Post returns an IAsyncResult. The test uses it to wait, after confirming the
            ' "Lesefehler" box, until ValuesFromString has finished.
            Dim Reading As IAsyncResult = Haupt.Post(Sub() ValuesFromString("4711|N_1|4712"))
            Haupt.Confirm("Lesefehler")
            Haupt.WaitFor(Function() Reading.IsCompleted)
            Dim Written As String = File.ReadAllText(Haupt.Folder & "Debug.txt")
            Assert.Contains("ValuesFromString", Written)
            ' Debug.txt holds the failing method's name and a header with the program name and
            ' version.
            Assert.Contains("PCDMIS To Pallet Manager          Version 1.0.0.0", Written)
        End Using
    End Sub

    <Fact>
    Public Sub EncryptedTextComesBackWithTheSameKey()
        ' Encrypting with a key and decrypting with the same key must restore the text, umlauts
        ' and ß included. The encrypted form must differ from the plain text.
        Dim Coded As String = clsStringKodierung.Encrypt("Prüfprogramm Größe 4711", 14661921)
        Assert.NotEqual("Prüfprogramm Größe 4711", Coded)
        Assert.Equal("Prüfprogramm Größe 4711", clsStringKodierung.Decrypt(Coded, 14661921))
    End Sub

End Class
