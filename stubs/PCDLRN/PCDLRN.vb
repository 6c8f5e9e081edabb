' Stand-in for PCDLRN, the automation library of the CMM measuring program (a host program that
' cannot be had here). It lets the program's code run: part programs are small text files, one
' command a line, its type (an OBTYPE name or number) and after a space its text, for example
' MAN_DCC_MODE, GET_PROBE_DATA PRESET, MOVE_CLEARPOINT, 32000 PARK or ASSIGNMENT PART_NO = "".
' Running a program prints which commands ran; no machine moves.

Public Enum OBTYPE
    MAN_DCC_MODE = 1
    SET_ACTIVE_TIP = 2
    GET_PROBE_DATA = 3
    MOVE_CLEARPOINT = 4
    ASSIGNMENT = 5
End Enum

Public Enum ENUM_FIELD_TYPES
    MODE_TYPE = 1
    FILE_NAME = 2
End Enum

Public Enum UNITTYPE
    INCH = 1
End Enum

Public Enum ENUM_DMIS_OVERWRITE
    PCD_DMIS_FILE_ADD_INDEX = 1
End Enum

Public Enum ENUM_DMIS_OUTPUT_THEOS
    PCD_DMIS_OUTPUT_THEOS_NONE = 0
End Enum

Public Enum PCDPRINTLOC
    PCD___OFF = 0
End Enum

Public Enum ENUM_PCD_ON_OFF
    DMIS_OFF = 0
End Enum

Public Enum PCDPRINTFILEMODE
    PCD_OVERWRITE = 1
End Enum

Public Enum PCDFILEPRINTFORMAT
    PCD_TXT = 1
End Enum

<Runtime.InteropServices.ProgId("PCDLRN.Application")>
Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property PartPrograms As PartPrograms
    Public ReadOnly Property ApplicationEvents As New ApplicationObjectEvents

    Public Sub New()
        PartPrograms = New PartPrograms(Me)
    End Sub

    Public ReadOnly Property ActivePartProgram As PartProgram
        Get
            Return PartPrograms.Items.LastOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Returns True at once and ignores Seconds, whereas the PCDLRN call waits up to that many
    ''' seconds for the host program to become ready.
    ''' </summary>
    Public Function WaitUntilReady(Seconds As Integer) As Boolean
        Return True
    End Function
End Class

Public Class ApplicationObjectEvents
    Public Event OnEndExecution(PartProg As PartProgram, TerminationType As Integer)

    Friend Sub EndExecution(PartProg As PartProgram, TerminationType As Integer)
        RaiseEvent OnEndExecution(PartProg, TerminationType)
    End Sub
End Class

Public Class PartPrograms
    Private ReadOnly App As Application
    Friend ReadOnly Items As New List(Of PartProgram)

    Friend Sub New(App As Application)
        Me.App = App
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function Open(FileName As String, MachineName As String) As PartProgram
        Return Opened(New PartProgram(App, FileName, File.ReadAllLines(FileName)))
    End Function

    ''' <summary>
    ''' Units, MachineName and ProbeFile are ignored here, so the new part program is only an empty
    ''' command list with a file name; PCDLRN uses them to set the new program's units, machine and
    ''' probe.
    ''' </summary>
    Public Function Add(FileName As String, Units As UNITTYPE, MachineName As String, ProbeFile As String) As PartProgram
        Return Opened(New PartProgram(App, FileName, New String() {}))
    End Function

    Private Function Opened(Part As PartProgram) As PartProgram
        Items.Add(Part)
        Return Part
    End Function

    Public Function CloseAll() As Boolean
        For Each Part In Items.ToArray()
            Part.Close()
        Next
        Return True
    End Function
End Class

Public Class PartProgram
    Private ReadOnly App As Application
    Public ReadOnly Property FullName As String
    Public ReadOnly Property Commands As New Commands
    Public ReadOnly Property ActiveMachine As New Machine
    Public ReadOnly Property EditWindow As New EditWindow

    Friend Sub New(App As Application, FileName As String, Lines As String())
        Me.App = App
        FullName = FileName
        For Each Line In Lines.Where(Function(l) l.Trim() <> "")
            Dim Parts = Line.Trim().Split(New Char() {" "c}, 2)
            Dim Type As OBTYPE
            If Not [Enum].TryParse(Parts(0), Type) Then Throw New InvalidDataException(FileName & ": unknown command " & Parts(0))
            Commands.Add(Type, True).Text = If(Parts.Length > 1, Parts(1), "")
        Next
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return IO.Path.GetFileName(FullName)
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return IO.Path.GetDirectoryName(FullName) & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public Function Save() As Boolean
        File.WriteAllLines(FullName, Commands.Items.Select(Function(c) c.Line))
        Return True
    End Function

    Public Function Close() As Boolean
        Save()
        Return Quit()
    End Function

    Public Function Quit() As Boolean
        Return App.PartPrograms.Items.Remove(Me)
    End Function

    Public Function RefreshPart() As Boolean
        Return True
    End Function

    Public Function EXECUTE() As Boolean
        Report("EXECUTE")
        Return True
    End Function

    Public Function AsyncExecute() As Boolean
        Dim Run As New Threading.Thread(Sub()
                                            Report("AsyncExecute")
                                            App.ApplicationEvents.EndExecution(Me, 1)
                                        End Sub)
        Run.Start()
        Return True
    End Function

    Private Sub Report(How As String)
        Dim Ran = Commands.Items.Where(Function(c) c.Marked).ToList()
        If Ran.Count = 0 Then Ran = Commands.Items
        Console.WriteLine("PCDLRN stand-in: " & How & " " & Name & ": " & String.Join("; ", Ran.Select(Function(c) c.Line)))
    End Sub
End Class

Public Class Commands
    Friend ReadOnly Items As New List(Of Command)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    ''' <summary>Commands are counted from 1.</summary>
    Public Function Item(Index As Integer) As Command
        Return Items(Index - 1)
    End Function

    Public Function Add(Type As OBTYPE, AutoPosition As Boolean) As Command
        Dim Cmd As New Command(Me, Type)
        Items.Add(Cmd)
        Return Cmd
    End Function
