' Tests of the shared library CustomClass against the live database. Every test works on its own 'T2-' rows.
Imports CustomClass

Public Class LibraryTests
    Implements IDisposable

    ' Rows left by an earlier run go before each test; its own rows go after it, so other tests never see them.
    Sub New()
        Clean()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Clean()
    End Sub

    Private Shared Sub Clean()
        ' Every table these tests write to is cleared of T2 rows, with the extra prefix and right
        ' rows below.
        UI.Delete("T2-%", "sm_ite", "sm_ite_attr", "sm_ite_spec", "ame_mt_ite", "ame_mt_uom", "ame_mt_del_zone")
        UI.Sql("DELETE FROM ame_sys_prefix WHERE var_module_id LIKE 'T2-%'; DELETE FROM ame_sys_user_right WHERE var_form = 'T2-FORM'")
    End Sub

    <Fact>
    Sub ProceduresTakeParametersAndReturnEveryResultSet()
        UI.Sql("INSERT INTO sm_ite (var_id, var_name) VALUES ('T2-P1', 'T2 item');" &
               "INSERT INTO sm_ite_attr (var_id, var_key, var_value) VALUES ('T2-P1', 'Color', 'Red');" &
               "INSERT INTO ame_sys_prefix VALUES ('T2-PFX', 'T2-MOD', 'T2X', 7, 3, 0)")

        Dim ds = GetProcedure("AME_PRO_LOAD_MT_ITE_MAIN", "P1", "T2-P1", "P2", UID, "P3", "ITEM_MAIN_PAGINATION")
        ' The procedure returns six result sets; the item comes first and its attributes second.
        Assert.Equal(6, ds.Tables.Count)
        Assert.Equal("T2 item", CStr(ds.Tables(0).Rows(0)("var_name")))
        Assert.Equal("Red", CStr(ds.Tables(1).Rows(0)("var_value")))

        Assert.Equal("T2X007", CStr(GetFunction("AME_FUN_PREFIX_CUSTOM", "P1", "T2-PFX", "P2", "T2-MOD", "P3", 1)))
        Assert.Equal(8, CInt(UI.Scalar("SELECT int_next FROM ame_sys_prefix WHERE var_module_id = 'T2-PFX'")))

        ' The delete procedure removes the item and its attribute row, and the check below counts
        ' both tables.
        ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", "P1", "T2-P1", "P2", UID, "P3", "ITEM_MAIN_DELETE", "P4", "")
        Assert.Equal(0, CInt(UI.Scalar("SELECT (SELECT COUNT(*) FROM sm_ite WHERE var_id = 'T2-P1') + (SELECT COUNT(*) FROM sm_ite_attr WHERE var_id = 'T2-P1')")))
    End Sub

    <Fact>
    Sub TablesAreWrittenAndFilteredThroughParameters()
        ' Both call forms are shown: name/value pairs as separate arguments and as one array; the
        ' apostrophes in O'Brien and G'1 come back unchanged.
        InsertTable("sm_ite", "var_id", "T2-W1", "var_name", "O'Brien", "tin_inactive", 0)
        InsertTable("sm_ite", {"var_id", "T2-W2", "var_name", "Plain", "tin_inactive", 1})
        UpdateTable("sm_ite", {"var_id", "=", "T2-W1"}, "var_groupid", "G'1")
        UpdateTable("sm_ite", {"var_id", "=", "T2-W2"}, {"var_groupid", "G2"})
        Assert.Equal({"T2-W1|O'Brien|G'1|0", "T2-W2|Plain|G2|1"},
                     UI.Col("SELECT CONCAT_WS('|', var_id, var_name, var_groupid, tin_inactive) FROM sm_ite WHERE var_id LIKE 'T2-W%' ORDER BY var_id"))

        ' A condition is a flat array of column, operator, value triples joined by AND or OR; the
        ' third argument orders the rows.
        Assert.Equal({"T2-W2"}, UI.Col(GetTable("sm_ite", "var_id", "var_id", {"var_id", "LIKE", "T2-W%", "AND", "tin_inactive", "=", 1})))
        Assert.Equal({"T2-W1", "T2-W2"}, UI.Col(GetTable("sm_ite", "var_id", "var_id", {"var_name", "=", "O'Brien", "OR", "var_id", "=", "T2-W2"})))
    End Sub

    <Fact>
    Sub ExistAndMyPermissionWarnOnlyWhenTheyShould()
        ' @p0 is filled with the current user, giving that user the Modify right on T2-FORM only.
        UI.Sql("INSERT INTO sm_ite (var_id) VALUES ('T2-E1'); INSERT INTO ame_sys_user_right VALUES (@p0, 'T2-FORM', 'Modify')", UID)
        UI.Run(Sub()
            ' Two OKs are queued, one for each message box the checks below raise.
            UI.Answer("OK", "OK")
            ' With True the found row is reported to the user; with False it is found silently,
            ' and a missing row returns False with no message.
            Assert.True(Exist("sm_ite", "var_id", {"var_id", "=", "T2-E1"}, {"item", "T2-E1"}, True))
            Assert.Equal({"The item T2-E1 is already used."}, UI.Messages)
            Assert.True(Exist("sm_ite", "var_id", {"var_id", "=", "T2-E1"}, {"item", "T2-E1"}, False))
            Assert.False(Exist("sm_ite", "var_id", {"var_id", "=", "T2-E9"}, {"item", "T2-E9"}, True))
            Assert.Single(UI.Messages)

            ' MyPermission returns True when the right is missing and warns; the form name is
            ' upper-cased in the message.
            Assert.False(MyPermission(FrmRep.Form, Permission.Modify, "t2-form"))
            Assert.Single(UI.Messages)
            Assert.True(MyPermission(FrmRep.Form, Permission.Create, "t2-form"))
            Assert.Equal("You do not have the Create permission on T2-FORM.", UI.Messages.Last())
        End Sub)
    End Sub

    <Fact>
    Sub InvalidTextBoxDatabaseRefusesBlankUnknownAndInactiveEntries()
        UI.Sql("INSERT INTO ame_mt_uom VALUES ('T2-U1', 'T2 active', 0), ('T2-U2', 'T2 inactive', 1)")
        UI.Run(Sub()
            Dim tb As New TextBox
            Dim invalid = Function(text As String)
                tb.Text = text
                ' The condition checks the trimmed text and skips inactive units.
                Return InvalidTextBoxDatabase(tb, {"Unit"}, "ame_mt_uom", "var_id",
                                              "var_id", "=", tb.Text.Trim, "AND", "COALESCE(tin_inactive, 0)", "=", 0)
            End Function
            UI.Answer("OK", "OK", "OK")
            ' Blank, unknown and inactive entries are refused, each with its own message; the
            ' padded active id passes because it is trimmed.
            Assert.True(invalid(" "))
            Assert.True(invalid("T2-U9"))
            Assert.True(invalid("T2-U2"))
            Assert.False(invalid(" T2-U1 "))
            Assert.Equal({"Unit is required.", "The Unit T2-U9 does not exist.", "The Unit T2-U2 does not exist."}, UI.Messages)
        End Sub)
    End Sub

    <Fact>
    Sub NavigationMovesThroughTheRowsStopsAtTheEndsAndLandsOnAKey()
        UI.Sql("INSERT INTO ame_mt_ite (var_id, var_name, tin_inactive) VALUES ('T2-N1', 'One', 0), ('T2-N2', 'Two', 1), ('T2-N3', 'Three', 0)")
        Dim id As New TextBox, name As New TextBox, inactive As New CheckBox
        Dim controls() As Object = {id, name, inactive}
        Dim where() As Object = {"var_id", "LIKE", "T2-N%"}
        ' Slot 90 of ARR_INDEX holds the position; it is set to -1 first so the first MOVE_N lands
        ' on the first row.
        Const fields = "var_id, var_name, tin_inactive", pos = 90
        Dim shown = Function() id.Text & "|" & name.Text & "|" & inactive.Checked
        ARR_INDEX(pos) = -1

        MOVE_N("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N1|One|False", shown())
        ' Previous on the first row stays there, as Next does on the last row below.
        MOVE_P("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N1|One|False", shown())
        MOVE_N("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N2|Two|True", shown())
        MOVE_F("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N1|One|False", shown())
        MOVE_L("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N3|Three|False", shown())
        MOVE_N("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N3|Three|False", shown())
        MOVE_P("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N2|Two|True", shown())

        ' Seeding the slot with INDEX_NUM for T2-N2 makes the following MOVE_N land on T2-N2
        ' itself.
        ARR_INDEX(pos) = INDEX_NUM("ame_mt_ite", "T2-N2", "var_id LIKE 'T2-N%'")
        MOVE_N("ame_mt_ite", fields, "var_id", pos, controls, where) : Assert.Equal("T2-N2|Two|True", shown())
    End Sub

    <Fact>
    Sub AdaptersWriteAddedRowsBack()
        Dim ds As DataSet = Nothing
        Dim da = CustomModule.MySqlDataAdapter({"sm_ite_attr", "sm_ite_spec"}, "T2", {"var_id = @var_id"}, ds)
        ds.Tables(1).Rows.Add("T2-A1", "Length", "5")
        ds.Tables(1).Rows.Add("T2-A1", "Width", "3")
        ' The command builder hooks into the second adapter and generates the INSERT from its
        ' SELECT, so it must exist before Update writes the two added rows.
        Dim cb As New MySql.Data.MySqlClient.MySqlCommandBuilder(da(1))
        da(1).Update(ds.Tables(1))
        Assert.Equal({"Length=5", "Width=3"},
                     UI.Col("SELECT CONCAT(var_key, '=', var_value) FROM sm_ite_spec WHERE var_id = 'T2-A1' ORDER BY int_id"))
    End Sub

    <Fact>
    Sub LookupsListTheProcedureRowsAndDialogReturnsThePickedRow()
        UI.Sql("INSERT INTO ame_mt_del_zone VALUES ('T2-Z1', 'T2 one', 0), ('T2-Z2', 'T2 two', 0), ('T2-Z3', 'T2 three', 1)")
        UI.Run(Sub()
            Dim pick = Function(act As Action(Of DIALOG))
                Dim d As New DIALOG With {.Pro_ProcedureName = "AME_PRO_DIALOG_MT_DEL_ZONE"}
                ' Only two zones come back for "T2-Z" and "TRUE": T2-Z3, the inactive one, is left
                ' out.
                d.Pro_Param.Add("T2-Z") : d.Pro_Param.Add("TRUE")
                UI.OnDialog(Of DIALOG)(act)
                ' If the first handler leaves the dialog open, this one cancels it, so ShowDialog
                ' returns and the assertion fails instead of the test hanging.
                UI.OnDialog(Of DIALOG)(Sub(open) open.DialogResult = DialogResult.Cancel) ' still open: no hang
                Dim result = d.ShowDialog()
                ' Handlers left over from this round are dropped before the next pick queues its
                ' own.
                UI.Dialogs.Clear()
                Assert.Equal(DialogResult.OK, result)
                Assert.Equal(2, d.dgv.Rows.Count)
                Return CStr(d.dgv.SelectedRows(0).Cells(0).Value)
            End Function
            ' Double-click on the second row, while the first is current.
            Assert.Equal("T2-Z2", pick(Sub(d) UI.Raise(d.dgv, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 1))))
            ' Enter on the current (second) row.
            Assert.Equal("T2-Z2", pick(Sub(d)
                d.dgv.CurrentCell = d.dgv.Rows(1).Cells(0)
                UI.Raise(d, "ProcessCmdKey", New Message(), Keys.Enter)
            End Sub))

            ' The SHOW control is not a top-level window, so it is placed in a visible host form
            ' before it loads its rows.
            Dim host As New Form
            host.Show()
            Dim s As New SHOW With {.TopLevel = False, .Pro_ProcedureName = "AME_PRO_DIALOG_MT_DEL_ZONE"}
            s.Pro_Param.Add("T2-Z") : s.Pro_Param.Add("TRUE")
            host.Controls.Add(s)
            s.Show()
            Dim grid = TryCast(s.Controls("dgv"), CustomDataGridView)
            Assert.Equal({"T2-Z1", "T2-Z2"}, UI.Col(grid))
        End Sub)
    End Sub
End Class
