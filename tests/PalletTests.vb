''' <summary>
''' Drives the main form against a PalletManager over loopback TCP. The tests cover connecting,
''' pallet runs from an XML file, from a "|"-separated string and through a program mapping, error
''' boxes, aborts, manual commands, a PC-DMIS restart and the park moves. Cell writes a part program
''' and pallet PAL1 and points the settings at them. Start ticks the start timer and waits for
''' ONLINE, and Measure then sends a line and waits for MEND. Copies reads back the assignments of
''' the dated copies for comparison with BothNests. Each test uses its own PalletManager and Haupt
''' inside a Using block.
''' </summary>
Public Class PalletTests

    ''' <summary>
    ''' A cell behind the licence check: the pallet manager on 127.0.0.1, a part program with the
    ''' assignments PART_NO and ORDER_NO, and pallet PAL1 with two nests that both name it.
    ''' </summary>
    Private Shared Function Cell(Haupt As Haupt, Server As PalletManager) As String
        ' Everything goes under the Haupt's folder. The returned programs folder is where Copies
        ' later looks for the dated copies.
        Dim Programs As String = Haupt.Folder & "Programs/"
        Directory.CreateDirectory(Programs)
        ' The two ASSIGNMENT lines start with empty values. The values the nests supply are
        ' expected to appear in the copies instead.
        File.WriteAllLines(Programs & "PRG1.PRG", {"MAN_DCC_MODE", "ASSIGNMENT PART_NO = """"", "ASSIGNMENT ORDER_NO = """""})
        ' Nests N_1 and N_2 both name PRG1, each with its own Part and Order. These element names
        ' match the ArgumentPTS values set below.
        File.WriteAllText(Haupt.Folder & "PAL1.XML", "<Pallet><N_1><Program>PRG1</Program><Part>4711</Part><Order>A1</Order></N_1>" &
                                                     "<N_2><Program>PRG1</Program><Part>4712</Part><Order>A2</Order></N_2></Pallet>")
        With APPSettings
            .Connecting.Port = Server.Port
            .XMLStartFilePath = Haupt.Folder
            .StartPartProgramFromPath = Programs
            .VollPartProgramWithPath = False
            .ArgumentStringForPartprogramString = "1"
            ' Each entry is split at "=". "Part=PART_NO" gives ArgumentPTS "Part" and
            ' VariablePCDMIS "PART_NO", while "Program=" gives an empty VariablePCDMIS.
            .Arguments = {"Program=", "Part=PART_NO", "Order=ORDER_NO"}.Select(Function(a) New Argument With {.ArgumentPTS = a.Split("="c)(0), .VariablePCDMIS = a.Split("="c)(1)}).ToList()
            ' Matches the three entries of Arguments.
            .ArgumentCounter = 3
            .KeepCMMFreeAfterRunAfter = 0
            .WaitTimeOnStartPCDMIS = 0
        End With
        Return Programs
    End Function

    Private Shared Sub Start(Haupt As Haupt, Server As PalletManager)
        ' The timer is started through Haupt.Run, on the form's thread. The program's connection
        ' announces itself with ONLINE, which marks it ready for pallet lines.
        Haupt.Run(Sub() Haupt.Form.TimerAPPsStartEinstellungen.Start())
        Haupt.WaitFor(Function() Server.Received.Contains("ONLINE"))
    End Sub

    ''' <summary>Starts, sends the pallet manager's line and waits for the end of the pallet.</summary>
    Private Shared Sub Measure(Haupt As Haupt, Server As PalletManager, Line As String)
        Start(Haupt, Server)
        Server.Send(Line)
        ' MEND comes after the pallet's last nest, so the copies are complete once it has been
        ' received.
        Haupt.WaitFor(Function() Server.Received.Contains("MEND"))
    End Sub

    ''' <summary>The assignments of the two nests of PAL1, in the dated copies of the part program.</summary>
    Private Shared ReadOnly BothNests As String() = {"ASSIGNMENT PART_NO = ""4711"" ASSIGNMENT ORDER_NO = ""A1""", "ASSIGNMENT PART_NO = ""4712"" ASSIGNMENT ORDER_NO = ""A2"""}

    ''' <summary>The values of the assignments in the dated copies of the part program, oldest first.</summary>
    Private Shared Function Copies(Programs As String) As String()
        ' The copies sit under a PRG1 folder, at any depth, and their names end in
        ' "____CopyOf_PRG1.PRG". Ordering by full path gives the oldest first. Each copy becomes
        ' its ASSIGNMENT lines joined by one space, for example ASSIGNMENT PART_NO = "4711"
        ' ASSIGNMENT ORDER_NO = "A1".
        Return Directory.GetFiles(Programs & "PRG1", "*____CopyOf_PRG1.PRG", SearchOption.AllDirectories).OrderBy(Function(f) f).
            Select(Function(f) String.Join(" ", File.ReadAllLines(f).Where(Function(l) l.StartsWith("ASSIGNMENT")))).ToArray()
    End Function

    <Fact>
    Public Sub StartTickConnectsPCDLRNAndMakesTheSafetyPositionProgram()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Cell(Haupt, Server)
            Start(Haupt, Server)
            Assert.Contains("To PC-DMIS=CONNECTED", Haupt.Log)
            Assert.Contains("Used interface =OFFLINE", Haupt.Log)
            ' The safety position program is written as it starts, with exactly these two lines.
            Assert.Equal({"MAN_DCC_MODE 1", "MOVE_CLEARPOINT"}, File.ReadAllLines(Haupt.Folder & "SafetyPosition.prg"))
        End Using
    End Sub

    <Fact>
    Public Sub PalletManagerGetsOnlineAndTheTrafficLightDisconnectsAndConnectsAgain()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Cell(Haupt, Server)
            Start(Haupt, Server)
            Assert.Equal("Verbunden", Haupt.Form.TCPIPStatus.Text)
            ' The first double-click on the traffic light disconnects and the second reconnects.
            ' The new connection sends a second ONLINE, which its own reader thread collects.
            Haupt.Raise(Haupt.Form.MenuAmpel, "OnDoubleClick")
            Assert.Equal("Nicht verbunden", Haupt.Form.TCPIPStatus.Text)
            Haupt.Raise(Haupt.Form.MenuAmpel, "OnDoubleClick")
            Haupt.WaitFor(Function() Server.Received.Count(Function(l) l = "ONLINE") = 2)
            ' Here the pallet manager closes the connection itself. The program must notice this
            ' and show "Nicht verbunden", which is read through Haupt.Run.
            Server.CloseConnection()
            Haupt.WaitFor(Function() Haupt.Run(Function() Haupt.Form.TCPIPStatus.Text) = "Nicht verbunden")
            Haupt.Raise(Haupt.Form.MenuAmpel, "OnDoubleClick")
            Haupt.WaitFor(Function() Server.Received.Count(Function(l) l = "ONLINE") = 3)
        End Using
    End Sub

    <Fact>
    Public Sub PalletFromXmlFileRunsEachNestWithItsValuesThenSendsMend()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            Measure(Haupt, Server, "MSRPAL PAL1")
            Assert.Equal(BothNests, Copies(Programs))
        End Using
    End Sub

    <Fact>
    Public Sub PalletFileWithValuesInAttributesKeepsTheLastValueOfTheLastNest()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            ' The same values, now in v attributes instead of element text. The expected copies
            ' are unchanged.
            File.WriteAllText(Haupt.Folder & "PAL1.XML", "<Pallet><N_1><Program v=""PRG1""/><Part v=""4711""/><Order v=""A1""/></N_1>" &
                                                         "<N_2><Program v=""PRG1""/><Part v=""4712""/><Order v=""A2""/></N_2></Pallet>")
            Measure(Haupt, Server, "MSRPAL PAL1")
            Assert.Equal(BothNests, Copies(Programs))
        End Using
    End Sub

    <Fact>
    Public Sub PalletFileThatDoesNotExistIsReportedOnce()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Cell(Haupt, Server)
            Haupt.Show()
            Haupt.Run(Sub() Haupt.Form.StartConnectingAsClient("127.0.0.1", Server.Port))
            ' The program sets NestNummer back to 0 once it has handled the line (see the comment
            ' below). -1 makes that moment visible.
            APPSettings.NestNummer = -1
            Server.Send("MSRPAL PAL9")
            Haupt.Confirm("Die XML-Datei existiert nicht")
            ' The listener sets NestNummer to 0 once it has dealt with the line; a second box would come before.
            Haupt.WaitFor(Function() APPSettings.NestNummer = 0 OrElse Haupt.Run(Function() Application.OpenForms.Count) > 1)
            ' Only the main form may remain open: the missing file gives exactly one box, and the
            ' connection stays up.
            Assert.Equal({Haupt.Form.Text}, Haupt.Run(Function() Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Text).ToArray()))
            Assert.Equal("Verbunden", Haupt.Form.TCPIPStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoPalletManagerIsReported()
        Using Haupt As New Haupt()
            ' Nothing listens on port 1, so connecting fails. The call is posted without waiting
            ' because it shows a box that Confirm then closes.
            Haupt.Post(Sub() Haupt.Form.StartConnectingAsClient("127.0.0.1", "1"))
            Haupt.Confirm("Keine Verbindung zum Palettenmanager möglich, Port")
            Haupt.WaitFor(Function() Haupt.Log.Contains("To pallet Manager=OFFLINE"))
            Assert.Equal("Nicht verbunden", Haupt.Form.TCPIPStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PalletAsStringRunsEachNestWithItsValues()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            APPSettings.PartDataFrom = "String"
            ' In string mode each nest is four fields: nest, program, part and order. This line
            ' has eight fields, so two nests.
            Measure(Haupt, Server, "N_1|PRG1|4711|A1|N_2|PRG1|4712|A2")
            Assert.Equal(BothNests, Copies(Programs))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramMappingGivesThePartProgramOfTheNest()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            ' The nest names its program as "p-100" in lower case. The mapping entry is "P-100",
            ' and the test expects the lookup to find it regardless of case.
            File.WriteAllText(Haupt.Folder & "PAL1.XML", "<Pallet><N_1><Program>p-100</Program><Part>4711</Part><Order>A1</Order></N_1></Pallet>")
            APPSettings.UseProgrammMapping = True
            APPSettings.Mapping.Add(New Mapping_ With {.ProgramID = "P-100", .Resource = Programs & "PRG1.PRG"})
            ' The line is just the pallet name, without MSRPAL.
            Measure(Haupt, Server, "PAL1")
            Assert.Equal({"ASSIGNMENT PART_NO = ""4711"" ASSIGNMENT ORDER_NO = ""A1"""}, Copies(Programs))
        End Using
    End Sub

    <Fact>
    Public Sub PartProgramThatDoesNotExistIsReportedAndNothingRuns()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            File.Delete(Programs & "PRG1.PRG")
            Start(Haupt, Server)
            Server.Send("MSRPAL PAL1")
            Haupt.Confirm("Teileprogramm fehlt")
            Haupt.Run(Sub() Return) ' after the timer's tick that showed the box
            ' After the box, neither the program start timer nor the program end timer may be
            ' running.
            Assert.False(Haupt.Form.TimerProgramStart.Enabled OrElse Haupt.Form.TimerProgrammEnde.Enabled)
            Assert.DoesNotContain("Start part program", Haupt.Log)
            Assert.DoesNotContain("MEND", Server.Received)
        End Using
    End Sub

    <Fact>
    Public Sub RunAbortedInPCDLRNQuitsThePartProgram()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            Start(Haupt, Server)
            Haupt.Run(Sub()
                          PCD.Part = PCD.App.PartPrograms.Open(Programs & "PRG1.PRG", "CMM1")
                          Haupt.Form.Menue.Enabled = False ' as the run's start leaves them
                          Haupt.Form.tbxManCommand.Enabled = False
                          ' Calls the form's private end-of-execution handler by reflection, with
                          ' the open part and the value 2. The test expects that value to be
                          ' handled as an aborted run.
                          GetType(frmHaupt).GetMethod("PCD_Events_OnEndExecution", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Haupt.Form, {PCD.Part, 2})
                      End Sub)
            Haupt.WaitFor(Function() Haupt.Log.Contains("Part program run abort"))
            ' The abort closes the part program, clears PCD.Part and enables the menu and the
            ' command box again.
            Assert.Equal(0, PCD.App.PartPrograms.Count)
            Assert.Null(PCD.Part)
            Assert.Equal({True, True}, Haupt.Run(Function() {Haupt.Form.Menue.Enabled, Haupt.Form.tbxManCommand.Enabled}))
        End Using
    End Sub

    <Fact>
    Public Sub AbortFromThePalletManagerDisconnects()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Haupt.Run(Sub() Haupt.Form.StartConnectingAsClient("127.0.0.1", Server.Port))
            ' ABORT from the pallet manager must drop the connection and disable the manual
            ' command box.
            Server.Send("ABORT")
            ' Read on the UI thread, where the program sets the status and then disables the box.
            Haupt.WaitFor(Function() Haupt.Run(Function() Haupt.Form.TCPIPStatus.Text) = "Nicht verbunden")
            Assert.False(Haupt.Form.tbxManCommand.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ManualCommandGoesToThePalletManager()
        Using Server As New PalletManager(), Haupt As New Haupt()
            ' The form has to be shown, because a WinForms control takes focus only when it is
            ' visible.
            Haupt.Show()
            Haupt.Run(Sub()
                          Haupt.Form.StartConnectingAsClient("127.0.0.1", Server.Port)
                          Haupt.Form.tbxManCommand.Text = "STATUS"
                          Haupt.Form.tbxManCommand.Focus()
                      End Sub)
            Assert.True(Haupt.Form.tbxManCommand.Focused)
            ' Pressing Enter in the command box sends its text to the pallet manager as one line.
            Haupt.Raise(Haupt.Form.tbxManCommand, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Haupt.WaitFor(Function() Server.Received.Contains("STATUS"))
        End Using
    End Sub

    <Fact>
    Public Sub PCDLRNIsRestartedAfterShutDownCounterRuns()
        Using Server As New PalletManager(), Haupt As New Haupt()
            Dim Programs As String = Cell(Haupt, Server)
            ' A counter of 1 makes the program restart PC-DMIS during the pallet. Even so, both
            ' nests must still leave a copy.
            APPSettings.ShutDownCounter = 1
            Start(Haupt, Server)
            ' Kept so the test can check afterwards that PCD.App is a different object.
            Dim First As PCDLRN.Application = PCD.App
            Server.Send("MSRPAL PAL1")
            Haupt.WaitFor(Function() Server.Received.Contains("MEND"))
            Assert.Contains("PC-DMIS READY after restart", Haupt.Log)
            Assert.NotSame(First, PCD.App)
            Assert.Equal(2, Copies(Programs).Length)
        End Using
    End Sub

    <Fact>
    Public Sub ParkAndEndparkRunTheMarkedCommandsOfTheSafetyPosition()
        ' The constructor action gives the program its own folder with a SafetyPosition.prg of
        ' four lines. Only the last two carry the PARK and ENDPARK marks.
        Using Server As New PalletManager(), Haupt As New Haupt(Sub() APPSettings.APPPath = ProgramFolder({"GET_PROBE_DATA PRESET", "MOVE_CLEARPOINT", "32000 PARK", "32000 ENDPARK"}))
            Cell(Haupt, Server)
            File.WriteAllText(Haupt.Folder & "InterfaceInfo.txt", "LEITZ 2.1")
            APPSettings.PARK = True
            Start(Haupt, Server)
            Haupt.Show()
            ' With PARK set, a double-click on the form shows the park panel.
            Haupt.Raise(Haupt.Form, "OnDoubleClick")
            Assert.True(Haupt.Form.Panel_PARK_ENDPARK.Visible)
            Dim Output As New StringWriter(), Before As TextWriter = Console.Out
            ' Console output is captured across both clicks. Each command that gets executed
            ' prints one line.
            Console.SetOut(Output)
            Haupt.Raise(Haupt.Form.butPARK, "OnClick")
            Assert.True(APPSettings.IsonHomePosition)
            Haupt.Raise(Haupt.Form.butENDPARK, "OnClick")
            Assert.False(APPSettings.IsonHomePosition)
            Console.SetOut(Before)
            ' Split on line feeds with empty entries dropped, the output must be exactly the two
            ' marked lines. PARK runs only its line and ENDPARK only its own.
            Assert.Equal({"PCDLRN stand-in: EXECUTE SafetyPosition.prg: 32000 PARK", "PCDLRN stand-in: EXECUTE SafetyPosition.prg: 32000 ENDPARK"}, Output.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
        End Using
    End Sub

    ''' <summary>A program folder of its own, with the language files and this SafetyPosition.prg.</summary>
    Private Shared Function ProgramFolder(SafetyPosition As String()) As String
        ' File.Copy throws if a target file already exists, so each call needs a settings folder
        ' that does not yet contain these files.
        Dim Folder As String = APPSettings.FolderAlleUserEinstellungen & "Program/"
        Directory.CreateDirectory(Folder)
        For Each Language In {"German.dll", "English.dll"}
            File.Copy(AppDomain.CurrentDomain.BaseDirectory & "/" & Language, Folder & Language)
        Next
        File.WriteAllLines(Folder & "SafetyPosition.prg", SafetyPosition)
        Return Folder
    End Function

End Class
