' Issue 3: each screen opens from the main window (CustomModule.F) and shows what the database holds.
Imports CustomClass.CustomModule

Public Class ScreenTests

    <Fact>
    Sub ItemMasterShowsEveryOptionAndType()
        UI.Run(Sub()
            Dim ite = UI.ItemMaster()
            Assert.IsType(Of MT.MT_ITE_MAIN)(ite)
            Assert.True(ite.Visible)
            For Each r As DataRow In UI.Sql("SELECT tin_id, var_name FROM sm_opt").Rows
                Assert.Equal(CStr(r(1)), UI.Ctl(Of Label)(ite, "L_" & r(0)).Text)
                Assert.True(UI.Ctl(Of ComboBox)(ite, "C_OPT_" & r(0)).Visible)
                Assert.Equal("Add", UI.Ctl(Of LinkLabel)(ite, "LL_" & r(0)).Text)
            Next
            For Each r As DataRow In UI.Sql("SELECT tin_id, var_name FROM sm_typ").Rows
                Assert.Equal(CStr(r(1)), UI.Ctl(Of CheckBox)(ite, "K_TYP_" & r(0)).Text)
            Next
            Assert.Equal("Color", ite.Controls.Find("L_1", True).Single().Text)
            Assert.Equal("Raw Material", ite.Controls.Find("K_TYP_12", True).Single().Text)

            ' A second click brings the open window to the front instead of opening another.
            UI.Click(F, "M_ITE_MAIN")
            Assert.Same(ite, F.MdiChildren.Single())
        End Sub)
    End Sub

    <Fact>
    Sub AdvancedSettingShowsTheStoredFlags()
        UI.Sql("UPDATE ame_sys_config SET var_name = 'TRUE' WHERE var_id = 'CLASS'; UPDATE ame_sys_config SET var_name = 'FALSE' WHERE var_id = 'ISSUE'")
        Try
            Dim cla As Boolean = False, iss As Boolean = True
            UI.Run(Sub()
                UI.Start()
                UI.OnDialog(Of MT.FL_SET)(Sub(d)
                    cla = UI.Ctl(Of CheckBox)(d, "K_CLA").Checked
                    iss = UI.Ctl(Of CheckBox)(d, "K_ISS").Checked
                    d.Close()
                End Sub)
                UI.Click(F, "M_FL_SET")
            End Sub)
            Assert.True(cla)
            Assert.False(iss)
        Finally
            UI.Sql("UPDATE ame_sys_config SET var_name = 'FALSE' WHERE var_id = 'CLASS'")
        End Try
    End Sub

    <Fact>
    Sub GeneralSettingListsTheCostTypes()
        UI.Sql("DELETE FROM ame_sys_add_cost WHERE var_id = 9301; INSERT INTO ame_sys_add_cost VALUES (9301, 'T3 Handling', 'T3 row', 'COGS-1')")
        Try
            Dim shown As String() = Nothing
            UI.Run(Sub()
                UI.Start()
                UI.OnDialog(Of MT.FL_COST_SET)(Sub(d)
                    shown = UI.Ctl(Of DataGridView)(d, "DGV2").Rows.Cast(Of DataGridViewRow)() _
                        .Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
                    d.Close()
                End Sub)
                UI.Click(F, "M_FL_COST_SET")
            End Sub)
            Dim stored = UI.Col("SELECT var_name FROM ame_sys_add_cost ORDER BY var_id")
            Assert.Contains("T3 Handling", stored)
            Assert.Equal(stored, shown)
        Finally
            UI.Sql("DELETE FROM ame_sys_add_cost WHERE var_id = 9301")
        End Try
    End Sub

End Class