End Class

Public Class Command
    Private ReadOnly Parent As Commands
    Public ReadOnly Property Type As OBTYPE
    Public Property Marked As Boolean
    Friend Text As String = ""

    Friend Sub New(Parent As Commands, Type As OBTYPE)
        Me.Parent = Parent
        Me.Type = Type
    End Sub

    ''' <summary>The command as a line of the part program file.</summary>
    Friend ReadOnly Property Line As String
        Get
            Return (Type.ToString() & " " & Text).Trim()
        End Get
    End Property

    Public ReadOnly Property ID As String
        Get
            Return Text
        End Get
    End Property

    ''' <summary>
    ''' Only an assignment counts as flow control in this stub, while in PCDLRN conditions, loops
    ''' and other flow control commands count too.
    ''' </summary>
    Public ReadOnly Property IsFlowControl As Boolean
        Get
            Return Type = OBTYPE.ASSIGNMENT
        End Get
    End Property

    Public ReadOnly Property FlowControlCommand As FlowControlCommand
        Get
            Return New FlowControlCommand(Me)
        End Get
    End Property

    ''' <summary>
    ''' Field and Index are ignored and Value replaces the whole command text, where PCDLRN changes
    ''' only the given field of the command.
    ''' </summary>
    Public Function PutText(Value As String, Field As ENUM_FIELD_TYPES, Index As Integer) As Boolean
        Text = Value
        Return True
    End Function

    ''' <summary>
    ''' Stores the toggle number itself as the whole command text and ignores Field and Index, where
    ''' PCDLRN switches the given field to that toggle.
    ''' </summary>
    Public Function SetToggleString(ToggleIndex As Integer, Field As ENUM_FIELD_TYPES, Index As Integer) As Boolean
        Text = CStr(ToggleIndex)
        Return True
    End Function

    Public Function Remove() As Boolean
        Return Parent.Items.Remove(Me)
    End Function
End Class

Public Class FlowControlCommand
    Private ReadOnly Cmd As Command

    Friend Sub New(Cmd As Command)
        Me.Cmd = Cmd
    End Sub

    Public Function GetLeftSideOfExpression() As String
        Return Cmd.Text.Split("="c)(0).Trim()
    End Function

    Public Function SetRightSideOfAssignment(Value As String) As Boolean
        Cmd.Text = GetLeftSideOfExpression() & " = " & Value
        Return True
    End Function
End Class

Public Class Machine
    ''' <summary>No machine is attached to the stand-in, so there is no driver.</summary>
    Public ReadOnly Property DriverVersion As String = ""

    Public Function ExecuteCustomCommand(Number As Integer, Arg1 As Array, Arg2 As Array, Arg3 As Array, Arg4 As Array) As Boolean
        Console.WriteLine("PCDLRN stand-in: custom command " & Number)
        Return True
    End Function
End Class

Public Class EditWindow
    Public Function SetDMISOutputOptions(Enable As Boolean, FileName As String, Overwrite As ENUM_DMIS_OVERWRITE, Theos As ENUM_DMIS_OUTPUT_THEOS, Outputs As Boolean) As Boolean
        Return True
    End Function

    Public Function SetPrintOptionsEx(Location As PCDPRINTLOC, Draft As ENUM_PCD_ON_OFF, FileMode As PCDPRINTFILEMODE, Index As Integer, FileName As String, Format As PCDFILEPRINTFORMAT, Pdf As Boolean) As Boolean
        Return True
    End Function
End Class
