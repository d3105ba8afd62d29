' Options, tags, attributes, variants, links, copies and the grid menu of the Item Master, from the main
' window, on the seeded Color (101 Red, 102 Blue) and Size (103 Small, 104 Large).
Imports System.IO
Imports CustomClass

Public Class VariantTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID in the folder name keeps each test instance's image folder apart from other
    ''' runs. Dispose deletes it only if a test created it.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "var5-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Shared, so the dialog callback in Pick can write it and the test can read the offered ids
    ''' after the key press that opened the look-up.
    ''' </summary>
    Private Shared Listed As String()

    ' 'T5-' rows: items A and B, look-up items I1-I3 (I3 used by B).
    Sub New()
        ' Clean runs before the inserts so that rows left by an earlier, interrupted run do not
        ' collide with the same T5- ids.
        Clean()
        ' Both items start as type 11. T5-B's detail row links T5-I3 with tin_linked 1, which is
        ' why the look-up test expects T5-I3 to be left out.
        UI.Sql("INSERT INTO sm_ite (var_id, var_name, var_uomid, int_typ_det) VALUES ('T5-A', 'T5 shirt', 'PCS', 11), ('T5-B', 'T5 other', 'PCS', 11);" &
               "INSERT INTO ame_mt_ite (var_id, var_name) VALUES ('T5-I1', 'T5 one'), ('T5-I2', 'T5 two'), ('T5-I3', 'T5 three');" &
               "INSERT INTO sm_ite_det (var_id, var_code, var_item_id, tin_linked) VALUES ('T5-B', 'X', 'T5-I3', 1)")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Clean()
        ' Two tests point IMG_PATH at Root, so it is set back to an empty value before Root is
        ' removed.
        UI.Sql("UPDATE ame_sys_config SET var_name = '' WHERE var_id = 'IMG_PATH'")
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

    Private Shared Sub Clean()
        ' "T5-%" is a LIKE prefix pattern, so every seeded item, look-up item, detail row and
        ' attribute row is removed together.
        UI.Delete("T5-%", "sm_ite", "sm_ite_det", "sm_ite_opt", "ame_mt_ite")
        ' The long value 151 has no T5- id, so it is removed by its numeric id instead.
        UI.Sql("DELETE FROM sm_opt_det WHERE int_id = 151")
    End Sub

    ' Main window -> Item Master -> item T5-A.
    Private Shared Function Open() As MT.MT_ITE_MAIN
        Dim ite = UI.ItemMaster()
        UI.Browse(ite, "T5-A")
        Return ite
    End Function

    ' Values picked in the option's box as a user does: enter, pick, commit.
    Private Shared Sub Choose(ite As MT.MT_ITE_MAIN, opt As Integer, ParamArray values() As Integer)
        ' The box name is built from the option id, so option 2 gives "C_OPT_2".
        Dim cb = UI.Ctl(Of ComboBox)(ite, "C_OPT_" & opt)
        For Each v In values
            ' Enter, set, commit is repeated for each value in that order. Passing the same value
            ' twice, as in 103, 104, 104, checks that a duplicate pick adds no second tag.
            ite.Event_ComboBoxEnter(cb, EventArgs.Empty)
            cb.SelectedValue = v
            ite.Event_ComboBoxSelectionChangeCommitted(cb, EventArgs.Empty)
        Next
    End Sub

    Private Shared Sub CloseTag(ite As MT.MT_ITE_MAIN, value As Integer)
        ' The tag label is found by value, for example L_OPTION_104. Its first child Button is the
        ' close button.
        UI.Ctl(Of Label)(ite, "L_OPTION_" & value).Controls.OfType(Of Button)().First().PerformClick()
    End Sub

    Private Shared Function Rows(g As DataGridView) As String()
        ' Cells 1 and 2 plus "Item ID" are joined with "|". String.Join writes Nothing as empty,
        ' so a row with no item reads "101103|Red, Small|".
        Return g.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", {r.Cells(1).Value, r.Cells(2).Value, r.Cells("Item ID").Value})).ToArray()
    End Function

    Private Shared Function Attributes() As String()
        ' Sorting by the joined text puts "1;Blue" before "1;Red" and option 1 before option 2.
        Return UI.Col("SELECT CONCAT(tin_opt_id, ';', var_value) FROM sm_ite_opt WHERE var_id = 'T5-A' ORDER BY 1")
    End Function

    ' Picks this id in the next look-up; Listed keeps the ids offered.
    Private Shared Sub Pick(id As String)
        ' The handler is registered before the action that shows the look-up. The id must be among
        ' the listed rows, because Array.IndexOf returns -1 otherwise and Rows(-1) throws.
        UI.OnDialog(Of DIALOG)(Sub(d)
            Listed = UI.Col(d.dgv)
            ' Clearing first leaves only the wanted row selected, rather than it being added to a
            ' default selection.
            d.dgv.ClearSelection()
            d.dgv.Rows(Array.IndexOf(Listed, id)).Selected = True
            d.DialogResult = DialogResult.OK
        End Sub)
    End Sub

    ' Types into the dialog's boxes (name, text pairs) and presses the button.
    Private Shared Sub Type(d As Form, button As String, ParamArray boxes() As String)
        ' Boxes come in name, text pairs read two at a time, so the count must be even.
        For i = 0 To boxes.Length - 1 Step 2
            UI.Ctl(Of TextBox)(d, boxes(i)).Text = boxes(i + 1)
        Next
        UI.Click(d, button)
    End Sub

    ' The option's "Add" link; its dialog gets the value and OK.
    Private Shared Sub AddAttribute(ite As MT.MT_ITE_MAIN, opt As Integer, value As Integer)
        UI.OnDialog(Of MT.MT_ITE_MAIN_OPTION)(Sub(d)
            UI.Ctl(Of ComboBox)(d, "C_OPTION").SelectedValue = value
            UI.Click(d, "B_OK")
        End Sub)
        ' The link is found as "LL_" plus the option id and passed as sender. The handler queued
        ' above then answers the dialog it opens.
        ite.Event_ButtonAddClick(UI.Ctl(Of LinkLabel)(ite, "LL_" & opt), EventArgs.Empty)
    End Sub

    <Fact>
    Sub ChosenValuesBecomeTagsAndTheVariants()
        ' A stored Red lets the test check that New clears stored tags. Value 151 gets a long name
        ' for the width check at the end.
        UI.Sql("INSERT INTO sm_ite_opt (var_id, tin_opt_id, var_value) VALUES ('T5-A', 1, 'Red');" &
               "INSERT INTO sm_opt_det (int_id, tin_opt_id, var_name) VALUES (151, 1, 'T5 Midnight Blue Heather Melange')")
        UI.Run(Sub()
            ' New after an item with a stored tag: no tags, and every option box takes values again.
            Dim ite = Open()
            ite.M_NEW.PerformClick()
            Assert.Equal(0, UI.Ctl(Of Control)(ite, "FPL_1").Controls.Count)
            ' Two colours times two sizes give four variants. Each variant code joins the value
            ' ids, so 101 with 103 gives "101103". The repeated 104 still leaves two tags in
            ' FPL_2.
            Choose(ite, 1, 101, 102) : Choose(ite, 2, 103, 104, 104)
            Assert.Equal(2, UI.Ctl(Of Control)(ite, "FPL_2").Controls.Count)
            Assert.Equal({"101103|Red, Small|", "101104|Red, Large|", "102103|Blue, Small|", "102104|Blue, Large|"}, Rows(ite.DGV1))
            ' Closing an unsaved tag asks nothing and drops every variant that used it.
            CloseTag(ite, 101)
            Assert.Equal({"102103|Blue, Small|", "102104|Blue, Large|"}, Rows(ite.DGV1))
            ' A long value's tag is as wide as its text on one line.
            Choose(ite, 1, 151)
            Dim l = UI.Ctl(Of Label)(ite, "L_OPTION_151")
            ' The tag must be at least 23 pixels wider than the measured one-line text, with no
            ' upper bound.
            Assert.InRange(l.Width, TextRenderer.MeasureText(l.Text, l.Font).Width + 23, Integer.MaxValue)
        End Sub)
    End Sub

    <Fact>
    Sub AddAttributeStoresItAndAStoredTagAsksBeforeDeleting()
        UI.Run(Sub()
            Dim ite = Open()
            ' OK with no value keeps the dialog open; Cancel then stores nothing.
            UI.OnDialog(Of MT.MT_ITE_MAIN_OPTION)(Sub(d) UI.Click(d, "B_OK"))
            UI.OnDialog(Of MT.MT_ITE_MAIN_OPTION)(Sub(d) UI.Click(d, "B_CANCEL"))
            ite.Event_ButtonAddClick(UI.Ctl(Of LinkLabel)(ite, "LL_1"), EventArgs.Empty)
            ' This message comes from the first OK pressed with no value chosen.
            Assert.Equal({"Invalid Item Attribute is required."}, UI.Messages)
            Assert.Empty(Attributes())
            For Each v In {101, 102, 103, 104}
                ' Values below 103 are colours (option 1); 103 and 104 are sizes (option 2).
                AddAttribute(ite, If(v < 103, 1, 2), v)
            Next
            Assert.Equal("The data has been inserted.", UI.Messages.Last())
            Assert.Equal({"1;Blue", "1;Red", "2;Large", "2;Small"}, Attributes())
            ' Two stored colours times two stored sizes give four variant rows.
            Assert.Equal(4, ite.DGV1.RowCount)
            ' Closing a stored (green) tag asks: No keeps it, Yes deletes it.
            UI.Answer("No")
            CloseTag(ite, 104)
            Assert.Equal(4, ite.DGV1.RowCount)
            UI.Answer("Yes")
            CloseTag(ite, 104)
            ' Yes removes the 104 row from sm_ite_opt, and the variants shrink to two.
            Assert.Equal({"1;Blue", "1;Red", "2;Small"}, Attributes())
            Assert.Equal({"101103|Red, Small|", "102103|Blue, Small|"}, Rows(ite.DGV1))
        End Sub)
    End Sub

    <Fact>
    Sub BrowsingShowsEachItemsOwnTagsTypeAndVariants()
        ' Giving T5-B type 12 makes a leftover ticked type box visible when browsing between the
        ' items.
        UI.Sql("UPDATE sm_ite SET int_typ_det = 12 WHERE var_id = 'T5-B';" &
               "INSERT INTO sm_ite_opt (var_id, tin_opt_id, var_value) VALUES ('T5-A', 1, 'Red'), ('T5-A', 2, 'Small')")
        UI.Run(Sub()
            Dim ite = Open()
            ' Tags, ticked type boxes, variants, linked items.
            Dim state = Function() {String.Join(",", {"FPL_1", "FPL_2"}.SelectMany(Function(n) UI.Ctl(Of Control)(ite, n).Controls.Cast(Of Control)().Select(Function(l) l.Text))),
                                    String.Join(",", UI.Ctl(Of GroupBox)(ite, "GB1").Controls.OfType(Of CheckBox)().Where(Function(k) k.Checked).Select(Function(k) k.Name)),
                                    String.Join(",", Rows(ite.DGV1)), String.Join(",", Rows(ite.DGV4))}
            Dim a = {"Red,Small", "K_TYP_11", "101103|Red, Small|", ""}
            Assert.Equal(a, state())
            UI.Browse(ite, "T5-B")
            ' T5-B has no tags or variants. Its linked detail row appears in DGV4 as code X with
            ' item T5-I3.
            Assert.Equal({"", "K_TYP_12", "", "X||T5-I3"}, state())
            UI.Browse(ite, "T5-A")
            ' Returning to T5-A shows exactly its first state, so nothing from T5-B stays on
            ' screen.
            Assert.Equal(a, state())
            UI.Answer("Yes")
            CloseTag(ite, 103)
            ' Only Red remains across every T5- row, which shows that closing Small touched T5-A
            ' alone and gave T5-B no attributes.
            Assert.Equal({"T5-A;1;Red"}, UI.Col("SELECT CONCAT_WS(';', var_id, tin_opt_id, var_value) FROM sm_ite_opt WHERE var_id LIKE 'T5-%'"))
        End Sub)
    End Sub

    <Fact>
    Sub ItemLookUpLeavesOutUsedItemsAndFillsTheRow()
        UI.Run(Sub()
            Dim ite = UI.ItemMaster()
            ite.M_NEW.PerformClick()
            Dim g = ite.DGV1
            Choose(ite, 1, 101, 102) : Choose(ite, 2, 103)
            ' F5 (the cell's button) in row 1, "T5-I" typed: T5-I3 is used by item B.
            g.CurrentCell = g.Rows(0).Cells("Item ID")
            g.CurrentCell.Value = "T5-I"
            Pick("T5-I1")
            ite.OnKeyDownCell(g, New KeyEventArgs(Keys.F5))
            ' T5-I3 matches the typed text but is already linked by T5-B, so only two ids are
            ' offered.
            Assert.Equal({"T5-I1", "T5-I2"}, Listed)
            ' F12 in row 2: only T5-I2 is left, so it is taken at once.
            g.CurrentCell = g.Rows(1).Cells("Item ID")
            g.BeginEdit(True)
            g.EditingControl.Text = "T5-I"
            ' No Pick is queued here. With one unused match left, F12 fills the cell without a
            ' dialog.
            ite.OnKeyDownCell(g.EditingControl, New KeyEventArgs(Keys.F12))
            g.EndEdit()
            Assert.Equal({"101103|Red, Small|T5-I1", "102103|Blue, Small|T5-I2"}, Rows(g))
        End Sub)
    End Sub

    <Fact>
    Sub LinkMovesRowsWithAnItemAndUnlinkMovesTickedOnesBack()
        Directory.CreateDirectory(Root)
        ' @p0 takes Root, the extra argument. Two colours are stored for T5-A.
        UI.Sql("UPDATE ame_sys_config SET var_name = @p0 WHERE var_id = 'IMG_PATH'; UPDATE sm_ite SET var_prefix = 'MT-ITE-MAIN' WHERE var_id = 'T5-A';" &
               "INSERT INTO sm_ite_opt (var_id, tin_opt_id, var_value) VALUES ('T5-A', 1, 'Red'), ('T5-A', 1, 'Blue')", Root)
        UI.Run(Sub()
            Dim ite = Open()
            Dim tab = UI.Ctl(Of TabControl)(ite, "TC1")
            ' Adding Small as a stored size gives two variant rows.
            AddAttribute(ite, 2, 103)
            UI.Click(ite, "B_LINK")
            ' Linking before anything is saved and with no item ids moves no row and stores no
            ' detail row.
            Assert.Equal(0, ite.DGV4.RowCount + UI.Col("SELECT var_code FROM sm_ite_det WHERE var_id = 'T5-A'").Length)
            ' Saved variants keep their Option text, so Unlink shows them again with it.
            ite.M_SAVE.PerformClick()
            ' Only row 1 gets an item id, so only that row is expected to move on the next link.
            ite.DGV1.Rows(1).Cells("Item ID").Value = "T5-I2"
            UI.Click(ite, "B_LINK")
            Assert.Equal({"101103|Red, Small|"}, Rows(ite.DGV1))
            Assert.Equal({"102103|Blue, Small|T5-I2"}, Rows(ite.DGV4))
            ' Linking switches to the linked tab, index 1.
            Assert.Equal(1, tab.SelectedIndex)
            ' CONCAT_WS skips NULLs, so the unlinked row has no item or flag and reads
            ' "101103|Red, Small", while the linked row ends with "T5-I2|1".
            Assert.Equal({"101103|Red, Small", "102103|Blue, Small|T5-I2|1"}, UI.Col("SELECT CONCAT_WS('|', var_code, var_option, var_item_id, tin_linked) FROM sm_ite_det WHERE var_id = 'T5-A' ORDER BY 1"))
            ite.DGV4.Rows(0).Cells(0).Value = True
            UI.Click(ite, "B_UNLINK")
            ' The sum is zero only when DGV4 is empty and the first tab is selected again.
            Assert.Equal(0, ite.DGV4.RowCount + tab.SelectedIndex)
            Assert.Equal({"101103|Red, Small|", "102103|Blue, Small|T5-I2"}, Rows(ite.DGV1))
            ' COALESCE turns a NULL flag into 0, so both rows read "0" whether the flag was
            ' cleared or never set.
            Assert.Equal({"0", "0"}, UI.Col("SELECT CONCAT(COALESCE(tin_linked, 0)) FROM sm_ite_det WHERE var_id = 'T5-A'"))
        End Sub)
    End Sub

    <Fact>
    Sub DoubleClickOnALinkedRowOpensItsItem()
        UI.Sql("INSERT INTO sm_ite_det (var_id, var_code, var_item_id, tin_linked) VALUES ('T5-A', 'L1', 'T5-I1', 1), ('T5-A', 'L2', 'T5-I2', 1)")
        UI.Run(Sub()
            Dim ite = Open()
            ite.DGV4_CellDoubleClick(ite.DGV4, New DataGridViewCellEventArgs(0, 0))
            Dim child = F.MdiChildren.OfType(Of MT.MT_ITE)().Single()
            Assert.Equal("T5-I1", UI.Ctl(Of TextBox)(child, "T_ID").Text)
            ite.DGV4_CellDoubleClick(ite.DGV4, New DataGridViewCellEventArgs(0, 1))
            ' A second double click reuses the one open item window and loads the other row's item
            ' into it.
            Assert.Same(child, F.MdiChildren.OfType(Of MT.MT_ITE)().Single())
            Assert.Equal("T5 two", UI.Ctl(Of TextBox)(child, "T_NAME").Text)
        End Sub)
    End Sub

    <Fact>
    Sub CopyCurrentMakesItNewAndCopyFromKeepsAnExistingId()
        UI.Run(Sub()
            Dim ite = Open()
            Dim copy = Sub(n As String) ite.M_COPY.DropDownItems(n).PerformClick()
            Dim state = Function() {ite.T_ID.Text, ite.T_NAME_EN.Text, NullOK(ite.M_SAVE.Tag)}
            copy("M_COPY_1")
            ' Copy current keeps the name but shows the new-item marker with an empty save tag,
            ' and Delete is disabled.
            Assert.Equal({"***NEW***", "T5 shirt", ""}, state())
            Assert.False(ite.M_DELETE.Enabled)
            ' Copy From: a new item stays new; an existing one keeps its ID.
            Pick("T5-B")
            copy("M_COPY_2")
            Assert.Equal({"***NEW***", "T5 other", ""}, state())
            UI.Browse(ite, "T5-A")
            Pick("T5-B")
            copy("M_COPY_2")
            ' Copying into an existing item takes T5-B's name but keeps T5-A's id, and the save
            ' tag becomes "Save".
            Assert.Equal({"T5-A", "T5 other", "Save"}, state())
        End Sub)
    End Sub

    <Fact>
    Sub GridMenuActsOnTheCheckedRows()
        Directory.CreateDirectory(Root)
        Dim png = Path.Combine(Root, "in.png")
        ' A small bitmap is written for Attach to pick up.
        Using b As New Bitmap(8, 8) : b.Save(png) : End Using
        UI.Sql("UPDATE ame_sys_config SET var_name = @p0 WHERE var_id = 'IMG_PATH';" &
               "INSERT INTO sm_ite_opt (var_id, tin_opt_id, var_value) VALUES ('T5-A', 1, 'Red'), ('T5-A', 2, 'Small')", Root)
        UI.Run(Sub()
            Dim ite = Open()
            ' Adding Blue to the stored Red and Small gives two rows; row 0 is 101103.
            Choose(ite, 1, 102)
            Dim r0 = ite.DGV1.Rows(0)
            Dim cells = Function(n As String()) n.Select(Function(x) NullOK(r0.Cells(x).Value)).ToArray()
            ' The unnamed column holds each row's tick. Only row 0 is ticked here.
            r0.Cells("").Value = True
            ' A right-button press at (5, 5) precedes the menu clicks below, which are read from
            ' the grid's ContextMenuStrip.
            ite.Event_DatagridViewMouseDown(ite.DGV1, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Dim menu = Sub(n As String) ite.DGV1.ContextMenuStrip.Items(n).PerformClick()
            menu("CTMS_TURN_ON") : menu("CTMS_SET_NOT")
            Assert.Equal({"True", "False"}, cells({"Inventory", "Delivery"}))
            menu("CTMS_TURN_OFF") : menu("CTMS_SET")
            Assert.Equal({"False", "True"}, cells({"Inventory", "Delivery"}))
            UI.OnDialog(Of MT.MT_ITE_MAIN_PRICE)(Sub(d) Type(d, "B_OK", "T_PRICE", "12.5"))
            menu("CTMS_PRICE")
            ' Cancel discards the typed 99, so the price stays 12.5.
            UI.OnDialog(Of MT.MT_ITE_MAIN_PRICE)(Sub(d) Type(d, "B_CANCEL", "T_PRICE", "99"))
            menu("CTMS_PRICE")
            UI.OnDialog(Of MT.MT_ITE_MAIN_RANGE)(Sub(d) Type(d, "B_OK", "T_MIN", "1", "T_MAX", "5"))
            menu("CTMS_RANGE")
            Assert.Equal({"12.5", "1", "5"}, cells({"Price", "Min Delivery", "Max Delivery"}))
            ' Attach: the file typed into Mono's file dialog becomes the row's picture.
            UI.OnFileDialog(png, "Open")
            menu("CTMS_ATTACH")
            ' The stored name is the variant code plus the file's extension.
            Assert.Equal("101103.png", cells({"Image Path"})(0))
            Assert.IsAssignableFrom(Of Image)(r0.Cells("Image").Value)
            Assert.True(File.Exists(Path.Combine(Root, "MT_ITE", "101103.png")))
            ' Row 1 was not ticked, so price, inventory and image stay empty.
            Assert.True({"Price", "Inventory", "Image Path"}.All(Function(n) ite.DGV1.Rows(1).Cells(n).Value Is Nothing))
            ' Attribute stores the row's values; the variants then follow the stored ones.
            r0.Cells("").Value = False
            ite.DGV1.Rows(1).Cells("").Value = True
            ' Storing row 1 adds Blue to the stored colours; the two variant rows rebuilt from the
            ' stored values keep their order.
            menu("CTMS_ATTRIBUTE")
            Assert.Equal({"1;Blue", "1;Red", "2;Small"}, Attributes())
            Assert.Equal({"101103|Red, Small|", "102103|Blue, Small|"}, Rows(ite.DGV1))
            ite.DGV1.Rows(0).Cells("").Value = True
            menu("CTMS_REMOVE")
            ' Only the Red, Small variant is gone after Remove, leaving Blue, Small.
            Assert.Equal({"102103|Blue, Small|"}, Rows(ite.DGV1))
        End Sub)
    End Sub
End Class
