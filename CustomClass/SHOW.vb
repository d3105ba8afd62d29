Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace CustomClass

''' Inline look-up pop-up (callers set TopLevel False, add it to their Controls, wire the grid's
''' events and close it). Rows are loaded when it becomes visible, so they are there after .Show().
Public Class SHOW
    Inherits Form

    Public Property Pro_TextBox As TextBox
    Public Property Pro_ProcedureName As String
    Public Property Pro_Param As New List(Of Object)
    Private ReadOnly _grid As CustomDataGridView
    Private _loaded As Boolean

    Sub New()
        Name = "SHOW"
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        _grid = DIALOG.NewGrid()
        Controls.Add(_grid)
    End Sub

    ''' The grid, also found as Controls("dgv").
    Public ReadOnly Property DGV As CustomDataGridView
        Get
            Return _grid
        End Get
    End Property

    Private Sub LoadRows()
        If _loaded OrElse String.IsNullOrEmpty(Pro_ProcedureName) Then Exit Sub
        _loaded = True
        DIALOG.LoadGrid(_grid, Pro_ProcedureName, Pro_Param)
    End Sub

    Protected Overrides Sub SetVisibleCore(value As Boolean)
        If value Then LoadRows()
        MyBase.SetVisibleCore(value)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        LoadRows()
        MyBase.OnLoad(e)
    End Sub
End Class

End Namespace
