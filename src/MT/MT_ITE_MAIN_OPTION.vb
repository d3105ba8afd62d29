Imports CustomClass.CustomModule

Namespace MT
Public Class MT_ITE_MAIN_OPTION

    Public Sub Button_Click(sender As Object, e As EventArgs) Handles B_OK.Click, B_CANCEL.Click
        If sender Is B_OK Then
            If InvalidComboBox(C_OPTION, "Invalid Item Attribute") = True Then
                ' B_OK has no DialogResult of its own (under Mono setting OK closes the dialog at
                ' once, even when reset to None here), so an invalid choice keeps the dialog open.
                Me.DialogResult = DialogResult.None
                Return
            End If
            ' P4 joins key and text with ";", the same format MyLable sends when deleting.
            ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", "P1", Param, "P2", UID, "P3", "ITEM_MAIN_INSERT_ATTRIBUTE",
                             "P4", C_OPTION.Tag & ";" & C_OPTION.Text.Trim())
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    

    Public Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
    End Sub

    Public Property Param As String
End Class
End Namespace
