' Edits a set of general settings flags in a modal dialog. The constructor reads the flags from a
' stored procedure into check boxes, the user toggles them, and saving writes every flag back
' through another procedure. An Edited flag is raised only by user-focused changes and cleared
' once a save goes through; it links the change handlers to the closing prompt, whose Yes answer
' runs the same save as the OK button. Multi-currency works as a one-way switch: once loaded as
' on, its check box is locked, and turning it on requires a home currency that is validated and
' marked as default on save.
Imports System.ComponentModel
Imports CustomClass
Namespace MT
Public Class FL_SET
    ''' <summary>
    ''' True after the user changes a flag or text through a focused control. It is reset only in
    ''' MyInsert_Detail after the configuration procedure has run, so a refused or failed save
    ''' leaves it True.
    ''' </summary>
    Dim Edited As Boolean
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Only the third result set (index 2) is read; each row pairs a var_id key with a
            ' var_name value that ToBoolean turns into a check state.
            Dim ds As DataSet = GetProcedure("AME_PRO_LOAD_MT_GEN_SET")
            If ds.Tables(2).Rows.Count > 0 Then
                ds.Tables(2).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r)
                                                                      ' Keys are upper-cased before matching, so stored
                                                                      ' case does not matter; unknown keys are ignored,
                                                                      ' and a flag with no row keeps its designer default.
                                                                      ' The controls are not focused at this point, so
                                                                      ' these assignments do not set Edited.
                                                                      Select Case UCase(r!var_id)
                                                                          Case "TAX_BF_DISC"
                                                                              K_TAX.Checked = ToBoolean(r!var_name)
                                                                          Case "POST_ONE_TIME"
                                                                              K_POST.Checked = ToBoolean(r!var_name)
                                                                          Case "STOCK_NEGATIVE"
                                                                              K_NEG.Checked = ToBoolean(r!var_name)
                                                                          Case "RECEIVE"
                                                                              K_REC.Checked = ToBoolean(r!var_name)
                                                                          Case "ISSUE"
                                                                              K_ISS.Checked = ToBoolean(r!var_name)
                                                                          Case "CLASS"
                                                                              K_CLA.Checked = ToBoolean(r!var_name)
                                                                          Case "MULTI_CURRENCY"
                                                                              K_CUR.Checked = ToBoolean(r!var_name)
                                                                          Case "LOT_NUMBER"
                                                                              K_LOT.Checked = ToBoolean(r!var_name)
                                                                          Case "DEFAULT_VAT"
                                                                              K_VAT.Checked = ToBoolean(r!var_name)
                                                                          Case "USAGE_SAVE"
                                                                              K_USAGE_SAVE.Checked = ToBoolean(r!var_name)
                                                                          Case "USAGE_POST"
                                                                              K_USAGE_POST.Checked = ToBoolean(r!var_name)
                                                                          Case "PURCHASE_SAVE"
                                                                              K_PURCHASE_SAVE.Checked = ToBoolean(r!var_name)
                                                                          Case "PURCHASE_POST"
                                                                              K_PURCHASE_POST.Checked = ToBoolean(r!var_name)
                                                                      End Select
                                                                  End Sub)
                ' When multi-currency is already on, the check box is disabled and the picker
                ' hidden, leaving only the label naming the currency whose tin_default is 1. If
                ' the result set has no rows, this block is skipped and the currency controls keep
                ' their designer state.
                If K_CUR.Checked Then
                    Dim dtM_CUR As DataTable = GetTable("ame_mt_cur T1", "CONCAT(T1.var_name, ' (', T1.var_id, ')')", , {"tin_default", "=", 1})
                    If dtM_CUR.Rows.Count > 0 Then
                        L_CUR.Text = "Your home currency is: " & dtM_CUR.Rows(0)(0)
                    End If
                    K_CUR.Enabled = False
                    VisibleCtrl(False, T_CUR, B_CUR)
                Else
                    ' With multi-currency off, the picker stays disabled until the user ticks
                    ' K_CUR and confirms the warning.
                    EnableCtrl(False, L_CUR, T_CUR, B_CUR)
                End If
            End If
        Catch ex As Exception
            ' Load errors are only displayed; the form still opens with whatever flags were set
            ' before the failure.
            Loading_Message(MSG_TYPE.Err, MSG_KEY.Error, ex.Message)
        End Try
    End Sub
    Sub MyInsert_Detail()
        Try
            ' DialogResult stays None (B_OK closes the dialog only through the OK set after saving).
            ' This keeps the form open and saves nothing.
            If MyPermission(FrmRep.Form, Permission.Edit, UCase(Name)) Then
                DialogResult = DialogResult.None : Exit Sub
            End If
            ' K_CUR checked and still enabled means it is being turned on in this session, since a
            ' loaded "on" state disables it. Only then must T_CUR name an active currency; an
            ' invalid entry returns focus to the box and aborts before anything is written.
            If K_CUR.Checked And K_CUR.Enabled = True Then
                If InvalidTextBoxDatabase(T_CUR, {"Currency"}, "ame_mt_cur", "var_id", {"var_id", "=", T_CUR.Text.Trim, "AND", "tin_inactive", "=", 0}) Then
                    T_CUR.Focus() : Exit Sub
                End If
            End If
            ' Every flag is sent as "TRUE" or "FALSE" under its parameter name, so each save
            ' writes the whole set, not just the changed flags.
            ExecuteProcedue("AME_PRO_EXE_CONFIG_ADV", "P2", If(K_TAX.Checked, "TRUE", "FALSE"), "P3", If(K_POST.Checked, "TRUE", "FALSE"), "P4", If(K_NEG.Checked, "TRUE", "FALSE"), "P5", If(K_REC.Checked, "TRUE", "FALSE"), "P6", If(K_ISS.Checked, "TRUE", "FALSE"), "P7", If(K_CLA.Checked, "TRUE", "FALSE"), "P8", If(K_CUR.Checked, "TRUE", "FALSE"), "P13", If(K_LOT.Checked, "TRUE", "FALSE"), "P14", If(K_VAT.Checked, "TRUE", "FALSE"), "P15", If(K_USAGE_SAVE.Checked, "TRUE", "FALSE"), "P16", If(K_USAGE_POST.Checked, "TRUE", "FALSE"), "P17", If(K_PURCHASE_SAVE.Checked, "TRUE", "FALSE"), "P18", If(K_PURCHASE_POST.Checked, "TRUE", "FALSE"))
            ' If the DEFAULT_VAT row's var_name is "TRUE", var_desc is parsed with P_DEC_PER_SYS.
            ' If the flag was just turned off, no row matches and System_DefaultVAT becomes 0.
            Dim dt As DataTable = GetTable("ame_sys_config", "var_desc", , {"var_id", "=", "DEFAULT_VAT", "AND", "var_name", "=", "TRUE"})
            If dt.Rows.Count > 0 Then
                System_DefaultVAT = ToDouble(dt.Rows(0)(0), P_DEC_PER_SYS)
            Else
                System_DefaultVAT = 0
            End If

            Loading_Message(MSG_TYPE.Information, MSG_KEY.Enhance)
            ' The lot-number flag goes to the global and to an already open MT_ITE form, so its
            ' K_LOT box updates without reopening that form.
            System_EnableLotNumber = K_LOT.Checked
            Dim ItemForm As Form = GetChild("MT_ITE", "MT_ITE")
            If Not IsNothing(ItemForm) Then
                With CType(ItemForm, MT_ITE)
                    .K_LOT.Visible = System_EnableLotNumber
                End With
            End If
            ' Cleared before the currency step, so the steps below run with Edited False; a
            ' failure earlier in the Try leaves it True.
            Edited = False

            If K_CUR.Checked And K_CUR.Enabled = True Then
                ' Marks the chosen currency with tin_default = 1, the row the constructor reads
                ' for its label on the next load.
                UpdateTable("ame_mt_cur", {"var_id", "=", T_CUR.Text.Trim}, {"tin_default", 1})
                ' Dispose, not Close: Mono ignores Close on the children this modal dialog has disabled.
                For Each Child As Form In F.MdiChildren : Child.Dispose() : Next
            End If
            ' OK closes the dialog only after a save: Mono raises FormClosing as soon as DialogResult is set.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Err, MSG_KEY.Error, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Yes saves through the OK button (a refused save keeps the form open), Cancel keeps the form open, and No closes without saving.
    ''' </summary>
    Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' After Yes, e.Cancel takes the value of Edited, which is still True when the save was
        ' refused, invalid or failed, so the form stays open in those cases. Cancel always keeps
        ' the form open, and No lets it close with changes discarded.
        If Edited Then
            Select Case MsgBox("Do you want to save your changes?", vbYesNoCancel + vbQuestion, AppMsg)
                Case MsgBoxResult.Yes
                    B_OK.PerformClick() : e.Cancel = Edited
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Sub K_TAX_CheckedChanged(sender As Object, e As EventArgs) Handles K_TAX.CheckedChanged,
                                                                       K_POST.CheckedChanged,
                                                                       K_NEG.CheckedChanged,
                                                                       K_REC.CheckedChanged,
                                                                       K_ISS.CheckedChanged,
                                                                       K_CLA.CheckedChanged,
                                                                       K_CUR.CheckedChanged,
                                                                       K_LOT.CheckedChanged,
                                                                       K_VAT.CheckedChanged,
                                                                       K_USAGE_SAVE.CheckedChanged,
                                                                       K_USAGE_POST.CheckedChanged,
                                                                       K_PURCHASE_SAVE.CheckedChanged,
                                                                       K_PURCHASE_POST.CheckedChanged
        ' sender is Object, so Focused and Checked are resolved late-bound; the Focused test
        ' ignores programmatic changes such as those made during loading.
        If sender.Focused Then
            Edited = True
            If sender Is K_CUR Then
                If sender.Checked = True Then
                    ' Declining the warning unchecks K_CUR while it still has focus. That
                    ' re-enters this handler through the unchecked branch below, which clears and
                    ' disables the currency controls.
                    If MsgBox("You're about to turn on multiple currencies." & vbNewLine &
                              vbNewLine & "Important:" & vbNewLine & "1. If you haven’t backed up your database recently, we recommend you click No and create a backup before turning on multiple currencies." & vbNewLine &
                              vbNewLine & "2. Once you turn on multiple currencies, it can’t be turned off." & vbNewLine &
                              vbNewLine + "Are you ready to turn on multiple currencies for this database?", MsgBoxStyle.Critical + vbYesNo + MsgBoxStyle.Question + vbDefaultButton2, AppMsg) = vbYes Then
                        EnableCtrl(True, L_CUR, T_CUR, B_CUR)
                        ' T_CUR is pre-filled with "USD" only when that id exists in ame_mt_cur;
                        ' otherwise it stays empty and the save validation requires a pick.
                        Dim dtM_CUR As DataTable = GetTable("ame_mt_cur T1", "T1.var_id", , {"var_id", "=", "USD"})
                        If dtM_CUR.Rows.Count > 0 Then T_CUR.Text = dtM_CUR.Rows(0)(0)
                    Else
                        K_CUR.Checked = False
                    End If
                Else
                    T_CUR.Text = ""
                    EnableCtrl(False, L_CUR, T_CUR, B_CUR)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same focus test as the check boxes: only typing by the user marks the form as edited.
    ''' </summary>
    Sub T_PATH_TextChanged(sender As Object, e As EventArgs)
        If sender.Focused Then Edited = True
    End Sub

    Sub B_OK_Click(sender As Object, e As EventArgs) Handles B_OK.Click
        ' B_OK runs the save, which sets DialogResult itself; any other sender closes the form and
        ' goes through FormClosing.
        If sender Is B_OK Then
            MyInsert_Detail()
        Else
            Me.Close()
        End If
    End Sub

    Sub Button_Click(sender As Object, e As EventArgs) Handles B_CUR.Click
        Try
            If sender Is B_CUR Then
                ' The dialog is filled from AME_PRO_DIALOG_MT_CUR with the current text and "TRUE"
                ' as parameters; on OK, the first cell of the first selected row becomes T_CUR. If
                ' no row is selected, SelectedRows(0) throws and the error is shown through
                ' Loading_Message.
                Dim D As New DIALOG
                With D
                    .Pro_ProcedureName = "AME_PRO_DIALOG_MT_CUR"
                    .Pro_Param.Add(T_CUR.Text.Trim)
                    .Pro_Param.Add("TRUE")
                    If .ShowDialog = DialogResult.OK Then
                        With .dgv.SelectedRows(0)
                            T_CUR.Text = .Cells(0).Value
                        End With
                    End If
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Err, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
    End Sub
End Class
End Namespace
