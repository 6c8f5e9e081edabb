Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' frmHaupt behind the licence check: frmHaupt_Load, which ends the process at the licence
''' refusal, never runs; the test sets what it would have left (a settings folder of its own, the
''' settings, the language, the path parts) and calls the rest on the UI thread.
''' </summary>
Friend NotInheritable Class Haupt
    Implements IDisposable

    Friend Form As frmHaupt
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"

    ''' <summary>One UI thread for all tests: under Mono a message loop ends only once in a process.</summary>
    Private Shared ReadOnly Ui As Control = UiThread()

    ''' <summary>
    ''' Xvfb resets once its last client has left and refuses connections while it does. GDI+ opens
    ''' and closes a display connection before WinForms opens its own, so this host holds one first.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XOpenDisplay(Name As IntPtr) As IntPtr
    End Function

    Private Shared Function UiThread() As Control
        XOpenDisplay(IntPtr.Zero)
        Dim Ready As New ManualResetEventSlim
        Dim Invoker As Control = Nothing
        Dim Failed As Exception = Nothing
        Dim MessageLoop As New Thread(Sub()
                                          Try
                                              Invoker = New Control()
                                              Invoker.CreateControl()
                                          Catch ex As Exception
                                              Failed = ex
                                          Finally
                                              Ready.Set()
                                          End Try
                                          If Failed Is Nothing Then Application.Run()
                                      End Sub)
        MessageLoop.SetApartmentState(ApartmentState.STA)
        MessageLoop.IsBackground = True
        MessageLoop.Start()
        Ready.Wait()
        If Failed IsNot Nothing Then Throw New InvalidOperationException("The UI thread could not start: " & Failed.ToString(), Failed)
        Return Invoker
    End Function

    ''' <summary>Opens this test host's display connection, before a child test host comes and goes.</summary>
    Friend Shared Sub HoldDisplay()
        Ui.Invoke(New Action(Sub() Return))
    End Sub

    Friend Sub New(Optional Settings As Action = Nothing)
        Directory.CreateDirectory(Folder & "Communication")
        APPSettings = Nothing
        APPSettings.APPPath = AppDomain.CurrentDomain.BaseDirectory & "\"
        APPSettings.FolderAlleUserEinstellungen = Folder
        AllUserSettingsFolder.FolderAlleUserEinstellungen = Folder
        PCD = Nothing
        Ui.Invoke(Sub()
                      Form = PCDMIS_To_Pallet_Manager.My.MyProject.Forms.frmHaupt
                      Dim Handle = Form.Handle
                      If Settings IsNot Nothing Then Settings()
                      APPIniLesen()
                      SpracheLaden()
                      ProgrammPfadBestandsteileErmitteln()
                      Form.TCPIPStatusObject = Form.TCPIPStatus
                      Form.TCPIPStatusObject.Text = Form.StatusInformations.NotConected
                      APPSettings.Mapping = New List(Of Mapping_)
                      APPSettings.ProzessListe = New List(Of String)
                      PCD.Visible = True
                  End Sub)
    End Sub

    Friend Sub Run(Action As Action)
        Ui.Invoke(Action)
    End Sub

    ''' <summary>Runs on the UI thread without waiting, for what shows a message box there.</summary>
    Friend Function Post(Action As Action) As IAsyncResult
        Return Ui.BeginInvoke(Action)
    End Function

    Friend Function Run(Of T)(Func As Func(Of T)) As T
        Return CType(Ui.Invoke(Func), T)
    End Function

    ''' <summary>
    ''' The communication log of today, read on the UI thread: the program holds it locked while it
    ''' writes, and a reader between would make the program's own write fail.
    ''' </summary>
    Friend ReadOnly Property Log As String
        Get
            Return Run(Function() LogOf(Folder))
        End Get
    End Property

    Friend Shared Function LogOf(Folder As String) As String
        Dim LogFile As String = Folder & "Communication/" & Date.Today.ToOADate() & ".txt"
        Return If(File.Exists(LogFile), File.ReadAllText(LogFile), "")
    End Function

    Friend Shared Sub WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 60)
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do Until Condition()
            ' Names what stands open, with the text of Mono's message boxes (an error box holds the stack trace).
            If Date.Now >= Until Then Assert.Fail("timed out; open: " & String.Join(" | ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Text & " " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)))))
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' Shows frmHaupt as the program does once frmHaupt_Load has passed the licence check: Load,
    ''' which ends at the refusal here, is taken off first.
    ''' </summary>
    Friend Sub Show()
        Run(Sub()
                GetType(Form).GetEvent("Load").RemoveEventHandler(Form, [Delegate].CreateDelegate(GetType(EventHandler), Form, GetType(frmHaupt).GetMethod("frmHaupt_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)))
                Form.Show()
            End Sub)
    End Sub

    ''' <summary>Waits for the program's message box with this caption and closes it, as the user does.</summary>
    Friend Sub Confirm(Caption As String)
        Dim Box As Form = Nothing
        WaitFor(Function()
                    Box = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = Caption))
                    Return Box IsNot Nothing
                End Function)
        EndModal(Box)
    End Sub

    ''' <summary>
    ''' Ends a message box or dialog (closes it, or runs Ending, as the user does) and waits until its
    ''' modal loop has handed back to the code that showed it. Mono runs an Invoke inside the loop's
    ''' wait for the next message and looks for the loop's end only once that wait returns, which a
    ''' timer on the window's thread makes it do; until then the program's code after the box stood
    ''' still while the tests went on, and ran later against another test's form.
    ''' </summary>
    Friend Shared Sub EndModal(Window As Form, Optional Ending As Action = Nothing)
        Window.Invoke(Sub()
                          If Ending Is Nothing Then Window.Close() Else Ending()
                          Dim Wake As New System.Windows.Forms.Timer With {.Interval = 1}
                          AddHandler Wake.Tick, Sub() Wake.Dispose()
                          Wake.Start()
                      End Sub)
        WaitFor(Function() Not Window.Modal)
    End Sub

    ''' <summary>Raises a click, double click or key on the program's controls, as the user does.</summary>
    Friend Sub Raise(Target As Object, Handler As String, Optional Args As EventArgs = Nothing, Optional Wait As Boolean = True)
        Dim Arguments As EventArgs = If(Args, EventArgs.Empty)
        Dim Action As Action = Sub() Target.GetType().GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {Arguments.GetType()}, Nothing).Invoke(Target, {Arguments})
        If Wait Then Run(Action) Else Post(Action)
    End Sub

    ''' <summary>Clicks a menu item that opens a dialog, and gives the dialog once it is shown.</summary>
    Friend Function Open(Of T As Form)(Item As ToolStripMenuItem) As T
        Raise(Item, "OnClick", Wait:=False)
        Dim Dialog As T = Nothing
        WaitFor(Function()
                    Dialog = Run(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible))
                    Return Dialog IsNot Nothing
                End Function)
        Return Dialog
    End Function

    ''' <summary>Closes the connection as the program's exit does and waits for its listener to end.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() Form.StopConnectingAsClient())
        Dim Listening = CType(GetType(frmHaupt).GetField("ListenThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form), Thread)
        If Listening.IsAlive Then Listening.Join(10000)
        Run(Sub() Form.Dispose())
    End Sub
End Class
