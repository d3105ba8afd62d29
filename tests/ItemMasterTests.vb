' New, save, update, delete, browse and look-up on the Item Master, run from the main window through the screen's own menu, buttons and handlers.
Imports CustomClass
Imports CustomClass.CustomModule

Public Class ItemMasterTests
    Implements IDisposable

    Private ReadOnly Img As String = IO.Path.Combine(IO.Path.GetTempPath(), "t4img-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Old As Object() = UI.Sql("SELECT (SELECT var_name FROM ame_sys_config WHERE var_id = 'IMG_PATH'), var_format, int_next FROM ame_sys_prefix WHERE var_module_id = 'MT-ITE-MAIN'").Rows(0).ItemArray
    ''' <summary>
    ''' The same two updates point the settings at the test values in the constructor and back at
    ''' the saved ones in Dispose.
    ''' </summary>
    Private Const Cfg = "UPDATE ame_sys_config SET var_name = @p0 WHERE var_id = 'IMG_PATH'; UPDATE ame_sys_prefix SET var_format = @p1, int_next = @p2 WHERE var_module_id = 'MT-ITE-MAIN';"

    ' 'T4' rows are this class's; meanwhile IMG_PATH is a temp folder and new items are numbered T4N-00001, T4N-00002 ...
    Sub New()
        Clean()
        IO.Directory.CreateDirectory(Img)
        ' The third value of each unit row and the fourth of each group row is the inactive flag,
        ' so T4-UOX and T4-GRX are inactive, and the lookups and save checks below must refuse or
        ' hide them.
        UI.Sql(Cfg & "INSERT INTO ame_mt_uom VALUES ('T4-UOM', 'T4 unit', 0), ('T4-UOX', '', 1);" &
               "INSERT INTO ame_mt_ite_gro VALUES ('T4-GRO', 'T4 group', 'MT-ITE-MAIN', 0), ('T4-GRP', 'T4 group 2', 'MT-ITE-MAIN', 0), ('T4-GRX', '', '', 1);" &
               "INSERT INTO sm_ite (var_id, var_name, var_groupid, var_uomid, var_prefix) VALUES ('T4-B1', 'B1', 'T4-GRO', 'T4-UOM', 'MT-ITE-MAIN'), ('T4-B2', 'B2', 'T4-GRP', 'T4-UOM', 'MT-ITE-MAIN')",
               Img, "T4N-", 1)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Clean()
        UI.Sql(Cfg, Old)
    End Sub

    Private Sub Clean()
        UI.Delete("T4%", "sm_ite_det", "sm_ite_attr", "sm_ite_spec", "sm_ite", "ame_mt_uom", "ame_mt_ite_gro")
        ' Log rows keyed T4 are cleared too, so Logs() lists only what the running test wrote.
        UI.Sql("DELETE FROM ame_sys_log WHERE var_key LIKE 'T4%'")
        If IO.Directory.Exists(Img) Then IO.Directory.Delete(Img, True)
    End Sub

    ' New, then what a user fills: name, group, unit and a category box.
    Private Shared Sub Fill(f As MT.MT_ITE_MAIN, name As String)
        ' M_NEW runs first so the ID box shows ***NEW*** and the save below creates an item
        ' instead of updating the one on screen.
        f.M_NEW.PerformClick()
        f.T_NAME_EN.Text = name
        UI.Ctl(Of TextBox)(f, "T_GRO").Text = "T4-GRO"
        f.T_UOM.Text = "T4-UOM"
        ' The category box tagged 11 is stored as int_typ_det 11, as the saved rows below show.
        UI.Ctl(Of CheckBox)(f, "K_TYP_11").Checked = True
    End Sub

    ' A key as the message loop delivers it: pre-processing (command and dialog keys), then WM_KEYDOWN and, for Enter, WM_CHAR.
    Private Shared Sub Key(c As Control, k As Keys)
        ' &H100 is WM_KEYDOWN and &H102 is WM_CHAR, here carrying 13, the carriage-return
        ' character that Enter types.
        For Each m In {Message.Create(c.Handle, &H100, CType(k, IntPtr), IntPtr.Zero), Message.Create(c.Handle, &H102, New IntPtr(13), IntPtr.Zero)}
            ' The first message can close the pop-up and dispose its grid, so the WM_CHAR must not
            ' reach a disposed control.
            If c.IsDisposed Then Exit Sub
            ' As in the real message loop, the message reaches WndProc only when pre-processing
            ' has not used it as a command or dialog key.
            If c.PreProcessControlMessage(m) <> PreProcessControlState.MessageProcessed Then UI.Raise(c, "WndProc", m)
            ' Keys other than Enter send only the WM_KEYDOWN.
            If k <> Keys.Enter Then Exit Sub
        Next
    End Sub

    Private Shared Function Logs() As String()
        ' Ordering by int_id lists the log lines in the order they were written.
        Return UI.Col("SELECT CONCAT(var_action, ' ', var_key) FROM ame_sys_log WHERE var_module = 'MT_ITE_MAIN' AND var_key LIKE 'T4%' ORDER BY int_id")
    End Function

    Private Shared Function NextNo() As Object
        Return UI.Scalar("SELECT int_next FROM ame_sys_prefix WHERE var_module_id = 'MT-ITE-MAIN'")
    End Function

    <Fact>
    Sub NewClearsTheScreenForANewItem()
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            UI.Browse(f, "T4-B1")
            f.M_NEW.PerformClick()
            Assert.Equal({"***NEW***", "", "", ""}, {f.T_ID.Text, f.T_NAME_EN.Text, UI.Ctl(Of TextBox)(f, "T_GRO").Text, f.T_UOM.Text})
            Assert.True(f.T_NAME_EN.Enabled And f.T_UOM.Enabled And UI.Ctl(Of ComboBox)(f, "C_PREFIX").Enabled And f.M_SAVE.Enabled)
            Assert.False(f.M_DELETE.Enabled Or f.M_ATTACH.Enabled Or f.M_COPY.DropDownItems("M_COPY_1").Enabled)
        End Sub)
    End Sub

    <Fact>
    Sub SaveNewTakesThePrefixNumberOrTheTypedId()
        ' T4N-00001 exists before the first save, so with int_next at 1 that save is refused as
        ' already used and the counter stays at 1.
        UI.Sql("INSERT INTO sm_ite (var_id) VALUES ('T4N-00001')")
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            Fill(f, "First")
            f.M_SAVE.PerformClick()
            Assert.Equal(1, NextNo())
            ' The counter is moved on by hand, so the retry saves as T4N-00002 with the three grid
            ' rows, "Second" takes T4N-00003, and int_next ends at 4.
            UI.Sql("UPDATE ame_sys_prefix SET int_next = 2 WHERE var_module_id = 'MT-ITE-MAIN'")
            f.DGV1.Rows.Add(False, "T4V1", "Red")
            f.DGV2.Rows.Add("Color", "Red")
            f.DGV3.Rows.Add("Box", "10", "PCS", "1", "2", "3", "4", "note")
            f.M_SAVE.PerformClick()
            Fill(f, "Second")
            f.M_SAVE.PerformClick()
            Assert.Equal("T4N-00003", f.T_ID.Text)
            ' The same typed ID is saved twice: the first save creates T4-TYPED with the name
            ' "Typed", and the second is refused as already used and leaves that row unchanged.
            For Each name In {"Typed", "Typed again"}
                Fill(f, name)
                f.T_ID.Text = "T4-TYPED"
                f.M_SAVE.PerformClick()
            Next
            ' var_id ordering puts T4-TYPED ahead of the T4N ids because '-' sorts before 'N'.
            Assert.Equal({"T4-TYPED|Typed|T4-GRO|T4-UOM|MT-ITE-MAIN|11|ADMIN", "T4N-00002|First|T4-GRO|T4-UOM|MT-ITE-MAIN|11|ADMIN", "T4N-00003|Second|T4-GRO|T4-UOM|MT-ITE-MAIN|11|ADMIN"},
                         UI.Col("SELECT CONCAT_WS('|', var_id, var_name, var_groupid, var_uomid, var_prefix, int_typ_det, var_create) FROM sm_ite WHERE var_create = 'ADMIN' AND var_id LIKE 'T4%' ORDER BY var_id"))
            ' The grid rows belong only to T4N-00002, the save made after they were added.
            Assert.Equal({"T4V1", "Color|Red", "Box|10|PCS|1|2|3|4|note"},
                         UI.Col("SELECT var_code FROM sm_ite_det WHERE var_id = 'T4N-00002' UNION ALL SELECT CONCAT_WS('|', var_key, var_value) FROM sm_ite_attr WHERE var_id = 'T4N-00002' UNION ALL" &
                             " SELECT CONCAT_WS('|', var_key, var_value, var_uom, var_qty, var_weight, var_width, var_height, var_remark) FROM sm_ite_spec WHERE var_id = 'T4N-00002'"))
            Assert.Equal(4, NextNo())
            Assert.Equal({"Create T4N-00002", "Create T4N-00003", "Create T4-TYPED"}, Logs())
            Assert.Equal({"The item T4N-00001 is already used.", "The item T4N-00002 has been saved.", "The item T4N-00003 has been saved.",
                          "The item T4-TYPED has been saved.", "The item T4-TYPED is already used."}, UI.Messages)
        End Sub)
    End Sub

    <Fact>
    Sub SaveChecksRefuseInTheirOrderAndWriteNothing()
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            Fill(f, "Refused")
            Dim pfx = UI.Ctl(Of ComboBox)(f, "C_PREFIX"), gro = UI.Ctl(Of TextBox)(f, "T_GRO"), cat = UI.Ctl(Of CheckBox)(f, "K_TYP_11")
            ' Every check is broken at once; each pass of the loop below saves, then mends only
            ' what was refused, so each save brings up the next check and the nine messages show
            ' the order the checks run in.
            pfx.SelectedIndex = -1
            gro.Text = "T4-GRX"
            f.T_UOM.Text = ""
            cat.Checked = False
            f.DGV2.Rows.Add(Nothing, "no key")
            f.DGV3.Rows.Add(Nothing, "no key")
            For Each code In {Nothing, "T4V1", "T4V1"}
                ' One row has no code and two share T4V1, for the two option checks at the end.
                f.DGV1.Rows.Add(False, code, "option")
            Next
            ' After each refusal the user mends what was refused and saves again.
            For Each mend As Action In {Sub() pfx.SelectedIndex = 0, Sub() gro.Text = "", Sub() f.T_UOM.Text = "T4-UOX", Sub() f.T_UOM.Text = "T4-UOM", Sub() cat.Checked = True,
                                        Sub() f.DGV2.Rows(0).Cells(0).Value = "K", Sub() f.DGV3.Rows(0).Cells(0).Value = "K", Sub() f.DGV1.Rows(0).Cells(1).Value = "T4V0"}
                f.M_SAVE.PerformClick()
                mend()
            Next
            ' This last save still fails on the duplicate T4V1 rows.
            f.M_SAVE.PerformClick()
            Assert.Equal({"Number Prefix is required.", "The Item Group T4-GRX does not exist.", "Unit of Measure is required.", "The Unit of Measure T4-UOX does not exist.",
                          "Please select a Category.", "Specific is required.", "Package is required.", "The item '' is already existed.", "Duplicate Item ID."}, UI.Messages)
            ' Only the two duplicate rows have their first cell coloured; the row mended to T4V0
            ' keeps the default colour.
            Assert.Equal({Color.Empty, Color.LightCoral, Color.LightCoral}, f.DGV1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Style.BackColor))
            Assert.Empty(UI.Col("SELECT var_id FROM sm_ite WHERE var_name = 'Refused'"))
            ' Refused saves take no number from the prefix.
            Assert.Equal(1, NextNo())
        End Sub)
    End Sub

    <Fact>
    Sub UpdateWritesTheLoadedItemOrRefusesWhenItIsGone()
        ' The attribute row exists before the update, so the check below shows that saving keeps
        ' 'Red'.
        UI.Sql("INSERT INTO sm_ite_attr (var_id, var_key, var_value) VALUES ('T4-B1', 'Color', 'Red')")
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            UI.Browse(f, "T4-B1")
            f.T_NAME_EN.Text = "Changed"
            ' K_INC is stored as tin_inactive 1, and K_TYP_12 gives int_typ_det 12.
            UI.Ctl(Of CheckBox)(f, "K_INC").Checked = True
            UI.Ctl(Of CheckBox)(f, "K_TYP_12").Checked = True
            f.DGV3.Rows.Add("Crate")
            f.M_SAVE.PerformClick()
            Assert.Equal({"Changed|T4-GRO|T4-UOM|1|12|ADMIN|Crate|Red"}, UI.Col("SELECT CONCAT_WS('|', var_name, var_groupid, var_uomid, tin_inactive, int_typ_det, var_modify," &
                         " (SELECT var_key FROM sm_ite_spec WHERE var_id = 'T4-B1'), (SELECT var_value FROM sm_ite_attr WHERE var_id = 'T4-B1')) FROM sm_ite WHERE var_id = 'T4-B1'"))
            ' The item is removed behind the screen's back, so the second save is refused as "does
            ' not exist", does not create the row again and writes no second log line.
            UI.Sql("DELETE FROM sm_ite WHERE var_id = 'T4-B1'")
            f.M_SAVE.PerformClick()
            Assert.Empty(UI.Col("SELECT var_id FROM sm_ite WHERE var_id = 'T4-B1'"))
            Assert.Equal({"Update T4-B1"}, Logs())
            Assert.Equal({"The item T4-B1 has been updated.", "The item T4-B1 does not exist."}, UI.Messages)
        End Sub)
    End Sub

    <Fact>
    Sub DeleteAsksThenRemovesTheItemItsRowsAndPictures()
        ' One row in each detail table plus the item row makes the count of 4 checked below.
        UI.Sql("INSERT INTO sm_ite_det (var_id, var_code) VALUES ('T4-B1', 'V'); INSERT INTO sm_ite_attr (var_id) VALUES ('T4-B1'); INSERT INTO sm_ite_spec (var_id) VALUES ('T4-B1')")
        ' The item's pictures are kept under the image path, in product/<item id>.
        Dim pics = IO.Path.Combine(Img, "product", "T4-B1")
        IO.Directory.CreateDirectory(pics)
        Using b As New Bitmap(2, 2) : b.Save(IO.Path.Combine(pics, "a.png"), Imaging.ImageFormat.Png) : End Using
        Dim rows = "SELECT COUNT(*) FROM (SELECT var_id FROM sm_ite UNION ALL SELECT var_id FROM sm_ite_det UNION ALL SELECT var_id FROM sm_ite_attr UNION ALL SELECT var_id FROM sm_ite_spec) T WHERE var_id = 'T4-B1'"
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            UI.Browse(f, "T4-B1")
            ' The answer is queued before the click because the confirmation box is modal; "No"
            ' leaves the four rows and the folder in place.
            UI.Answer("No")
            f.M_DELETE.PerformClick()
            Assert.Equal({"T4-B1", "4", "True"}, {f.T_ID.Text, UI.Scalar(rows).ToString(), IO.Directory.Exists(pics).ToString()})
            UI.Answer("Yes")
            f.M_DELETE.PerformClick()
            ' After "Yes" the screen is back on a new item and no row or picture folder of T4-B1
            ' remains.
            Assert.Equal({"***NEW***", "0", "False"}, {f.T_ID.Text, UI.Scalar(rows).ToString(), IO.Directory.Exists(pics).ToString()})
            Assert.Equal({"Delete T4-B1"}, Logs())
            Assert.Equal("The item T4-B1 has been deleted.", UI.Messages.Last())
        End Sub)
        Assert.Equal({"T4-B2"}, UI.Col("SELECT var_id FROM sm_ite WHERE var_id LIKE 'T4%'"))
    End Sub

    <Fact>
    Sub WithoutTheRightTheUserIsToldAndNothingIsWritten()
        ' ADMIN loses only the Create, Modify and Erase rights on this screen; INSERT IGNORE in
        ' Finally puts them back without failing on any row that is already present.
        UI.Sql("DELETE FROM ame_sys_user_right WHERE var_uid = 'ADMIN' AND var_form = 'MT_ITE_MAIN' AND var_permission IN ('Create', 'Modify', 'Erase')")
        Try
            UI.Run(Sub()
                Dim f = UI.ItemMaster()
                Fill(f, "No right")
                f.M_SAVE.PerformClick()
                UI.Browse(f, "T4-B1")
                f.T_NAME_EN.Text = "No right"
                UI.Ctl(Of CheckBox)(f, "K_TYP_11").Checked = True
                f.M_SAVE.PerformClick()
                UI.Answer("OK", "Yes")
                f.M_DELETE.PerformClick()
                Assert.Equal({"Create", "Modify", "Erase"}.Select(Function(p) "You do not have the " & p & " permission on MT_ITE_MAIN."), UI.Messages)
            End Sub)
        Finally
            UI.Sql("INSERT IGNORE INTO ame_sys_user_right VALUES ('ADMIN', 'MT_ITE_MAIN', 'Create'), ('ADMIN', 'MT_ITE_MAIN', 'Modify'), ('ADMIN', 'MT_ITE_MAIN', 'Erase')")
        End Try
        Assert.Equal({"B1", "B2"}, UI.Col("SELECT var_name FROM sm_ite WHERE var_id LIKE 'T4%' ORDER BY var_id"))
        ' The refused create took no number, and no log line was written.
        Assert.Equal(1, NextNo())
        Assert.Empty(Logs())
    End Sub

    <Fact>
    Sub BrowseMovesInIdOrderAndStaysAtEitherEnd()
        ' T4-B2 is made inactive, but browsing must still reach it and show the inactive box
        ' ticked.
        UI.Sql("UPDATE sm_ite SET tin_inactive = 1 WHERE var_id = 'T4-B2'; INSERT INTO sm_ite_det (var_id, var_code, tin_linked) VALUES ('T4-B1', 'T4V1', 1);" &
               "INSERT INTO sm_ite_spec (var_id, var_key, var_uom, var_remark) VALUES ('T4-B1', 'Box', 'PCS', 'r'); INSERT INTO sm_ite_attr (var_id, var_key, var_value) VALUES ('T4-B1', 'Color', 'Red')")
        ' Ids of the whole table are read because browsing walks through every item, not only T4
        ' ones.
        Dim ids = UI.Col("SELECT var_id FROM sm_ite ORDER BY var_id")
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            Dim inactive = UI.Ctl(Of CheckBox)(f, "K_INC"), gro = UI.Ctl(Of TextBox)(f, "T_GRO")
            ' First then Previous stays on the first id.
            UI.Click(f, "B_F")
            UI.Click(f, "B_P")
            Assert.Equal(ids.First(), f.T_ID.Text)
            ' Each Next must land on the id that follows in var_id order, until T4-B1 is reached.
            Do While f.T_ID.Text <> "T4-B1"
                Dim at = Array.IndexOf(ids, f.T_ID.Text)
                UI.Click(f, "B_N")
                Assert.Equal(ids(at + 1), f.T_ID.Text)
            Loop
            Assert.Equal({"B1", "T4-GRO", "T4-UOM", "MT-ITE-MAIN", "False"}, {f.T_NAME_EN.Text, gro.Text, f.T_UOM.Text, UI.Ctl(Of ComboBox)(f, "C_PREFIX").SelectedValue, inactive.Checked.ToString()})
            Assert.Equal({"Color", "Red", "Box", "PCS", "r"}, {f.DGV2.Rows(0).Cells(0).Value, f.DGV2.Rows(0).Cells(1).Value, f.DGV3.Rows(0).Cells(0).Value, f.DGV3.Rows(0).Cells(2).Value, f.DGV3.Rows(0).Cells(7).Value})
            Assert.Equal("T4V1", f.DGV4.Rows.Cast(Of DataGridViewRow)().Single().Cells("Option Code").Value)
            UI.Click(f, "B_N")
            Assert.Equal({"T4-B2", "B2", "T4-GRP", "True"}, {f.T_ID.Text, f.T_NAME_EN.Text, gro.Text, inactive.Checked.ToString()})
            ' The 2 taken away allows one row left in each of DGV2 and DGV3; every detail row
            ' shown for T4-B1 must be gone for T4-B2.
            Assert.Equal(0, f.DGV2.RowCount + f.DGV3.RowCount - 2 + f.DGV4.RowCount)
            UI.Click(f, "B_P")
            Assert.Equal("T4-B1", f.T_ID.Text)
            UI.Click(f, "B_L")
            ' Last then Next stays on the last id.
            UI.Click(f, "B_N")
            Assert.Equal(ids.Last(), f.T_ID.Text)
        End Sub)
    End Sub

    <Fact>
    Sub LookUpButtonsPutBackTheRowPickedInTheDialog()
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            Dim gro = UI.Ctl(Of TextBox)(f, "T_GRO"), pfx = UI.Ctl(Of ComboBox)(f, "C_PREFIX")
            Dim shown As String() = Nothing
            ' The box's text narrows the dialog's rows; the user double-clicks one.
            Dim pick = Sub(box As TextBox, text As String, button As String, row As Integer)
                box.Text = text
                UI.OnDialog(Of DIALOG)(Sub(d)
                    shown = UI.Col(d.dgv)
                    UI.DoubleClick(d.dgv, row)
                End Sub)
                UI.Click(f, button)
            End Sub
            ' Row 1 is T4-B2, and picking it also loads that item's name.
            pick(f.T_ID, "T4-B", "B_ID", 1)
            Assert.Equal({"T4-B1", "T4-B2"}, shown)
            Assert.Equal({"T4-B2", "B2"}, {f.T_ID.Text, f.T_NAME_EN.Text})
            ' The prefix is cleared so the check below shows that picking the group sets it to
            ' MT-ITE-MAIN.
            pfx.SelectedIndex = -1
            pick(gro, "T4-GR", "B_GRO", 0)
            ' Only two groups are listed because T4-GRX is inactive.
            Assert.Equal({"T4-GRO", "T4-GRP"}, shown)
            Assert.Equal({"T4-GRO", "MT-ITE-MAIN"}, {gro.Text, pfx.SelectedValue})
            pick(f.T_UOM, "T4-U", "B_UOM", 0)
            ' Only T4-UOM is listed because T4-UOX is inactive.
            Assert.Equal({"T4-UOM"}, shown)
            Assert.Equal("T4-UOM", f.T_UOM.Text)
        End Sub)
    End Sub

    <Fact>
    Sub EnterInTheBoxesOpensThePopUpToPickFrom()
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            ' The pop-up is a SHOW control inside the form, so SingleOrDefault gives Nothing once
            ' it has closed.
            Dim pop = Function() f.Controls.OfType(Of SHOW)().SingleOrDefault()
            f.M_NEW.PerformClick()
            f.T_UOM.Text = "T4-NONE"
            ' No unit matches, so the user gets a message and no pop-up opens.
            Key(f.T_UOM, Keys.Enter)
            Assert.Equal({"No data found for the search."}, UI.Messages)
            Assert.Null(pop())
            ' "T4 unit" is the name of exactly one unit, and Enter replaces the text with that
            ' unit's id.
            f.T_UOM.Text = "T4 unit"
            Key(f.T_UOM, Keys.Enter)
            Assert.Equal("T4-UOM", f.T_UOM.Text)
            Dim gro = UI.Ctl(Of TextBox)(f, "T_GRO")
            gro.Text = "T4 group"
            ' "T4 group" matches the names of both T4-GRO and T4-GRP, so the pop-up lists two rows
            ' and the second is picked.
            Key(gro, Keys.Enter)
            Assert.Equal(2, pop().DGV.RowCount)
            UI.DoubleClick(pop().DGV, 1)
            Assert.Equal("T4-GRP", gro.Text)
            f.T_ID.Text = "T4-B"
            Key(f.T_ID, Keys.Enter)
            ' Down moves to the second row and Enter picks it: T4-B2 loads and the pop-up closes.
            Key(pop().DGV, Keys.Down)
            Key(pop().DGV, Keys.Enter)
            Assert.Equal({"T4-B2", "B2"}, {f.T_ID.Text, f.T_NAME_EN.Text})
            Assert.Null(pop())
            ' The only message in the whole test is the "No data found" one above.
            Assert.Single(UI.Messages)
        End Sub)
    End Sub

    <Fact>
    Sub CloseClosesTheScreen()
        UI.Run(Sub()
            Dim f = UI.ItemMaster()
            f.M_CLOSE.PerformClick()
            Assert.True(f.IsDisposed)
            ' Closing the screen leaves the main window with no MDI child.
            Assert.Empty(CustomModule.F.MdiChildren)
        End Sub)
    End Sub
End Class
