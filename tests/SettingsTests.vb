' Advanced Setting (FL_SET) and General Setting (FL_COST_SET), opened from the main window's menu.
' Own rows: cost types 801/802 (accounts COGS-801/802), currencies T8A (active) and T8I (inactive); flags reset to FALSE.
Imports CustomClass

''' <summary>
''' xUnit builds a new instance for each test, so the constructor's rows and Dispose's reset bracket
''' every test in this class.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Flags(i) is the config row shown by check box Boxes(i); Stored() reads in this order, so
    ''' index 6 is MULTI_CURRENCY (K_CUR), 7 LOT_NUMBER (K_LOT) and 8 DEFAULT_VAT (K_VAT).
    ''' </summary>
    Private Shared ReadOnly Flags As String() = {"TAX_BF_DISC", "POST_ONE_TIME", "STOCK_NEGATIVE", "RECEIVE", "ISSUE", "CLASS",
        "MULTI_CURRENCY", "LOT_NUMBER", "DEFAULT_VAT", "USAGE_SAVE", "USAGE_POST", "PURCHASE_SAVE", "PURCHASE_POST"}
    ''' <summary>
    ''' Thirteen boxes, matched to Flags by index; reordering one array without the other breaks
    ''' every index the tests use.
    ''' </summary>
    Private Shared ReadOnly Boxes As String() = {"K_TAX", "K_POST", "K_NEG", "K_REC", "K_ISS", "K_CLA",
        "K_CUR", "K_LOT", "K_VAT", "K_USAGE_SAVE", "K_USAGE_POST", "K_PURCHASE_SAVE", "K_PURCHASE_POST"}

    ''' <summary>
    ''' Dispose runs first so rows left by an interrupted run are removed before the same ids are
    ''' inserted again.
    ''' </summary>
    Sub New()
        Dispose()
        ' Each cost type gets an account named "Additional Costing: " plus its name, keyed
        ' COGS-<id>, the pairing Cost() joins on; USD uses INSERT IGNORE so an existing row is
        ' kept, and it is the currency the multiple-currency test expects prefilled.
        UI.Sql("INSERT INTO ame_sys_add_cost VALUES (801, 'T8 Freight', 'd1', 'COGS-801'), (802, 'T8 Duty', 'd2', 'COGS-802');" &
               "INSERT INTO ame_sys_def_acc VALUES ('COGS-801', 'Additional Costing: T8 Freight'), ('COGS-802', 'Additional Costing: T8 Duty');" &
               "INSERT INTO ame_mt_cur VALUES ('T8A', 'T8 Active', 0, 0), ('T8I', 'T8 Inactive', 1, 0); INSERT IGNORE INTO ame_mt_cur VALUES ('USD', 'US Dollar', 0, 0)")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' The ids 800-899, COGS-8__ (one character per underscore) and T8% cover exactly this
        ' class's rows; all 13 flags go back to FALSE through FIND_IN_SET on the comma-joined
        ' Flags (@p1), no currency stays default, and the rights the refusal tests delete are
        ' granted again to UID (@p0).
        UI.Sql("DELETE FROM ame_sys_add_cost WHERE var_id BETWEEN 800 AND 899; DELETE FROM ame_sys_def_acc WHERE var_id LIKE 'COGS-8__';" &
               "DELETE FROM ame_mt_cur WHERE var_id LIKE 'T8%'; UPDATE ame_mt_cur SET tin_default = 0;" &
               "UPDATE ame_sys_config SET var_name = 'FALSE' WHERE FIND_IN_SET(var_id, @p1); UPDATE ame_sys_config SET var_desc = '10' WHERE var_id = 'DEFAULT_VAT';" &
               "INSERT IGNORE INTO ame_sys_user_right VALUES (@p0, 'FL_SET', 'Edit'), (@p0, 'FL_COST_SET', 'Add')", UID, String.Join(",", Flags))
        ' Saving with OK sets these shared values, so they are reset or the next test would start
        ' from the last one's VAT and lot setting.
        System_DefaultVAT = 0 : System_EnableLotNumber = False
    End Sub

    ' The stored flags, "TRUE"/"FALSE" in Flags order.
    Private Shared Function Stored() As String()
        ' One query per flag, giving 13 strings in Flags order to compare with the boxes.
        Return Flags.Select(Function(k) CStr(UI.Scalar("SELECT var_name FROM ame_sys_config WHERE var_id = @p0", k))).ToArray()
    End Function

    ' "<type name>|<account name>" of a cost type.
    Private Shared Function Cost(id As Integer) As String
        ' The account is found from the type id, so 801 joins COGS-801 and gives "T8
        ' Freight|Additional Costing: T8 Freight".
        Return CStr(UI.Scalar("SELECT CONCAT(c.var_name, '|', a.var_name) FROM ame_sys_add_cost c JOIN ame_sys_def_acc a ON a.var_id = CONCAT('COGS-', c.var_id) WHERE c.var_id = @p0", id))
    End Function

    ' A user's click on a check box: it takes the focus, then changes.
    Private Shared Sub Tick(f As Form, name As String, value As Boolean)
        Dim k = UI.Ctl(Of CheckBox)(f, name)
        k.Focus()
        ' Setting Checked to the value it already has raises no change, so ticking a box that is
        ' already ticked does nothing.
        k.Checked = value
    End Sub

    Private Shared Sub Rename(d As Form, id As Integer, name As String)
        ' Column 0 holds the type id and column 1 the name; Single throws unless exactly one row
        ' has the id.
        UI.Ctl(Of DataGridView)(d, "DGV2").Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = id).Cells(1).Value = name
    End Sub

    ' Opens the screen from the main window's menu and runs act on it once it is up. A screen act leaves open is closed with "No".
    Private Shared Sub Open(Of T As Form)(menu As String, act As Action(Of T))
        ' The handler is queued before the click because the screen appears during it; the Finally
        ' answers the save question "No" and closes, so even a failing act ends the screen without
        ' saving.
        UI.OnDialog(Of T)(Sub(d)
            Try
                act(d)
            Finally
                ' UI.Answer replaces any answers act left queued.
                If d.Visible AndAlso d.DialogResult = DialogResult.None Then UI.Answer("No") : d.Close()
            End Try
        End Sub)
        UI.Click(F, menu)
    End Sub

    <Fact>
    Sub AdvancedSettingShowsTheStoredFlags()
        ' Five flags set; the count check below catches a box that reads a different row.
        UI.Sql("UPDATE ame_sys_config SET var_name = 'TRUE' WHERE var_id IN ('POST_ONE_TIME', 'RECEIVE', 'LOT_NUMBER', 'USAGE_SAVE', 'PURCHASE_POST')")
        Dim shown As String() = Nothing
        UI.Run(Sub()
            UI.Start()
            ' Checked.ToString() gives "True"/"False"; UCase turns it into the stored
            ' "TRUE"/"FALSE".
            Open(Of MT.FL_SET)("M_FL_SET", Sub(d) shown = Boxes.Select(Function(b) UCase(UI.Ctl(Of CheckBox)(d, b).Checked.ToString())).ToArray())
        End Sub)
        Assert.Equal(Stored(), shown)
        Assert.Equal(5, shown.Count(Function(v) v = "TRUE"))
    End Sub

    <Fact>
    Sub AdvancedSettingOkStoresEveryFlagVatAndLotNumber()
        ' With K_VAT ticked, OK reads this value, so System_DefaultVAT becomes 12.5; unticked
        ' gives 0.
        UI.Sql("UPDATE ame_sys_config SET var_desc = '12.5' WHERE var_id = 'DEFAULT_VAT'")
        ' Index 6 (K_CUR) is False, so the multiple-currency warning never appears here.
        Dim a = {True, False, True, False, True, False, False, True, True, False, True, False, True}
        UI.Run(Sub()
            UI.Start()
            ' An open item screen shows whether its K_LOT follows the lot-number flag right after
            ' saving.
            Dim ite As New MT.MT_ITE With {.MdiParent = F}
            ite.Show()
            ' The pattern, then its opposite (multiple currency stays off).
            For Each p In {a, a.Select(Function(v, i) i <> 6 And Not v).ToArray()}
                Open(Of MT.FL_SET)("M_FL_SET", Sub(d)
                    For i = 0 To 12 : Tick(d, Boxes(i), p(i)) : Next
                    UI.Click(d, "B_OK")
                End Sub)
                Assert.Equal(p.Select(Function(v) UCase(v.ToString())), Stored())
                Assert.Equal(If(p(8), 12.5, 0), System_DefaultVAT)
                Assert.Equal(p(7), System_EnableLotNumber)
                Assert.Equal(p(7), ite.K_LOT.Visible)
            Next
            ' One confirmation per save and no other message.
            Assert.Equal({"The settings have been saved.", "The settings have been saved."}, UI.Messages)
        End Sub)
    End Sub

    <Fact>
    Sub MultipleCurrencyWarnsAndStoresTheHomeCurrency()
        UI.Run(Sub()
            UI.Start()
            ' One item screen is open here; after the save below the main window has no child
            ' screens left.
            UI.Click(F, "M_ITE_MAIN")
            Assert.Single(F.MdiChildren)
            Open(Of MT.FL_SET)("M_FL_SET", Sub(d)
                Dim t = UI.Ctl(Of TextBox)(d, "T_CUR")
                ' Answering No to the warning leaves the box unticked and T_CUR disabled; the
                ' second tick is answered Yes.
                UI.Answer("No")
                Tick(d, "K_CUR", True)
                Assert.StartsWith("You're about to turn on multiple currencies.", UI.Messages.Single())
                ' Or makes this fail if either the box is ticked or the text box is enabled.
                Assert.False(UI.Ctl(Of CheckBox)(d, "K_CUR").Checked Or t.Enabled)
                UI.Answer("Yes")
                Tick(d, "K_CUR", True)
                Assert.True(t.Enabled)
                Assert.Equal("USD", t.Text)
                ' The look-up lists active currencies matching the box; the user picks T8A.
                t.Text = "T8"
                ' Queued before B_CUR opens the look-up: it selects the row whose first cell is
                ' T8A and closes with OK.
                UI.OnDialog(Of DIALOG)(Sub(l)
                    l.dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = "T8A").Selected = True
                    l.DialogResult = DialogResult.OK
                End Sub)
                UI.Click(d, "B_CUR")
                Assert.Equal("T8A", t.Text)
                UI.Click(d, "B_OK")
            End Sub)
            Assert.Empty(F.MdiChildren)
            Open(Of MT.FL_SET)("M_FL_SET", Sub(d)
                ' Once a home currency is stored, K_CUR can no longer be changed and T_CUR is
                ' hidden.
                Assert.False(UI.Ctl(Of CheckBox)(d, "K_CUR").Enabled Or UI.Ctl(Of TextBox)(d, "T_CUR").Visible)
                Assert.Equal("Your home currency is: T8 Active (T8A)", UI.Ctl(Of Label)(d, "L_CUR").Text)
            End Sub)
        End Sub)
        Assert.Equal("TRUE", Stored()(6))
        ' GROUP_CONCAT returning just "T8A" shows it is the only default currency.
        Assert.Equal("T8A", CStr(UI.Scalar("SELECT GROUP_CONCAT(var_id) FROM ame_mt_cur WHERE tin_default = 1")))
    End Sub

    <Fact>
    Sub AdvancedSettingRefusesWithoutEditRightAndWithUnknownOrInactiveCurrency()
        ' Without Edit, OK is refused; the right is granted again mid-screen and checked anew on
        ' the next OK.
        UI.Sql("DELETE FROM ame_sys_user_right WHERE var_uid = @p0 AND var_form = 'FL_SET' AND var_permission = 'Edit'", UID)
        UI.Run(Sub()
            UI.Start()
            Open(Of MT.FL_SET)("M_FL_SET", Sub(d)
                Tick(d, "K_TAX", True)
                UI.Click(d, "B_OK")
                Assert.Equal({"You do not have the Edit permission on FL_SET."}, UI.Messages)
                Assert.True(d.Visible And d.DialogResult = DialogResult.None)
                UI.Sql("INSERT INTO ame_sys_user_right VALUES (@p0, 'FL_SET', 'Edit')", UID)
                UI.Answer("Yes")
                Tick(d, "K_CUR", True)
                ' T8X is not in the table and T8I is inactive; both give the same refusal and the
                ' screen stays open.
                For Each c In {"T8X", "T8I"}
                    UI.Ctl(Of TextBox)(d, "T_CUR").Text = c
                    UI.Click(d, "B_OK")
                    Assert.Equal("The Currency " & c & " does not exist.", UI.Messages.Last())
                    Assert.True(d.Visible And d.DialogResult = DialogResult.None)
                Next
                ' Yes on closing, with the currency refused, keeps the form open.
                UI.Answer("Yes", "OK")
                UI.Click(d, "B_CANCEL")
                Assert.Equal("The Currency T8I does not exist.", UI.Messages.Last())
                Assert.True(d.Visible And d.DialogResult = DialogResult.None)
            End Sub)
        End Sub)
        ' K_TAX was never saved, so every flag is still FALSE.
        Assert.DoesNotContain("TRUE", Stored())
        Assert.Equal(0, CInt(UI.Scalar("SELECT COUNT(*) FROM ame_mt_cur WHERE tin_default = 1")))
    End Sub

    <Fact>
    Sub AdvancedSettingAsksToSaveOnClose()
        UI.Run(Sub()
            UI.Start()
            ' Cancel keeps the screen open, and Open then closes it with No, unsaved; No closes
            ' unsaved; Yes saves, so only the last round stores TAX_BF_DISC (Flags(0)) as TRUE.
            For Each reply In {"Cancel", "No", "Yes"}
                Open(Of MT.FL_SET)("M_FL_SET", Sub(d)
                    Tick(d, "K_TAX", True)
                    ' "OK" answers the saved confirmation that follows Yes.
                    UI.Answer(reply, "OK")
                    UI.Click(d, "B_CANCEL")
                    Assert.Equal(reply = "Cancel", d.DialogResult = DialogResult.None)
                    Assert.Equal(If(reply = "Yes", "TRUE", "FALSE"), Stored()(0))
                End Sub)
            Next
            ' Messages(0) is the question asked in the Cancel round.
            Assert.Equal("Do you want to save your changes?", UI.Messages(0))
        End Sub)
    End Sub

    <Fact>
    Sub GeneralSettingListsTheCostTypes()
        Dim rows As String() = Nothing, shown As String = Nothing
        UI.Run(Sub()
            UI.Start()
            Open(Of MT.FL_COST_SET)("M_FL_COST_SET", Sub(d)
                Dim g = UI.Ctl(Of DataGridView)(d, "DGV2")
                ' Each row is all its cells joined by "|", compared below with the table's four
                ' columns in id order.
                rows = g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray()
                ' The id column is hidden; name and account are 200 wide.
                shown = String.Join("|", {0, 1, 3}.Select(Function(i) If(g.Columns(i).Visible, g.Columns(i).Width, 0)))
            End Sub)
        End Sub)
        Assert.Equal(UI.Col("SELECT CONCAT_WS('|', var_id, var_name, var_desc, var_acc_id) FROM ame_sys_add_cost ORDER BY var_id"), rows)
        Assert.Contains("801|T8 Freight|d1|COGS-801", rows)
        ' Column 0 (id) hidden counts 0; columns 1 and 3 are 200 wide, and column 2 is not
        ' measured.
        Assert.Equal("0|200|200", shown)
    End Sub

    <Fact>
    Sub GeneralSettingSaveStoresRenamedTypesAndAccounts()
        UI.Run(Sub()
            UI.Start()
            Open(Of MT.FL_COST_SET)("M_FL_COST_SET", Sub(d)
                Rename(d, 801, "T8 Carriage")
                ' Ctrl+S, as the grid passes the key on.
                Dim g = UI.Ctl(Of DataGridView)(d, "DGV2")
                ' &H100 is WM_KEYDOWN; the grid's ProcessCmdKey gets Ctrl+S as its key data.
                UI.Raise(g, "ProcessCmdKey", Message.Create(g.Handle, &H100, New IntPtr(Keys.S), IntPtr.Zero), Keys.Control Or Keys.S)
            End Sub)
            Assert.Equal({"Saved successfully."}, UI.Messages)
        End Sub)
        ' Renaming 801 also renames its account; 802 is untouched.
        Assert.Equal({"T8 Carriage|Additional Costing: T8 Carriage", "T8 Duty|Additional Costing: T8 Duty"}, {Cost(801), Cost(802)})
    End Sub

    <Fact>
    Sub GeneralSettingRefusesWithoutAddRightAndEmptyOrDuplicateNames()
        ' Without Add the save is refused even though the rename below is valid.
        UI.Sql("DELETE FROM ame_sys_user_right WHERE var_uid = @p0 AND var_form = 'FL_COST_SET' AND var_permission = 'Add'", UID)
        UI.Run(Sub()
            UI.Start()
            Open(Of MT.FL_COST_SET)("M_FL_COST_SET", Sub(d)
                Dim g = UI.Ctl(Of DataGridView)(d, "DGV2")
                Rename(d, 802, "T8 Carriage")
                UI.Click(d, "M_SAVE")
                Assert.Equal({"You do not have the Add permission on FL_COST_SET."}, UI.Messages)
                UI.Sql("INSERT INTO ame_sys_user_right VALUES (@p0, 'FL_COST_SET', 'Add')", UID)
                Rename(d, 801, "")
                UI.Click(d, "M_SAVE")
                Assert.Equal("Type of Additional COGS cannot be empty.", UI.Messages.Last())
                ' After the empty-name refusal the current cell is 801's name column.
                Assert.Equal({801, 1}, {CInt(g.CurrentRow.Cells(0).Value), g.CurrentCell.ColumnIndex})
                Rename(d, 801, "T8 Freight")
                Rename(d, 802, "t8 FREIGHT")
                UI.Click(d, "M_SAVE")
                ' Names are compared ignoring case, and the message quotes the second name in
                ' lower case.
                Assert.Equal("Duplicate Type of Additional COGS : 't8 freight'", UI.Messages.Last())
                ' The duplicate found is the later row, 802, which becomes the current row.
                Assert.Equal({802, 1}, {CInt(g.CurrentRow.Cells(0).Value), g.CurrentCell.ColumnIndex})
            End Sub)
        End Sub)
        ' No refused save reached the table.
        Assert.Equal({"T8 Freight|Additional Costing: T8 Freight", "T8 Duty|Additional Costing: T8 Duty"}, {Cost(801), Cost(802)})
    End Sub

    <Fact>
    Sub GeneralSettingAsksToSaveOnClose()
        UI.Run(Sub()
            UI.Start()
            For Each reply In {"Cancel", "No", "Yes"}
                Open(Of MT.FL_COST_SET)("M_FL_COST_SET", Sub(d)
                    ' Each round renames 801 to "T8 " plus the reply.
                    Rename(d, 801, "T8 " & reply)
                    UI.Answer(reply, "OK")
                    UI.Click(d, "M_CLOSE")
                    ' Only Cancel keeps the screen open; Open's Finally then closes it with No.
                    Assert.Equal(reply = "Cancel", d.Visible)
                End Sub)
                ' Only the Yes round is stored; Cancel and No leave T8 Freight.
                Assert.Equal(If(reply = "Yes", "T8 Yes|Additional Costing: T8 Yes", "T8 Freight|Additional Costing: T8 Freight"), Cost(801))
            Next
            ' Yes with a refused save (an empty name) keeps the form open with the edit.
            Open(Of MT.FL_COST_SET)("M_FL_COST_SET", Sub(d)
                Rename(d, 802, "")
                UI.Answer("Yes", "OK")
                UI.Click(d, "M_CLOSE")
                Assert.True(d.Visible)
                Assert.Equal("Type of Additional COGS cannot be empty.", UI.Messages.Last())
            End Sub)
            ' Messages(0) is the Cancel round's question.
            Assert.Equal("Do you want to save your changes?", UI.Messages(0))
        End Sub)
    End Sub
End Class
