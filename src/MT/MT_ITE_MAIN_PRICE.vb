' Dialog that moves itself to the top edge on load, passes each key press in T_PRICE to
' DoubleInput, and closes with OK.
Imports CustomClass.CustomModule
Imports System.Windows.Forms

Namespace MT
Public Class MT_ITE_MAIN_PRICE

    Public Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = 0
        MyIcon(Me)
    End Sub
    Public Sub OK_Click(sender As Object, e As EventArgs) Handles B_OK.Click
        DialogResult = DialogResult.OK
    End Sub

    Public Sub T_PRICE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T_PRICE.KeyPress
        DoubleInput(e, CType(sender, TextBox))
    End Sub
    
    Public Property Param As List(Of String)

    Sub New()
        InitializeComponent()
        ' Param starts as an empty list rather than Nothing, so callers can add to it right after
        ' construction.
        Param = New List(Of String)
    End Sub
End Class
End Namespace
