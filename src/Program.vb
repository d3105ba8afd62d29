Imports CustomClass.CustomModule

''' <summary>
''' Start of the program: sets the globals the screens read, then runs the MDI main window.
''' </summary>
Module Program
    Sub Main()
        ' Decimals of the system; 2 when the procedure returns no row.
        Login_SM = 2
        Dim dt As DataTable = GetProcedure("AME_PRO_LOAD_CUR_RATE_DEC", "P1", "DEC_FUN", "P2", "").Tables(0)
        If dt.Rows.Count > 0 Then Login_SM = dt.Rows(0)("int_price")
        P_DEC_PER_SYS = Login_SM

        dt = GetTable("ame_sys_config", "var_name", , {"var_id", "=", "LOT_NUMBER"})
        If dt.Rows.Count > 0 Then System_EnableLotNumber = ToBoolean(dt.Rows(0)(0))
        dt = GetTable("ame_sys_config", "var_desc", , {"var_id", "=", "DEFAULT_VAT", "AND", "var_name", "=", "TRUE"})
        If dt.Rows.Count > 0 Then System_DefaultVAT = ToDouble(dt.Rows(0)(0), P_DEC_PER_SYS)

        Application.EnableVisualStyles()
        F = New MAIN_MENU
        Application.Run(F)
    End Sub
End Module
