' Edits a table that pairs program IDs with resource file paths, loading it from
' APPSettings.Mapping and writing it back only when OK is pressed. On load the form takes the main
' form's position and hides it; on closing it hands the position back and shows the main form
' again. Column 0 is typed in directly, while column 1 is filled only through a right-click menu
' that opens a file dialog. Each edit of column 0 is checked against the other rows, and a
' duplicate is undone.
Imports System.ComponentModel
Imports System.IO

Public Class frmProgramMapping

    Private Sub frmProgramMapping_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            With frmHaupt
                .Left = Me.Left
                .Top = Me.Top
                .Show()
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub frmProgramMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Styling is applied first, then texts, then rows, so rows added below pick up the
            ' grid's colours and trigger header numbering.
            SetDataGridViewColorsFormats(dgvProgrammMapping, Color.White, Color.FromArgb(19, 46, 53), True)
            'Sprach Settings setzen
            Me.Text = Language_Strings_For_ProgramMapping(0)
            dgvProgrammMapping.Columns(0).HeaderText = Language_Strings_For_ProgramMapping(1)
            dgvProgrammMapping.Columns(1).HeaderText = Language_Strings_For_ProgramMapping(2)
            butOK.Text = Language_Strings_For_ProgramMapping(3)
            butCancel.Text = Language_Strings_For_ProgramMapping(4)
            'DataGridView Werte übernehmen
            With dgvProgrammMapping
                .Rows.Clear()

                ' The grid keeps a trailing new-row placeholder, so each row added lands just
                ' before it at RowCount - 2; for the first mapping RowCount becomes 2 and row 0 is
                ' filled.
                For Count As Integer = 0 To APPSettings.Mapping.Count - 1 Step 1
                    .Rows.Add()
                    .Rows(.RowCount - 2).Cells(0).Value = APPSettings.Mapping(Count).ProgramID
                    .Rows(.RowCount - 2).Cells(1).Value = APPSettings.Mapping(Count).Resource
                Next
            End With
            'DataGridView anpassen
            dgvProgrammMapping.BackgroundColor = Me.BackColor
            'Form immer an der Position des Hauptform aufrufen
            With frmHaupt
                ' The position is copied before the main form is hidden, so this form appears
                ' where the main form was.
                Me.Left = .Left
                Me.Top = .Top
                .Hide()
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvProgrammMapping_CellStateChanged(sender As Object, e As DataGridViewCellStateChangedEventArgs) Handles dgvProgrammMapping.CellStateChanged
        Try
            ' Toggling ReadOnly on the whole grid by the current cell's column keeps column 0
            ' editable and blocks typing in column 1, whose value comes from the file dialog.
            Select Case e.Cell.ColumnIndex
                Case 0
                    dgvProgrammMapping.ReadOnly = False
                Case 1
                    dgvProgrammMapping.ReadOnly = True
            End Select
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvProgrammMapping_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvProgrammMapping.RowsAdded
        Try
            ' Rows added one at a time during load each renumber the whole header column.
            SetNumbersInRowHeaders()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Function SetNumbersInRowHeaders() As Boolean
        Try
            With dgvProgrammMapping
                ' Headers are 1-based and rebuilt from scratch, so after removing row 2 of 4 the
                ' rest read 1, 2, 3 again.
                For Count As Integer = 0 To .RowCount - 1 Step 1
                    .Rows(Count).HeaderCell.Value = (Count + 1).ToString
                Next
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
        ' The result is True even when numbering failed, so callers can't tell the two apart.
        Return True
    End Function


    Private Sub dgvProgrammMapping_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvProgrammMapping.RowsRemoved
        Try
            SetNumbersInRowHeaders()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers which cell opened the context menu, because the menu click handler gets no cell of
    ''' its own.
    ''' </summary>
    Structure MyCell
        Public Row As Integer
        Public Col As Integer
    End Structure

    Private SelectedCell As MyCell
    Private Sub dgvProgrammMapping_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvProgrammMapping.MouseDown
        Try
            Dim hti As DataGridView.HitTestInfo = Nothing
            Dim Cell As DataGridViewCell = Nothing
            With dgvProgrammMapping
                hti = .HitTest(e.Location.X, e.Location.Y)
                ' Clicks on headers or empty space are ignored; a click on a cell first makes it
                ' the only selected one.
                If hti.Type = DataGridViewHitTestType.Cell Then
                    Cell = .Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                    .ClearSelection()
                    Cell.Selected = True
                    'Diese Fensterposition aufrufen
                    Select Case e.Button
                        Case MouseButtons.Left
                        Case MouseButtons.Right
                            ' The menu is cleared and rebuilt on each right-click in column 1, so
                            ' it always holds exactly one item with a fresh Click handler.
                            If hti.ColumnIndex = 1 Then
                                taskmenu.Items.Clear()
                                Dim ProgramSelection As ToolStripMenuItem
                                ProgramSelection = New ToolStripMenuItem(Language_Strings_For_ProgramMapping(5))
                                taskmenu.Items.Add(ProgramSelection)
                                ProgramSelection.ForeColor = Color.Black
                                AddHandler ProgramSelection.Click, AddressOf ContextMenuProgramSelection_Click
                                ' Stored before the menu is shown so
                                ' ContextMenuProgramSelection_Click writes into the row that was
                                ' clicked.
                                SelectedCell.Row = hti.RowIndex
                                SelectedCell.Col = hti.ColumnIndex
                                taskmenu.Show(dgvProgrammMapping, e.Location)
                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub ContextMenuProgramSelection_Click(sender As Object, e As EventArgs)
        Try
            ' The menu item is identified by its text, which must match the same language string
            ' used to create it.
            Select Case sender.ToString
                Case Language_Strings_For_ProgramMapping(5)
                    'Data-File öffnen
                    Dim ofd As New OpenFileDialog
                    With ofd
                        .Filter = "Program files (*.prg)|*.PRG|All files|*.*"
                        .Multiselect = False
                        Dim Result As DialogResult = .ShowDialog()
                        ' Cancelling the dialog leaves the cell unchanged.
                        If Result = DialogResult.OK Then
                            'Daten in Tabelle uebertragen
                            dgvProgrammMapping.Rows(SelectedCell.Row).Cells(1).Value = .FileName
                        End If
                    End With
                Case Else

            End Select
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Dim CurCellText As String
    Private Sub dgvProgrammMapping_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvProgrammMapping.CellBeginEdit
        Try
            'vorhandenen Wert merken
            CurCellText = dgvProgrammMapping.Rows(e.RowIndex).Cells(0).Value
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Function ValueExists(NewCellText As String, RowIndex As Integer) As Boolean
        Try
            ' The row being edited is skipped so a value never counts as its own duplicate.
            For Count As Integer = 0 To dgvProgrammMapping.RowCount - 1 Step 1
                If Not Count = RowIndex Then
                    If Not IsNothing(dgvProgrammMapping.Rows(Count).Cells(0).Value) And Not IsNothing(NewCellText) Then
                        ' The comparison ignores case: "ABC" in row 1 clashes with "abc" typed in
                        ' row 3, and the message names row 1.
                        If NewCellText.ToUpper = dgvProgrammMapping.Rows(Count).Cells(0).Value.ToString.ToUpper Then
                            'DataGridView Row ist schon vorhanden
                            InfoProgramIDValueExists(dgvProgrammMapping.Rows(Count).Cells(0).Value, Count + 1)
                            Return True
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
        ' An exception during the scan also ends here, so the value is treated as unique.
        Return False
    End Function

    Private Sub dgvProgrammMapping_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProgrammMapping.CellEndEdit
        Try
            ' A duplicate puts back the text saved in CellBeginEdit, so the edit is undone after
            ' the warning.
            If ValueExists(dgvProgrammMapping.Rows(e.RowIndex).Cells(0).Value, e.RowIndex) Then
                dgvProgrammMapping.Rows(e.RowIndex).Cells(0).Value = CurCellText
            End If
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Public Sub InfoProgramIDValueExists(Value As String, Row As Integer)
        Try
            ' The row number arrives 1-based from ValueExists, matching the header numbers the
            ' user sees.
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX(10) & " " & Row & "!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "<" & Value & "> " & Language_Strings_For_KommentareFuerMSGBOX(11))
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Try
            With dgvProgrammMapping
                ' If only the new-row is left, the saved mapping is reset to an empty list.
                If .RowCount > 0 Then
                    'Mapping zurücksetzen
                    APPSettings.Mapping = New List(Of Mapping_)
                    Dim MyMapping As Mapping_ = Nothing
                    ' Stopping at RowCount - 2 leaves out the new-row placeholder; with 3 grid
                    ' rows only rows 0 and 1 are saved.
                    For Count As Integer = 0 To .RowCount - 2 Step 1
                        'Alle Einträge
                        If Not IsNothing(.Rows(Count).Cells(0).Value) And Not IsNothing(.Rows(Count).Cells(1).Value) Then
                            MyMapping.ProgramID = .Rows(Count).Cells(0).Value
                            MyMapping.Resource = .Rows(Count).Cells(1).Value
                            APPSettings.Mapping.Add(MyMapping)
                        End If
                    Next
                End If
            End With

            ' The form closes even when no rows were present, leaving the earlier mapping in place
            ' in that case.
            Me.Close()
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Class
