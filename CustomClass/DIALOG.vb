Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Namespace CustomClass

''' Modal look-up: rows of table 0 of Pro_ProcedureName(P1, P2 ... from Pro_Param).
''' Double-click or Enter selects the row and closes with DialogResult.OK.
Public Class DIALOG
    Inherits Form

    ''' <summary>
    ''' Name of the stored procedure that LoadGrid runs when the form loads.
    ''' </summary>
    Public Property Pro_ProcedureName As String
    ''' <summary>
    ''' Values are passed in order as P1, P2 and so on, so the procedure's parameters must bear
    ''' those names.
    ''' </summary>
    Public Property Pro_Param As New List(Of Object)
    ''' <summary>
    ''' Public so callers can read the chosen row after ShowDialog returns, through SelectedRows or
    ''' CurrentRow.
    ''' </summary>
    Public dgv As CustomDataGridView

    Sub New()
        Text = "Search"
        Size = New Size(640, 400)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        MinimizeBox = False
        MaximizeBox = False
        dgv = NewGrid()
        Controls.Add(dgv)
        AddHandler dgv.CellDoubleClick, Sub(s As Object, e As DataGridViewCellEventArgs)
                                            ' Header double-clicks arrive with row index -1 and
                                            ' are ignored.
                                            If e.RowIndex >= 0 Then Pick(e.RowIndex)
                                        End Sub
        AddHandler dgv.KeyDown, Sub(s As Object, e As KeyEventArgs)
                                    If e.KeyCode = Keys.Enter AndAlso dgv.CurrentRow IsNot Nothing Then
                                        e.Handled = True
                                        Pick(dgv.CurrentRow.Index)
                                    End If
                                End Sub
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The grid is filled before the base OnLoad, so Load handlers already see the rows.
        LoadGrid(dgv, Pro_ProcedureName, Pro_Param)
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Enter is taken here before the grid's own handling, which would otherwise move to the
        ' next row. Escape cancels, and setting DialogResult closes the modal form.
        If keyData = Keys.Enter AndAlso dgv.CurrentRow IsNot Nothing Then
            Pick(dgv.CurrentRow.Index)
            Return True
        ElseIf keyData = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Pick(ByVal rowIndex As Integer)
        ' Clearing first leaves exactly one selected row for the caller to read.
        dgv.ClearSelection()
        dgv.Rows(rowIndex).Selected = True
        DialogResult = DialogResult.OK
    End Sub

    ' Read-only, full-row grid named "dgv" (shared with SHOW).
    Friend Shared Function NewGrid() As CustomDataGridView
        Return New CustomDataGridView With {
            .Name = "dgv", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False,
            .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells}
    End Function

    ' Fills the grid (unbound) with table 0 of the procedure; columns named after the result's columns.
    Friend Shared Sub LoadGrid(ByVal grid As DataGridView, ByVal procedureName As String, ByVal params As List(Of Object))
        ' For example, Pro_Param {"abc", 5} becomes "P1", "abc", "P2", 5, sent as @P1 and @P2.
        Dim args As New List(Of Object)
        For i As Integer = 0 To params.Count - 1
            args.Add("P" & (i + 1))
            args.Add(params(i))
        Next
        ' The procedure must return at least one result set, because table 0 is read without a
        ' check.
        Dim dt As DataTable = CustomModule.GetProcedure(procedureName, args.ToArray()).Tables(0)
        ' Rows are cleared before columns, so the grid is rebuilt from scratch on every call.
        grid.Rows.Clear()
        grid.Columns.Clear()
        For Each c As DataColumn In dt.Columns
            grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c.ColumnName, .HeaderText = c.ColumnName})
        Next
        For Each r As DataRow In dt.Rows
            ' Rows are added unbound from each data row's values, in column order.
            grid.Rows.Add(r.ItemArray)
        Next
        If grid.Rows.Count > 0 Then
            grid.Rows(0).Selected = True
            Try
                ' Any failure while setting the current cell is ignored, leaving row 0 selected.
                grid.CurrentCell = grid.Rows(0).Cells(0)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class

End Namespace
