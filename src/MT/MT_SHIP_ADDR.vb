' Shows a shipping-address dialog and checks its fields before returning OK to the caller. On
' load, the name box's Tag keeps the starting name. When OK is clicked, AddedMode picks one of two
' case-insensitive duplicate checks against the caller's DT_SHIP table, and the edit-mode check
' uses the Tag to skip the row's own name. The delivery zone comes either from a modal lookup
' button or from Enter in its box, which embeds a SHOW popup under the box. The CTRL field is set
' when that popup opens, and the grid handlers, the close handler and DoubleClick_KeyPress all
' read it.
Imports CustomClass
Imports CustomClass.CustomModule
Imports System.Windows.Forms

Namespace MT
Public Class MT_SHIP_ADDR

    Enum CTRL_KEYPRESS
        T_CUS_ZONE
    End Enum
    ''' <summary>
    ''' Set when the embedded popup opens; later handlers read it to decide which box gets the
    ''' chosen value and focus.
    ''' </summary>
    Private CTRL As CTRL_KEYPRESS

    Public Sub MyForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        CustomClass.CustomModule.MyIcon(Me)
        Me.Top = 0

        ' Load runs when the form is first shown, so the Tag holds whatever name the caller put in
        ' the box beforehand.
        T_ADDR_NAME.Tag = T_ADDR_NAME.Text.Trim

    End Sub

    Public Sub MyOK_Click(sender As Object, e As System.EventArgs) Handles B_OK.Click

        ' When the name box is hidden, every check is skipped and OK closes the form at once.
        If T_ADDR_NAME.Visible Then

            '/* IF TEXTBOX IS BLANK
            If T_ADDR_NAME.Text.Trim = "" Then
                MsgBox("The Shipping Address Name is blank. Operation not allowed!", vbExclamation, AppMsg)
                T_ADDR_NAME.Focus() : Exit Sub
            End If

            ' In add mode, any row whose second column matches the typed name, ignoring case,
            ' blocks saving; for example, "home" is refused if "HOME" exists.
            If AddedMode Then

                '/* CHECK IF DATATABLE IS SET
                If Not (IsNothing(DT_SHIP)) Then

                    '/* CHECK IF IDENTY ALREADY USED
                    If Not System.Linq.Enumerable.FirstOrDefault(DT_SHIP.Rows.Cast(Of DataRow)().Where(Function(r) LCase(r.Item(1)) = LCase(T_ADDR_NAME.Text.Trim))) Is Nothing Then
                        Loading_Message(MSG_TYPE.Warning, MSG_KEY.UsedKey, "shipping address", T_ADDR_NAME.Text.Trim)
                        T_ADDR_NAME.Focus()
                        Exit Sub
                    End If
                End If

            Else

                '/* CHECK IF DATATABLE IS SET
                If Not (IsNothing(DT_SHIP)) Then

                    '/* CHECK IF IDENTY ALREADY USED
                    If Not System.Linq.Enumerable.FirstOrDefault(DT_SHIP.Rows.Cast(Of DataRow)().Where(Function(r) (LCase(r.Item(1)) <> LCase(T_ADDR_NAME.Tag)) And LCase(r.Item(1)) = LCase(T_ADDR_NAME.Text.Trim))) Is Nothing Then
                        ' In edit mode, rows equal to the original name are left out, so renaming
                        ' "Office" to "office" passes, while renaming it to another row's name is
                        ' refused.
                        Loading_Message(MSG_TYPE.Warning, MSG_KEY.UsedKey, "shipping address", T_ADDR_NAME.Text.Trim)
                        T_ADDR_NAME.Focus()
                        Exit Sub
                    End If
                End If
            End If

            '/* VERIFY VALUE EXIST IN DATABASE
            If T_DEL_ZONE.Text.Trim <> "" Then
                ' The zone is optional; when filled, the arguments describe a lookup of var_id in
                ' ame_mt_del_zone limited to rows whose tin_inactive, with null counted as 0, is
                ' 0.
                If InvalidTextBoxDatabase(T_DEL_ZONE, {"Delivery Zone"}, "ame_mt_del_zone", "var_id", "var_id", "=", T_DEL_ZONE.Text.Trim, "AND", "COALESCE(tin_inactive, 0)", "=", 0) Then
                    T_DEL_ZONE.Focus() : Exit Sub
                End If
            End If

        End If

        ' Setting DialogResult ends the modal dialog and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Pressing Enter in the name or any address line acts as clicking OK, so all the checks above
    ''' run.
    ''' </summary>
    Public Sub T_ADDR_7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T_ADDR_7.KeyPress, T_ADDR_6.KeyPress, T_ADDR_5.KeyPress, T_ADDR_4.KeyPress, T_ADDR_3.KeyPress, T_ADDR_2.KeyPress, T_ADDR_1.KeyPress, T_ADDR_NAME.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then B_OK.PerformClick()
    End Sub
    Public Sub T_ADDR_1_KeyUp(sender As Object, e As KeyEventArgs) Handles T_ADDR_1.KeyUp, T_ADDR_2.KeyUp, T_ADDR_3.KeyUp, T_ADDR_4.KeyUp, T_ADDR_5.KeyUp, T_ADDR_6.KeyUp, T_ADDR_7.KeyUp
        ' Blank lines still add their separating space, so "A", "" and "B" in the first three
        ' lines give "A  B" followed by four trailing spaces.
        T_ADDR.Text = T_ADDR_1.Text.Trim & " " & T_ADDR_2.Text.Trim & " " & T_ADDR_3.Text.Trim & " " & T_ADDR_4.Text.Trim & " " & T_ADDR_5.Text.Trim & " " & T_ADDR_6.Text.Trim & " " & T_ADDR_7.Text.Trim
    End Sub

    Public Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_DEL_ZONE.Click
        Try

            If sender Is Me.B_DEL_ZONE Then

                Dim myDialog As New DIALOG

                With myDialog
                    .Pro_ProcedureName = "AME_PRO_DIALOG_MT_DEL_ZONE"
                    .Pro_Param.Add(Me.T_DEL_ZONE.Text.Trim)
                    .Pro_Param.Add("TRUE")
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then

                        ' The first cell of the first selected row is taken as the zone id.
                        Dim selectedRow As DataGridViewRow = .dgv.SelectedRows(0)
                        Me.T_DEL_ZONE.Text = selectedRow.Cells(0).Value

                    End If
                    .Dispose()

                End With

            End If

        Catch ex As Exception
            Loading_Message(MSG_TYPE.ApplicationError, MSG_KEY.Exception, ex.Message)
        End Try
    End Sub
    Public Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles T_DEL_ZONE.KeyPress
        Try
            If e.KeyChar = Chr(Keys.Enter) Then
                Dim myDialog As New SHOW
                ' With TopLevel off, the popup can be placed inside this form's controls, just
                ' under the box and stretched to the form's right edge.
                myDialog.TopLevel = False
                myDialog.Pro_TextBox = CType(sender, System.Windows.Forms.TextBox)
                myDialog.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
                myDialog.Location = New Point(sender.Left, sender.Bottom - 1)
                myDialog.Width = Me.Right - sender.Left
                Dim dgv As CustomClass.CustomDataGridView = TryCast(myDialog.Controls("dgv"), CustomClass.CustomDataGridView)
                ' Each new popup instance gets its own set of handlers wired to this form.
                AddHandler myDialog.FormClosing, AddressOf Temp_Form_Closing
                AddHandler dgv.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler dgv.KeyDown, AddressOf Temp_GridView_KeyDown
                If sender Is Me.T_DEL_ZONE Then
                    CTRL = CTRL_KEYPRESS.T_CUS_ZONE
                    myDialog.Pro_ProcedureName = "AME_PRO_DIALOG_MT_DEL_ZONE"
                    myDialog.Pro_Param.Add(Me.T_DEL_ZONE.Text.Trim)
                    myDialog.Pro_Param.Add("TRUE")
                End If
                With myDialog
                    Me.Controls.Add(myDialog)
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    ' An empty result closes the popup with a warning, and a single row is picked
                    ' at once without waiting for the user.
                    Select Case .DGV.RowCount
                        Case 0
                            .Close()
                            Loading_Message(MSG_TYPE.Warning, MSG_KEY.NoRecord)
                        Case 1
                            DoubleClick_KeyPress(dgv)
                    End Select
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.ApplicationError, MSG_KEY.Exception, ex.Message)
        End Try
    End Sub
    Public Sub Temp_GridView_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Clicks on header cells report index -1 and are ignored.
        If Not e.RowIndex = -1 And Not e.ColumnIndex = -1 Then DoubleClick_KeyPress(sender)
    End Sub
    Public Sub Temp_GridView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter : DoubleClick_KeyPress(sender)
        End Select
    End Sub
    Public Sub Temp_Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' When the popup closes, focus goes back to the box that opened it.
        Select Case CTRL
            Case CTRL_KEYPRESS.T_CUS_ZONE : T_DEL_ZONE.Focus()
        End Select
    End Sub
    Public Sub DoubleClick_KeyPress(ByVal sender As Object)
        ' The popup is found by the control name "SHOW" among this form's controls.
        Dim popup As Form = TryCast(Me.Controls("SHOW"), Form)
        Dim dgv As CustomDataGridView = TryCast(sender, CustomDataGridView)
        If dgv.SelectedRows.Count > 0 Then
            Dim selectedRow As DataGridViewRow = dgv.SelectedRows(0)
            Select Case CTRL
                Case CTRL_KEYPRESS.T_CUS_ZONE : T_DEL_ZONE.Text = selectedRow.Cells(0).Value
            End Select
            popup.Close()
        End If
    End Sub

    Private WithEvents TXT_GRID As TextBox
    ''' <summary>
    ''' Holds the existing addresses, with the name in column index 1; when it is Nothing, both
    ''' duplicate checks are skipped.
    ''' </summary>
    Public Property DT_SHIP As DataTable
    ''' <summary>
    ''' True means a new address is being added, which selects the stricter duplicate check on OK.
    ''' </summary>
    Public Property AddedMode As Boolean

End Class
End Namespace
