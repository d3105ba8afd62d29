' The item master opens from the main window (CustomModule.F) with the options and types the database holds.
' SettingsTests and ShipAddressTests open the other three screens the same way.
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

End Class
