Imports CustomClass.CustomModule

''' <summary>
''' The MDI main window (CustomModule.F): each menu item opens one screen of the module.
''' </summary>
Public Class MAIN_MENU

    ''' <summary>
    ''' The shipping addresses accepted so far; column 1 is the address name, as MT_SHIP_ADDR reads it.
    ''' </summary>
    Public DT_SHIP As DataTable

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        DT_SHIP = New DataTable
        DT_SHIP.Columns.Add("var_id", GetType(Integer))
        DT_SHIP.Columns.Add("var_name", GetType(String))
        DT_SHIP.Columns.Add("var_addr", GetType(String))
        DT_SHIP.Columns.Add("var_del_zone", GetType(String))
    End Sub

    Sub Event_MenuClick(sender As Object, e As EventArgs) Handles M_ITE_MAIN.Click, M_FL_SET.Click, M_FL_COST_SET.Click, M_SHIP_ADDR.Click
        If sender Is M_ITE_MAIN Then
            ' An Item Master that is already open is brought to the front instead of opening a second one.
            Dim co As Form = GetChild("MT_ITE_MAIN", "MT_ITE_MAIN")
            If IsNothing(co) Then
                co = New MT.MT_ITE_MAIN
                co.MdiParent = Me
            End If
            co.Show()
            co.BringToFront()
        ElseIf sender Is M_FL_SET Then
            Using frm As New MT.FL_SET
                frm.ShowDialog()
            End Using
        ElseIf sender Is M_FL_COST_SET Then
            Using frm As New MT.FL_COST_SET
                frm.ShowDialog()
            End Using
        ElseIf sender Is M_SHIP_ADDR Then
            Using frm As New MT.MT_SHIP_ADDR
                frm.AddedMode = True
                frm.DT_SHIP = DT_SHIP
                If frm.ShowDialog() = DialogResult.OK Then
                    DT_SHIP.Rows.Add(DT_SHIP.Rows.Count + 1, frm.T_ADDR_NAME.Text.Trim, frm.T_ADDR.Text.Trim, frm.T_DEL_ZONE.Text.Trim)
                End If
            End Using
        End If
    End Sub

End Class
