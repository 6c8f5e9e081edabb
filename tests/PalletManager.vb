Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Plays the pallet manager: a TCP server on 127.0.0.1 that takes the program's connections,
''' keeps every line it receives and sends lines to the last connection.
''' </summary>
Friend NotInheritable Class PalletManager
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system pick a free loopback port, which Port reads back once the listener is
    ''' bound. Tests that run side by side therefore do not clash.
    ''' </summary>
    Private ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
    ''' <summary>
    ''' Holds every line from every connection, in arrival order. Reader threads add to it while
    ''' tests read it, so every access goes through SyncLock Lines.
    ''' </summary>
    Private ReadOnly Lines As New List(Of String)
    ''' <summary>
    ''' The writer of the newest accepted connection. It stays Nothing until the first accept, and
    ''' Send waits for that.
    ''' </summary>
    Private Writer As StreamWriter

    Friend Sub New()
        ' Listening starts before the constructor returns, so Port is valid and the program can
        ' connect at once.
        Listener.Start()
        ' Background threads never keep the test host alive. This accept loop ends only when
        ' Dispose stops the listener, which makes AcceptTcpClient throw a SocketException.
        Dim Accepting As New Thread(Sub()
                                        Try
                                            Do
                                                Dim Stream As NetworkStream = Listener.AcceptTcpClient().GetStream()
                                                ' AutoFlush pushes each WriteLine to the program at
                                                ' once, without a separate Flush.
                                                Writer = New StreamWriter(Stream) With {.AutoFlush = True}
                                                ' Each connection gets its own reader, so lines sent
                                                ' on an earlier connection are still collected after
                                                ' the program reconnects.
                                                Dim Reading As New Thread(Sub()
                                                                              Dim Reader As New StreamReader(Stream)
                                                                              Try
                                                                                  Dim Line As String = Reader.ReadLine()
                                                                                  ' ReadLine gives Nothing when the program closes the
                                                                                  ' connection and throws IOException when the
                                                                                  ' connection is reset; both end this reader.
                                                                                  Do Until Line Is Nothing
                                                                                      SyncLock Lines
                                                                                          Lines.Add(Line)
                                                                                      End SyncLock
                                                                                      Line = Reader.ReadLine()
                                                                                  Loop
                                                                              Catch ex As IOException
                                                                              End Try
                                                                          End Sub) With {.IsBackground = True}
                                                Reading.Start()
                                            Loop
                                        Catch ex As SocketException
                                        End Try
                                    End Sub) With {.IsBackground = True}
        Accepting.Start()
    End Sub

    Friend ReadOnly Property Port As String
        Get
            Return CStr(CType(Listener.LocalEndpoint, IPEndPoint).Port)
        End Get
    End Property

    Friend ReadOnly Property Received As String()
        Get
            SyncLock Lines
                ' Returns a copy taken under the lock, so callers can enumerate it while the
                ' readers keep adding.
                Return Lines.ToArray()
            End SyncLock
        End Get
    End Property

    ''' <summary>Sends once the program's connection has been accepted.</summary>
    Friend Sub Send(Line As String)
        Haupt.WaitFor(Function() Writer IsNot Nothing)
        Writer.WriteLine(Line)
    End Sub

    ''' <summary>Closes the last connection, as a pallet manager that goes away does.</summary>
    Friend Sub CloseConnection()
        ' Closing the writer also closes its network stream, so the program's side sees the
        ' connection end.
        Writer.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Stop()
    End Sub
End Class
