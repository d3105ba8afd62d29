' Pictures, thumbnails and attachments of the Item Master, from the main window, on PNG files the tests make.
Imports System.Drawing.Imaging
Imports System.IO
Imports CustomClass

Public Class PictureTests
    Implements IDisposable

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "pic6-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Attached pictures go first to this working folder under the program's folder, named by
    ''' number, before any save.
    ''' </summary>
    Private Shared ReadOnly Work As String = Path.Combine(Application.StartupPath, "File/IMG/MT_ITE_MAIN")

    ' IMG_PATH and ATTACH_PATH point at a fresh temp folder; items T6-A and T6-B are this class's rows.
    Sub New()
        ' Dispose runs first to clear T6 rows left by an interrupted run.
        Dispose()
        Directory.CreateDirectory(Root)
        ' IF sets IMG_PATH to the temp root and ATTACH_PATH to its att subfolder in a single
        ' statement.
        UI.Sql("UPDATE ame_sys_config SET var_name = IF(var_id = 'IMG_PATH', @p0, @p1) WHERE var_id IN ('IMG_PATH', 'ATTACH_PATH');" &
               "INSERT INTO sm_ite (var_id, var_name, var_uomid, var_prefix, int_typ_det, tin_inactive) VALUES ('T6-A', 'A', 'PCS', 'MT-ITE-MAIN', 11, 0), ('T6-B', 'B', 'PCS', 'MT-ITE-MAIN', 11, 0)",
               Root, Root & "/att")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        UI.Delete("T6-%", "sm_ite", "sm_ite_det")
        UI.Sql("DELETE FROM sm_ite_thumb WHERE var_web_id LIKE 'T6-%';" &
               "UPDATE ame_sys_config SET var_name = '' WHERE var_id IN ('IMG_PATH', 'ATTACH_PATH')")
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

    Private Function Png(name As String, Optional w As Integer = 10) As String
        Dim p = Path.Combine(Root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        ' Width defaults to 10 px; tests give some pictures 12 so they can be told apart later.
        Using b As New Bitmap(w, w) : b.Save(p, ImageFormat.Png) : End Using
        Return p
    End Function

    ' Main window -> Item Master, browsed to T6-A, on the Picture tab.
    Private Shared Function Open() As MT.MT_ITE_MAIN
        Dim frm = UI.ItemMaster()
        UI.Browse(frm, "T6-A")
        ' TP2 is the picture tab; the picture controls are used there.
        UI.Ctl(Of TabControl)(frm, "TC").SelectedTab = UI.Ctl(Of TabPage)(frm, "TP2")
        Return frm
    End Function

    ' Ticks the category box and saves.
    Private Shared Sub Save(frm As MT.MT_ITE_MAIN)
        ' The category box tagged "11" is ticked because a save without a category is refused.
        UI.Ctl(Of Control)(frm, "GB1").Controls.OfType(Of CheckBox)().First(Function(k) CStr(k.Tag) = "11").Checked = True
        frm.M_SAVE.PerformClick()
    End Sub

    Private Shared Function Pics(frm As Form) As List(Of PictureBox)
        Return UI.Ctl(Of Control)(frm, "FLP").Controls.OfType(Of PictureBox)().ToList()
    End Function

    Private Shared Function Names(frm As Form, Optional tagged As Boolean = False) As String()
        ' With tagged set, only pictures carrying a "Thumbnail" label are named.
        Return Pics(frm).Where(Function(p) Not tagged OrElse p.Controls.OfType(Of Label)().Any(Function(l) l.Text = "Thumbnail")).Select(Function(p) p.Name).ToArray()
    End Function

    ' File names in a folder under the image path (or the working folder).
    Private Function Files(folder As String) As String()
        ' When the folder is already absolute, as Work is, Path.Combine returns it unchanged.
        Dim d = Path.Combine(Root, folder)
        Return If(Directory.Exists(d), Directory.GetFiles(d).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x).ToArray(), {})
    End Function

    ' Width of the image a box shows (the file at its ImageLocation), or of an image file.
    Private Shared Function Width(p As Object) As Integer
        ' The image is read from a stream that is closed at once, so the file is not left locked;
        ' a PictureBox is measured by the file at its ImageLocation.
        Using st = File.OpenRead(If(TypeOf p Is PictureBox, p.ImageLocation, p)), b = Image.FromStream(st) : Return b.Width : End Using
    End Function

    ' B_ATTACH, the files typed (quoted) into its file dialog.
    Private Shared Sub Attach(frm As Form, ParamArray files() As String)
        ' Each path is quoted and the paths are joined with spaces, the way several files are
        ' typed into one file dialog.
        UI.OnFileDialog(String.Join(" ", files.Select(Function(x) """" & x & """")), "Open")
        UI.Click(frm, "B_ATTACH")
    End Sub

    ' Right-click on the picture (the message the window system sends), then its menu's "Main Thumbnail".
    Private Shared Sub MainThumbnail(pic As PictureBox)
        Dim pt = pic.PointToScreen(New Point(5, 5))
        ' &H7B is WM_CONTEXTMENU; its wParam is the window and its lParam holds screen Y in the
        ' high word and X in the low, so the point (300, 200) is sent as 200 << 16 Or 300 =
        ' 13107500.
        UI.Raise(pic, "WndProc", Message.Create(pic.Handle, &H7B, pic.Handle, New IntPtr(pt.Y << 16 Or pt.X)))
        ' The first item of the picture's menu is "Main Thumbnail".
        pic.ContextMenuStrip.Items(0).PerformClick()
    End Sub

    <Fact>
    Sub AddPicturesNumbersThemAndTagsTheFirst()
        UI.Run(Sub()
            Dim frm = Open()
            ' IMG_PATH is emptied after the screen opens, so the refusal happens when a picture is
            ' attached.
            UI.Sql("UPDATE ame_sys_config SET var_name = '' WHERE var_id = 'IMG_PATH'")
            Attach(frm, Png("in/x.png"))
            Assert.Equal({"The image path has not been configured yet. Please try again..."}, UI.Messages)
            Assert.Empty(Pics(frm))
            ' Dialog handlers left unused by the refused attach are dropped.
            UI.Dialogs.Clear()
            UI.Sql("UPDATE ame_sys_config SET var_name = @p0 WHERE var_id = 'IMG_PATH'", Root)
            Attach(frm, Png("in/a.png"), Png("in/b.png"))
            ' A second attach continues the numbering at 00003; its 12 px width shows that the
            ' boxes keep the order the files came in.
            Attach(frm, Png("in/c.png", 12))
            Assert.Equal({"00001", "00002", "00003"}, Names(frm))
            Assert.Equal({"00001"}, Names(frm, True))
            Assert.Equal({10, 10, 12}, Pics(frm).Select(Function(p) Width(p)).ToArray())
            ' The working folder holds one file per picture, named by its number.
            Assert.Equal({"00001.png", "00002.png", "00003.png"}, Files(Work))
        End Sub)
    End Sub

    <Fact>
    Sub ClickSelectsAndRemoveDeleteKeyAndRemoveAllTakeThemOff()
        UI.Run(Sub()
            Dim frm = Open()
            Attach(frm, Png("in/a.png"), Png("in/b.png"), Png("in/c.png"))
            frm.Pic_Click(Pics(frm)(1), EventArgs.Empty)
            Assert.True(UI.Ctl(Of Control)(frm, "B_REMOVE").Enabled)
            UI.Click(frm, "B_REMOVE")
            Assert.Equal({"00001", "00003"}, Names(frm))
            frm.Pic_Click(Pics(frm)(0), EventArgs.Empty)
            ' The Delete key removes the selected picture, as B_REMOVE does.
            frm.Form_KeyDown(frm, New KeyEventArgs(Keys.Delete))
            Assert.Equal({"00003"}, Names(frm))
            UI.Click(frm, "B_REMOVE_ALL")
            Assert.Empty(Pics(frm))
            ' Remove All also empties the working folder.
            Assert.Empty(Files(Work))
        End Sub)
    End Sub

    <Fact>
    Sub MainThumbnailMovesTheTag()
        UI.Run(Sub()
            Dim frm = Open()
            Attach(frm, Png("in/a.png"), Png("in/b.png"))
            ' Only the Thumbnail tag moves; the pictures keep their names and order.
            MainThumbnail(Pics(frm)(1))
            Assert.Equal({"00001", "00002"}, Names(frm))
            Assert.Equal({"00002"}, Names(frm, True))
        End Sub)
    End Sub

    <Fact>
    Sub SavingKeepsEachItemsPicturesAndBrowsingShowsThem()
        UI.Run(Sub()
            Dim frm = Open()
            Attach(frm, Png("in/a.png"), Png("in/b.png"), Png("in/c.png"))
            MainThumbnail(Pics(frm)(1))
            frm.Pic_Click(Pics(frm)(2), EventArgs.Empty)
            ' T6-A is left with two pictures, the second tagged, before saving.
            UI.Click(frm, "B_REMOVE")
            Save(frm)
            UI.Browse(frm, "T6-B")
            ' Browsing to T6-B shows none of T6-A's pictures, since pictures belong to one item.
            Assert.Empty(Pics(frm))
            Attach(frm, Png("in/d.png", 12))
            Save(frm)
            ' Saved pictures go under product/<item id>, and the numbering starts again at 00001
            ' for each item.
            Assert.Equal({"00001.png", "00002.png"}, Files("product/T6-A"))
            Assert.Equal({"00001.png"}, Files("product/T6-B"))
            UI.Browse(frm, "T6-A")
            Assert.Equal({"00001", "00002"}, Names(frm))
            Assert.Equal({"00002"}, Names(frm, True))
            UI.Browse(frm, "T6-B")
            Assert.Equal({"00001"}, Names(frm, True))
            Assert.Equal(12, Width(Pics(frm)(0)))
        End Sub)
    End Sub

    <Fact>
    Sub LinkAndUnlinkMakeSquareThumbnails()
        UI.Run(Sub()
            Dim frm = Open()
            ' The 40 px source lies in the MT_ITE folder, named by the last grid cell below.
            Png("MT_ITE/T6C1.png", 40)
            Dim dgv1 = UI.Ctl(Of DataGridView)(frm, "DGV1"), dgv4 = UI.Ctl(Of DataGridView)(frm, "DGV4")
            dgv1.Rows.Add(False, "T6C1", "Red", False, "", "", 0, False, 0, 0, "ITE-001", "T6C1.png")
            Dim h = dgv1.Rows(0).Height
            frm.Event_MenuClick(UI.Ctl(Of Control)(frm, "B_LINK"), EventArgs.Empty)
            ' The thumbnail made on linking is square, as wide as one grid row is high, and goes
            ' into the thumb subfolder while the source stays in place.
            Assert.Equal(h, Width(Path.Combine(Root, "MT_ITE/thumb/T6C1.png")))
            Assert.Equal({"T6C1.png"}, Files("MT_ITE"))
            ' Ticking the first cell of the DGV4 row marks it for unlinking, which makes a
            ' thumbnail of the same size under TEMPORARY/thumb.
            dgv4.Rows(0).Cells(0).Value = True
            frm.Event_MenuClick(UI.Ctl(Of Control)(frm, "B_UNLINK"), EventArgs.Empty)
            Assert.Equal(h, Width(Path.Combine(Root, "MT_ITE/TEMPORARY/thumb/T6C1.png")))
        End Sub)
    End Sub

    <Fact>
    Sub DoubleClickShowsThatPicture()
        UI.Run(Sub()
            Dim frm = Open()
            Attach(frm, Png("in/a.png"), Png("in/b.png", 12))
            Dim shown As Image = Nothing
            ' The predicate limits the handler to a form holding a PictureBox, the viewer the
            ' double-click opens.
            UI.OnDialog(Of Form)(Sub(f)
                shown = f.Controls.OfType(Of PictureBox)().First().Image
                f.Close()
            End Sub, Function(f) f.Controls.OfType(Of PictureBox)().Any())
            frm.Pic_DoubleClick(Pics(frm)(1), New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
            ' The 12 px width shows that the second picture, the one double-clicked, is displayed.
            Assert.Equal(12, shown.Width)
        End Sub)
    End Sub

    <Fact>
    Sub LastColumnHeadersShowTheHeaderImage()
        UI.Run(Sub()
            Dim frm = Open()
            UI.Ctl(Of TabControl)(frm, "TC").SelectedTab = UI.Ctl(Of TabPage)(frm, "TP1")
            Dim img = New Bitmap(Path.Combine(Application.StartupPath, "File/IMG/ImageHeader.png"))
            ' 576 is 24 × 24: the scan finds the first fully opaque pixel in the header image's
            ' top-left 24-pixel square.
            Dim p = Enumerable.Range(0, 576).Select(Function(i) New Point(i Mod 24, i \ 24)).First(Function(q) img.GetPixel(q.X, q.Y).A = 255)
            For Each name In {"DGV1", "DGV4"}
                Dim dgv = UI.Ctl(Of DataGridView)(frm, name)
                UI.Ctl(Of TabControl)(frm, "TC1").SelectedTab = CType(dgv.Parent, TabPage)
                Dim r = dgv.GetCellDisplayRectangle(dgv.ColumnCount - 1, -1, False)
                Dim shot As New Bitmap(dgv.Width, dgv.Height)
                dgv.DrawToBitmap(shot, New Rectangle(0, 0, dgv.Width, dgv.Height))
                ' That pixel is looked for at the last column's header, its centre less 13 px
                ' across and its top edge down, in the drawn grid.
                Assert.Equal(img.GetPixel(p.X, p.Y), shot.GetPixel(CInt(r.X + r.Width / 2 - 13) + p.X, r.Y + p.Y))
            Next
        End Sub)
    End Sub

    <Fact>
    Sub AttachmentsAreAddedAndMarkTheMenu()
        UI.Run(Sub()
            Dim frm = Open()
            Dim listed As String() = Nothing
            ' Two handlers are queued for MT_UPLOAD: the first clicks B_ADD, whose file dialog
            ' takes doc.png, and the second reads the file list and closes the dialog.
            UI.OnDialog(Of MT.MT_UPLOAD)(Sub(d) UI.Click(d, "B_ADD"))
            UI.OnFileDialog("""" & Png("in/doc.png") & """", "Open")
            UI.OnDialog(Of MT.MT_UPLOAD)(Sub(d)
                listed = UI.Ctl(Of ListBox)(d, "LB_FILE").Items.Cast(Of String)().ToArray()
                d.Close()
            End Sub)
            Assert.False(frm.M_ATTACH.Checked)
            frm.M_ATTACH.PerformClick()
            Assert.Equal({"doc.png"}, listed)
            ' Attachments are stored under the attach path, in MT_ITE_MAIN/<item id>.
            Assert.Equal({"doc.png"}, Files("att/MT_ITE_MAIN/T6-A"))
            ' M_ATTACH is checked for an item with attachments and follows the item being browsed.
            Assert.True(frm.M_ATTACH.Checked)
            UI.Browse(frm, "T6-B")
            Assert.False(frm.M_ATTACH.Checked)
            UI.Browse(frm, "T6-A")
            Assert.True(frm.M_ATTACH.Checked)
        End Sub)
    End Sub
End Class
