' Handles the pictures and the variant-grid tools of the item master form, plus the lookup popup
' that fills its fields. Load_Pic copies an item's images from the image root configured in
' ame_sys_config into a local working folder, renamed 00001, 00002 and so on. It then shows each
' copy as a PictureBox in FLP and puts a red "Thumbnail" tag on the main one. Attach adds more
' copies with the same numbering, and Pic_Click records the selection in the shared Pic_Control
' list that the remove handlers and the Delete key act on. The context-menu handlers apply one
' action to every DGV1 row whose unnamed check column is ticked. The popup handlers use CTRL,
' which records the field that opened the popup, to decide where the picked value goes and which
' control gets focus back.
Imports System.ComponentModel
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports CustomClass
Imports CustomClass.CustomModule

Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits Form
#Region "temporary var"
    Sub Temp_GridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Header cells report index -1, so a double-click on a column or row header picks nothing.
        If e.RowIndex <> -1 And e.ColumnIndex <> -1 Then
            DoubleClick_KeyPress(sender)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the popup grid makes the same pick as a double-click.
    ''' </summary>
    Sub Temp_GridView_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                DoubleClick_KeyPress(sender)
        End Select
    End Sub
    ''' <summary>
    ''' When the popup closes, focus goes back to the field that opened it, as recorded in CTRL. Any
    ''' other value of CTRL sends focus to the variant grid.
    ''' </summary>
    Sub Temp_Form_Closing(sender As Object, e As FormClosingEventArgs)
        Select Case CTRL
            Case CTRL_KEYPRESS.T_ID
                T_ID.Focus()
            Case CTRL_KEYPRESS.T_GRO
                T_GRO.Focus()
            Case CTRL_KEYPRESS.T_UOM
                T_UOM.Focus()
            Case Else
                DGV1.Focus()
                DGV1.Select()
        End Select
    End Sub
    Sub DoubleClick_KeyPress(sender As Object)
        ' The popup is looked up by the name "SHOW" among this form's controls. Every branch below
        ' closes it after using the first selected row.
        Dim popup As Form = TryCast(Controls.Item("SHOW"), Form)
        With TryCast(sender, CustomDataGridView)
            If .SelectedRows.Count > 0 Then
                With .SelectedRows.Item(0)
                    Select Case CTRL
                        Case CTRL_KEYPRESS.T_ID
                            ' First column of the picked row is the product key; it is turned into
                            ' a record index and B_N loads that product into the form.
                            ARR_INDEX(OFFSET.Product) = INDEX_NUM("sm_ite", .Cells(0).Value, "")
                            B_N.PerformClick()
                            popup.Close()
                        Case CTRL_KEYPRESS.T_GRO
                            T_GRO.Text = .Cells(0).Value
                            ' Choosing a group also sets the prefix combo from the row's "Prefix
                            ' Number" column, passed through NullOK.
                            C_PREFIX.SelectedValue = NullOK(.Cells("Prefix Number").Value)
                        Case CTRL_KEYPRESS.T_UOM
                            T_UOM.Text = .Cells(0).Value
                        Case CTRL_KEYPRESS.T_ITE
                            ' For T_ITE, the pick goes into the Item ID cell of whichever DGV1 row
                            ' holds the current cell.
                            Dim rw As DataGridViewRow = DGV1.Rows(DGV1.CurrentCell.RowIndex)
                            ' The text typed in the cell is committed first, so it cannot overwrite the pick.
                            DGV1.EndEdit()
                            rw.Cells("Item ID").Value = .Cells(0).Value
                    End Select
                    popup.Close()
                End With
            End If
        End With
    End Sub
#End Region
    WithEvents BTN_GRID As Button
    WithEvents TXT_GRID As TextBox
    Sub Event_MainThumbnail(ByVal sender As Object, ByVal e As EventArgs)
        ' Every PictureBox in the gallery loses its child controls, which are only the Thumbnail
        ' tags, so at most one picture carries the tag afterwards.
        FLP.Controls.Cast(Of Control) _
                              .Where(Function(f As Control) _
                              TypeOf (f) Is PictureBox) _
                              .ToList _
                              .ForEach(Sub(f As Control)
                                           f.Controls.Clear()
                                       End Sub)
        Dim LBL_THUMB As New Label
        LBL_THUMB.BackColor = Color.Red
        LBL_THUMB.ForeColor = Color.White
        LBL_THUMB.Text = "Thumbnail"
        LBL_THUMB.Size = New Size(65, 16)
        LBL_THUMB.TextAlign = ContentAlignment.TopCenter
        LBL_THUMB.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        ' The sender is the menu item. Its Owner is the shared ContextMenuStrip, whose
        ' SourceControl is the picture that was right-clicked, so the tag goes on that picture.
        Dim pic As PictureBox = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip).SourceControl
        pic.Controls.Add(LBL_THUMB)
    End Sub
    'Link Gambar ke produk 1 per 1
    Sub Event_ButtonAttachClick(ByVal sender As Object, ByVal e As EventArgs) Handles _
    B_ATTACH.Click, CTMS_ATTACH.Click
        ' The first column of the first IMG_PATH row in ame_sys_config is the shared image root;
        ' without that row it is Nothing and the message below is shown.
        Dim AccessPAth As String = GetTable("ame_sys_config", _
                                  "COALESCE(var_name,'')", Nothing, _
                                     {"var_id", "=", "IMG_PATH"}, Nothing, Nothing).AsEnumerable.ElementAtOrDefault(0)?(0)
        ' Both attach paths stop here when the image root is missing or its folder does not exist.
        If DirectoryExists(AccessPAth) = False Then
            MsgBox("The image path has not been configured yet. Please try again...", MsgBoxStyle.Exclamation, AppMsg)
            Exit Sub
        End If
        ' B_ATTACH adds pictures to the gallery. The context-menu attach, handled in the Else
        ' branch, sets one image on the checked grid rows instead.
        If sender Is B_ATTACH Then
            With New OpenFileDialog
                .Filter = "JPEG files (*.jpg)|*.jpg|PNG files (*.png)|*.png|ICO files (*.ico)|*.ico|GIF files (*.gif)|*.gif|BitMap files (*.bmp)|*.bmp"
                .Multiselect = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Working folder under the program's startup path. Load_Pic recreates it per
                    ' item, and the remove and view handlers read it.
                    Dim ThumbPath As String = Application.StartupPath & "\File\IMG\MT_ITE_MAIN"
                    If Not DirectoryExists(ThumbPath) Then
                        IO.Directory.CreateDirectory(ThumbPath)
                    End If
                    'Sort.ASC Berdasarkan Control's Name
                    Dim LastNo As Integer = CInt(If(FLP.Controls.Count > 0, _
                                                     FLP.Controls.Item(FLP.Controls.Count - 1).Name, 0))

                    ' One context menu is shared by every picture added in this batch. Its single
                    ' item moves the Thumbnail tag.
                    Dim CTMS As New ContextMenuStrip
                    CTMS.Items.Add("Main Thumbnail", Nothing, AddressOf Event_MainThumbnail)
                    For Each SourceFile In .FileNames
                        Dim picBox As New PictureBox
                        picBox.ContextMenuStrip = CTMS
                        ' Position of the file in the selection plus LastNo + 1, padded to five
                        ' digits. The copy below takes this name plus the source extension.
                        Dim newName As String = CStr(Array.IndexOf(.FileNames, SourceFile) + (LastNo + 1)).PadLeft(5, "0")
                        picBox.Name = newName
                        picBox.Size = New Size(150, 150)
                        picBox.SizeMode = PictureBoxSizeMode.StretchImage
                        Dim NewPath As String = ThumbPath & "\" & picBox.Name & Path.GetExtension(SourceFile)
                        ' The copy overwrites any file of the same name, so a stale file left with
                        ' that number is replaced.
                        My.Computer.FileSystem.CopyFile(SourceFile, NewPath, True)
                        picBox.ImageLocation = NewPath
                        AddHandler picBox.Click, AddressOf Pic_Click
                        AddHandler picBox.DoubleClick, AddressOf Pic_DoubleClick
                        FLP.Controls.Add(picBox)
                        ' Only when the gallery was empty does the first added picture get the
                        ' Thumbnail tag.
                        If FLP.Controls.Count = 1 Then
                            Dim tagImage As New Label()
                            tagImage.BackColor = Color.Red
                            tagImage.ForeColor = Color.White
                            tagImage.Text = "Thumbnail"
                            tagImage.Size = New System.Drawing.Size(65, 16)
                            tagImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
                            tagImage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
                            picBox.Controls.Add(tagImage)
                        End If
                    Next
                    ' With at least one picture present, Remove All becomes usable.
                    B_REMOVE_ALL.Enabled = True
                End If
            End With
        Else
            With New OpenFileDialog
                .Filter = "JPEG files (*.jpg)|*.jpg|PNG files (*.png)|*.png|ICO files (*.ico)|*.ico|GIF files (*.gif)|*.gif|BitMap files (*.bmp)|*.bmp"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Rows count as checked when the column named "" converts to True. Each such
                    ' row gets the same chosen image.
                    DGV1.Rows.Cast(Of DataGridViewRow) _
                                         .Where(Function(rw As DataGridViewRow) _
                                         CBool(rw.Cells("").Value)) _
                                         .ToList _
                                         .ForEach(Sub(rw As DataGridViewRow)
                                                      Dim Entry_No As String = rw.Cells("Option Code").Value
                                                      ' Each checked variant gets its own copy, named by its code, in the
                                                      ' image root's MT_ITE folder, where the link reads it from.
                                                      rw.Cells("Image Path").Value = Entry_No & Path.GetExtension(.FileName)
                                                      My.Computer.FileSystem.CopyFile(.FileName, AccessPAth & "\MT_ITE\" & Entry_No & Path.GetExtension(.FileName), True)
                                                      ' The cell shows the picture loaded straight from
                                                      ' the chosen source file.
                                                      rw.Cells("Image").Value = Image.FromFile(.FileName)
                                                  End Sub)
                    ' After an image is set, Link and Unlink are switched off.
                    B_LINK.Enabled = False
                    B_UNLINK.Enabled = False
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the picture buttons and every grid context-menu action, and branches on
    ''' which control raised the click. Any exception in a branch is reported through
    ''' Loading_Message instead of propagating.
    ''' </summary>
    Sub Event_ButtonRemoveClick(ByVal sender As Object, ByVal e As EventArgs) Handles _
    B_REMOVE_ALL.Click, B_REMOVE.Click, CTMS_REMOVE.Click, CTMS_PRICE.Click, CTMS_RANGE.Click, _
    CTMS_TURN_ON.Click, CTMS_TURN_OFF.Click, CTMS_SET.Click, CTMS_SET_NOT.Click, CTMS_ATTRIBUTE.Click
        Try
            Dim ThumbPath As String = Application.StartupPath & "\File\IMG\MT_ITE_MAIN"
            If sender Is B_REMOVE Then
                ' Selected pictures leave the gallery only. Their working copies stay in the
                ' folder.
                Pic_Control.ForEach(Sub(SenderPic As PictureBox)
                                        FLP.Controls.Remove(SenderPic)
                                    End Sub)
                Pic_Control.Clear()
                If FLP.Controls.Count > 0 Then
                    B_REMOVE_ALL.Enabled = True
                Else
                    B_REMOVE_ALL.Enabled = False
                End If
                ' The selection rectangles are drawn straight on FLP's surface, so the whole
                ' surface is repainted to erase them.
                objGraphics = FLP.CreateGraphics()
                objGraphics.Clear(SystemColors.ButtonShadow)                'PictureBoxA la refresh graphics kebawah Width,Height jadi tetap ada tanda kotak
                objGraphics.Dispose()
                B_REMOVE.Enabled = False
            ElseIf sender Is B_REMOVE_ALL Then
                If DirectoryExists(ThumbPath) = True Then
                    My.Computer.FileSystem.GetFiles(ThumbPath) _
                        .ToList _
                        .ForEach(Sub(FilePath As String)
                                     ' Each working file goes to the Recycle Bin with the shell
                                     ' dialogs shown. Cancelling throws, which lands in the Catch
                                     ' below and leaves the gallery as it was.
                                     FileIO.FileSystem.DeleteFile(FilePath, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.ThrowException)
                                 End Sub)
                End If
                FLP.Controls.Clear()
                ' Pic_Control is still Nothing when no picture has been clicked.
                If Not IsNothing(Pic_Control) Then Pic_Control.Clear()
                B_REMOVE_ALL.Enabled = False
                objGraphics = FLP.CreateGraphics()
                objGraphics.Clear(SystemColors.ButtonShadow)
                objGraphics.Dispose()
                B_REMOVE.Enabled = False
            ElseIf sender Is CTMS_REMOVE Then
                ' ToList takes a snapshot of the checked rows first, so removing rows does not
                ' change the collection being walked.
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 DGV1.Rows.Remove(rw)
                             End Sub)
            ElseIf sender Is CTMS_ATTRIBUTE Then
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 ' The option values (tags) the row was made of are stored as the
                                 ' item's attributes, as the Add Item Attribute dialog stores one.
                                 SC1.Panel1.Controls.OfType(Of FlowLayoutPanel).SelectMany(Function(p) p.Controls.OfType(Of MyLable)) _
                                     .Where(Function(l) NullOK(rw.Cells("Option").Value).Split({", "}, StringSplitOptions.None).Contains(l.Text)).ToList() _
                                     .ForEach(Sub(l) ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", "P1", T_ID.Text.Trim, "P2", UID, "P3", "ITEM_MAIN_INSERT_ATTRIBUTE", "P4", l.MyKey & ";" & l.Text))
                             End Sub)
                ' After the inserts, the attribute display is rebuilt.
                Sub_AddOrRemoveAttribute()
            ElseIf sender Is CTMS_TURN_ON Then
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 ' Inventory and Delivery are set on checked rows only. Unchecked
                                 ' rows keep their values.
                                 rw.Cells("Inventory").Value = True
                             End Sub)
            ElseIf sender Is CTMS_TURN_OFF Then
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 rw.Cells("Inventory").Value = False
                             End Sub)
            ElseIf sender Is CTMS_SET Then
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 rw.Cells("Delivery").Value = True
                             End Sub)
            ElseIf sender Is CTMS_SET_NOT Then
                DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(rw As DataGridViewRow) _
                    CBool(rw.Cells("").Value)) _
                    .ToList _
                    .ForEach(Sub(rw As DataGridViewRow)
                                 rw.Cells("Delivery").Value = False
                             End Sub)
            ElseIf sender Is CTMS_PRICE Then
                ' The price is entered once and written to every checked row, rounded with
                ' Var_Decimal_Price. Cancelling the dialog changes nothing.
                Dim PriceDialog As New MT_ITE_MAIN_PRICE
                With PriceDialog
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV1.Rows.Cast(Of DataGridViewRow) _
                            .Where(Function(rw As DataGridViewRow) _
                            CBool(rw.Cells("").Value)) _
                            .ToList _
                            .ForEach(Sub(rw As DataGridViewRow)
                                         rw.Cells("Price").Value = ToDouble(.T_PRICE.Text, Var_Decimal_Price)
                                     End Sub)
                    End If
                End With
            ElseIf sender Is CTMS_RANGE Then
                Dim RangeDialog As New MT_ITE_MAIN_RANGE
                With RangeDialog
                    ' The decimal setting travels into the range dialog through Param and is read
                    ' back as Param(0) to round both limits.
                    .Param.Add(Var_Decimal_Price)
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        DGV1.Rows.Cast(Of DataGridViewRow) _
                            .Where(Function(rw As DataGridViewRow) _
                            CBool(rw.Cells("").Value)) _
                            .ToList _
                            .ForEach(Sub(rw As DataGridViewRow)
                                         rw.Cells("Min Delivery").Value = ToDouble(.T_MIN.Text, .Param(0))
                                         rw.Cells("Max Delivery").Value = ToDouble(.T_MAX.Text, .Param(0))
                                     End Sub)
                    End If
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.ERR, MSG_KEY.EXPTR, ex.Message)
        End Try
    End Sub
    Sub Pic_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The selection list is created on the first click, so it stays Nothing until then.
        If IsNothing(Pic_Control) Then
            Pic_Control = New List(Of PictureBox)
        End If
        Dim pic As PictureBox = CType(sender, PictureBox)
        ' Ctrl or Shift adds to the selection and keeps the existing rectangles. A plain click
        ' clears the list and the surface first, then marks only this picture.
        If My.Computer.Keyboard.CtrlKeyDown = True Or My.Computer.Keyboard.ShiftKeyDown = True Then
            objGraphics = FLP.CreateGraphics
            Dim PicPen As _
                Pen = New Pen(SystemColors.Highlight, 5)
            With pic
                ' The rectangle is drawn in FLP coordinates just outside the picture with a
                ' 5-pixel pen. Because it comes from CreateGraphics, any repaint of FLP erases it.
                objGraphics.DrawRectangle(PicPen, .Left - 1, .Top - 1, .Width + 1, .Height + 1)
            End With
            PicPen.Dispose()
        Else
            Pic_Control.Clear()
            objGraphics = FLP.CreateGraphics()
            Dim PicPen As Pen = New Pen(SystemColors.Highlight, 5)
            objGraphics.Clear(SystemColors.ButtonShadow)
            With pic
                objGraphics.DrawRectangle(PicPen, .Left - 1, .Top - 1, .Width + 1, .Height + 1)
            End With
            PicPen.Dispose()
        End If
        objGraphics.Dispose()
        B_REMOVE.Enabled = True

        ' Clicking an already selected picture does not toggle it off. The Contains check only
        ' prevents duplicates.
        If Pic_Control.Contains(pic) = False Then
            Pic_Control.Add(pic)
        End If
    End Sub

    Sub Pic_DoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim ThumbPath As String = Application.StartupPath & "\File\IMG\MT_ITE_MAIN"
        If DirectoryExists(ThumbPath) Then
            Dim pic As PictureBox = CType(sender, PictureBox)
            ' The picture's name matches the working-file name without its extension, for example
            ' 00002 matches 00002.png.
            IO.Directory.GetFiles(ThumbPath) _
                .ToList.ForEach(Sub(SenderPic As String)
                                    ' The working copy named after the picture opens in a window of its own.
                                    If Path.GetFileNameWithoutExtension(SenderPic) = pic.Name Then
                                        ' Each match opens a 600x600 modal window with the image
                                        ' zoomed to fit.
                                        Dim VIEW As New Form With {.Text = pic.Name, .ClientSize = New Size(600, 600)}
                                        VIEW.Controls.Add(New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .Image = Image.FromFile(SenderPic.Replace("\", "/"))})
                                        VIEW.ShowDialog()
                                    End If
                                End Sub)
        End If
    End Sub

    Sub Form_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Delete removes the selected pictures through B_REMOVE, but only once something has been
        ' clicked.
        If e.KeyCode = Keys.Delete And Not IsNothing(Pic_Control) Then
            If Pic_Control.Count > 0 Then
                B_REMOVE.PerformClick()
            End If
        End If
    End Sub

    Sub Load_Pic(ByVal EntryNo As String)
        ' The image root is read the same way as in Event_ButtonAttachClick.
        Dim AccessPAth As String = GetTable("ame_sys_config", _
                                            "COALESCE(var_name,'')", Nothing, _
                                            {"var_id", "=", "IMG_PATH"}, Nothing, Nothing).AsEnumerable.ElementAtOrDefault(0)?(0)

        ' Loading an item clears the gallery, the selection and the working folder before copying,
        ' so no picture from the previous item remains. The old pictures and their tags are disposed.
        FLP.Controls.Cast(Of Control).ToList().ForEach(Sub(c) c.Dispose())
        FLP.Controls.Clear()
        If Not IsNothing(Pic_Control) Then
            Pic_Control.Clear()
        End If

        Dim thumbpath As String = Application.StartupPath & "\File\IMG\MT_ITE_MAIN"
        If DirectoryExists(thumbpath) Then
            ' The whole working folder and its contents are deleted, so numbering for the new item
            ' restarts at 00001.
            My.Computer.FileSystem.DeleteDirectory(thumbpath, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        ' Pictures come from the item's folder under product in the image root. Without that
        ' folder the gallery stays empty and Remove All ends up disabled.
        If IO.Directory.Exists(AccessPAth & "\product\" & EntryNo) Then
            Dim ThumbName As String = ""
            ' The main picture's file name comes from sm_ite_thumb for this entry, on a row
            ' flagged tin_isthumb = 1. With no such row ThumbName stays empty.
            Dim dt As DataTable = GetTable("sm_ite_thumb", "COALESCE(var_name, '')",
                             Nothing, {"var_web_id", "=", EntryNo, "AND", "tin_isthumb", "=", 1}, Nothing, Nothing)
            If dt.Rows.Count > 0 Then
                ThumbName = dt.AsEnumerable.ElementAtOrDefault(0)(0)
            End If

            IO.Directory.CreateDirectory(thumbpath)
            Dim i As Integer = 1

            Dim CTMS As New ContextMenuStrip
            CTMS.Items.Add("Main Thumbnail", Nothing, AddressOf Event_MainThumbnail)
            ' Only top-level files with the listed image extensions are taken, numbered in the
            ' order they are returned. For example, a.jpg and b.png become 00001.jpg and
            ' 00002.png.
            For Each strFile As String In My.Computer.FileSystem.GetFiles(AccessPAth &
                                                                                 "\product\" & EntryNo,
                   FileIO.SearchOption.SearchTopLevelOnly, {"*.jpg", "*.jpeg", "*.png", "*.bmp", "*.gif", "*.ico"})

                Dim NewPath As String = thumbpath & "\" & CStr(i).PadLeft(5, "0") & Path.GetExtension(strFile)
                My.Computer.FileSystem.CopyFile(strFile, NewPath, True)
                Dim picBox As New PictureBox
                picBox.Name = CStr(i).PadLeft(5, "0")
                picBox.Size = New Size(150, 150)
                picBox.ImageLocation = NewPath
                picBox.SizeMode = PictureBoxSizeMode.StretchImage
                picBox.ContextMenuStrip = CTMS
                With picBox
                    AddHandler .Click, AddressOf Pic_Click
                    AddHandler .DoubleClick, AddressOf Pic_DoubleClick
                    FLP.Controls.Add(picBox)
                    ' The tag goes on the copy whose source file name equals the stored thumbnail
                    ' name. ThumbName is then cleared, so only one picture is tagged.
                    If ThumbName = Path.GetFileName(strFile) Then
                        Dim tagImage As New Label()
                        tagImage.BackColor = Color.Red
                        tagImage.ForeColor = Color.White
                        tagImage.Size = New Size(65, 16)
                        tagImage.Text = "Thumbnail"
                        tagImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
                        tagImage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
                        .Controls.Add(tagImage)
                        ThumbName = ""
                    End If
                End With
                i += 1
            Next
        End If

        ' The load ends with no selection, so the surface is cleared and Remove is disabled.
        objGraphics = FLP.CreateGraphics()
        objGraphics.Clear(SystemColors.ButtonShadow)                'PictureBoxA la refresh graphics kebawah Width,Height jadi tetap ada tanda kotak
        objGraphics.Dispose()
        B_REMOVE.Enabled = False
        If FLP.Controls.Count > 0 Then
            B_REMOVE_ALL.Enabled = True
        Else
            B_REMOVE_ALL.Enabled = False
        End If

        If DirectoryExists(AccessPAth & "\MT_ITE\TEMPORARY") Then
            My.Computer.FileSystem.GetFiles(AccessPAth & "\MT_ITE\TEMPORARY",
                   FileIO.SearchOption.SearchTopLevelOnly, {"*.jpg", "*.jpeg", "*.png", "*.bmp", "*.gif", "*.ico"}) _
                .ToList _
                .ForEach(Sub(FilePath As String)
                         End Sub)

            My.Computer.FileSystem.GetFiles(AccessPAth & "\MT_ITE",
                   FileIO.SearchOption.SearchTopLevelOnly, {"*.jpg", "*.jpeg", "*.png", "*.bmp", "*.gif", "*.ico"}) _
                .ToList _
                .ForEach(Sub(FilePath As String)
                         End Sub)
        End If

    End Sub


    Sub Event_DatagridViewMouseDown(sender As Object, e As MouseEventArgs) Handles DGV1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The grid menu is offered only while at least one row is both visible and editable.
            ' Otherwise right-click shows no menu.
            Dim HitTest As DataGridView.HitTestInfo = DGV1.HitTest(e.X, e.Y)
            If IsNothing(DGV1.Rows.Cast(Of DataGridViewRow).
                Where(Function(rw As DataGridViewRow)
                          Return rw.ReadOnly = False And rw.Visible = True
                      End Function).FirstOrDefault) Then
                DGV1.ContextMenuStrip = Nothing
            Else
                DGV1.ContextMenuStrip = CTMS
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a data row opens the item form for that row. Header clicks (-1) do nothing.
    ''' </summary>
    Sub DGV4_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV4.CellDoubleClick
        If e.RowIndex <> -1 Then
            Dim rw As DataGridViewRow = DGV4.Rows.Item(e.RowIndex)
            ' When MyPermission returns True, the handler stops before any form is opened.
            If MyPermission(FrmRep.None, Permission.None, "MT_ITE") = True Then Exit Sub
            ' An open MT_ITE child is reused if GetChild finds one. Otherwise a new one is
            ' created, then it is shown inside the MDI parent F.
            Dim co = GetChild("MT_ITE", "MT_ITE")
            Dim child As MT_ITE = Nothing
            If IsNothing(co) Then
                child = New MT_ITE
            Else
                child = DirectCast(co, MT_ITE)
            End If
            With child
                .BringToFront()
                .MdiParent = F
                .Show()
                ' The record index comes from the row's eleventh cell (index 10) looked up in
                ' ame_mt_ite. It is set after the form is shown, and B_N then loads that record.
                ARR_INDEX(3) = INDEX_NUM("ame_mt_ite", NullOK(rw.Cells(10).Value), "")
                .B_N.PerformClick()
            End With
        End If
    End Sub
End Class
End Namespace
