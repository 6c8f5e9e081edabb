''' <summary>
''' One xUnit test builds a Haupt and checks what it leaves behind: the APPSettings values, a logged
''' TCP/IP entry, German menu and status texts, and four path parts.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartReadsDefaultSettingsLogsThemAndLoadsLanguageAndPathParts()
        Using Haupt As New Haupt()
            Assert.Equal(50, APPSettings.ShutDownCounter)
            Assert.Equal("N_", APPSettings.NestKnotenName)
            Assert.Equal("XMLFile", APPSettings.PartDataFrom)
            Assert.Equal("2012", APPSettings.Connecting.Port)
            ' This is a substring match, so other log text may come before or after this entry.
            Assert.Contains("Connecting.TCPIP=127.0.0.1", Haupt.Log)
            Assert.Equal("Datei", Haupt.Form.MenueDatei.Text)
            Assert.True(Haupt.Form.MenueDeutsch.Checked)
            Assert.Equal("Nicht verbunden", Haupt.Form.TCPIPStatus.Text)
            Assert.Equal({"Dateiname", "Jahr", "Monat", "Tag"}, {APPSettings.PfadTeil_1, APPSettings.PfadTeil_2, APPSettings.PfadTeil_3, APPSettings.PfadTeil_4})
        End Using
    End Sub

End Class
