''' <summary>
''' Checks how the settings are kept. APPIniSchreiben writes them as UTF-8 XML, and APPIniLesen
''' reads each value back. A Loops.dat file, when the Haupt reads the settings, replaces
''' ShutDownCounter. Each Haupt gets its file written by its constructor action before the test
''' checks the values.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsAreWrittenAsUtf8XmlAndReadBackValueForValue()
        Using Haupt As New Haupt()
            ' Setting the values, writing, clearing and reading back all run in one Haupt.Run call
            ' on the form's thread. The function returns the settings as they were written.
            Dim Written As Setting = Haupt.Run(Function()
                                                   With APPSettings
                                                       .NestKnotenName = "Nest"
                                                       .ShutDownCounter = 7
                                                       .XMLStartFilePath = "/data/xml/"
                                                       .PartDataFrom = "String"
                                                       .Separator = ";"
                                                       .Arguments = New List(Of Argument) From {New Argument With {.ArgumentPTS = "Program", .VariablePCDMIS = ""}, New Argument With {.ArgumentPTS = "Part", .VariablePCDMIS = "PART_NO"}}
                                                       .ArgumentCounter = 2
                                                       .Connecting.Port = "2100"
                                                       .PARK = True
                                                       .KeepCMMFreeAfterRunAfter = 0
                                                       .ProgrammkopiePfad = "/data/copies/"
                                                       .Name_1 = "2"
                                                   End With
                                                   APPIniSchreiben()
                                                   Dim Before As Setting = APPSettings
                                                   APPSettings = Nothing
                                                   ' The cleared settings point at the same folder, so
                                                   ' APPIniLesen reads the file just written.
                                                   APPSettings.FolderAlleUserEinstellungen = Haupt.Folder
                                                   APPIniLesen()
                                                   Return Before
                                               End Function)
            ' EF BB BF is the UTF-8 byte order mark, so the file must start with it.
            Assert.Equal({&HEF, &HBB, &HBF}, File.ReadAllBytes(IniPath()).Take(3).Select(Function(b) CInt(b)))
            With APPSettings
                ' LanguageName is never set here, yet it must come back unchanged.
                Assert.Equal({Written.NestKnotenName, Written.XMLStartFilePath, Written.PartDataFrom, Written.Separator, Written.Connecting.Port, Written.ProgrammkopiePfad, Written.Name_1, Written.LanguageName},
                             {.NestKnotenName, .XMLStartFilePath, .PartDataFrom, .Separator, .Connecting.Port, .ProgrammkopiePfad, .Name_1, .LanguageName})
                Assert.Equal({7, 0, 2}, {.ShutDownCounter, .KeepCMMFreeAfterRunAfter, .ArgumentCounter})
                Assert.True(.PARK)
                Assert.Equal({"Program=", "Part=PART_NO"}, .Arguments.Select(Function(a) a.ArgumentPTS & "=" & a.VariablePCDMIS))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub LoopsDatOverridesTheShutDownCounterOfTheSettings()
        ' The constructor action writes Loops.dat before the settings are read. "12.5" is expected
        ' to give a ShutDownCounter of 12.
        Using Haupt As New Haupt(Sub() File.WriteAllText(APPSettings.FolderAlleUserEinstellungen & "Loops.dat", "12.5" & vbCrLf))
            Assert.Equal(12, APPSettings.ShutDownCounter)
        End Using
        Using Haupt As New Haupt(Sub() File.WriteAllText(APPSettings.FolderAlleUserEinstellungen & "Loops.dat", ""))
            ' An empty Loops.dat must not override anything; ShutDownCounter is expected to be 100
            ' and NestKnotenName "N_".
            Assert.Equal({"100", "N_"}, {CStr(APPSettings.ShutDownCounter), APPSettings.NestKnotenName})
        End Using
    End Sub

End Class
