Public Class ScreensTests

    <Fact>
    Public Sub SettingsDialogPutsTheNewValuesIntoTheSettingsOnOkAndKeepsThemOnCancel()
        Using Haupt As New Haupt()
            Haupt.Show()
            Dim Dialog As frmSettings = Haupt.Open(Of frmSettings)(Haupt.Form.MenueEinstellungen)
            Assert.False(Haupt.Form.Visible)
            Haupt.Run(Sub()
                          Dialog.tbxNestKnotenName.Text = "Nest"
                          Dialog.nudShutDownCounter.Value = 9
                          Dialog.chkUseProgrammMapping.Checked = True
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
                                 Assert.Equal({"Jahr", "Dateiname", "Monat", "Tag"}, {.PfadTeil_1, .PfadTeil_2, .PfadTeil_3, .PfadTeil_4})
                             End With
                         End Sub
            Expect()
            Assert.True(Haupt.Form.MenueMapping.Available)
            Haupt.Run(Sub()
                          APPIniSchreiben()
                          APPSettings = New Setting With {.FolderAlleUserEinstellungen = Haupt.Folder}
                          APPIniLesen()
                          ProgrammPfadBestandsteileErmitteln()
                      End Sub)
            Expect()

            Dialog = Haupt.Open(Of frmSettings)(Haupt.Form.MenueEinstellungen)
            Haupt.Run(Sub()
                          Dialog.tbxNestKnotenName.Text = "Other"
                          Dialog.butCancel.PerformClick()
                      End Sub)
            Haupt.WaitFor(Function() Haupt.Form.Visible)
            Assert.Equal("Nest", APPSettings.NestKnotenName)
        End Using
    End Sub

End Class
