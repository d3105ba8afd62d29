' Runs the item master form's commands: new, save, delete, copy, import, export, attach, loading a
' record when paging, and moving detail items between the unlinked grid DGV1 and the linked grid
' DGV4. Database work goes through stored procedures and the table helpers, and the grids are
' rebuilt from the procedure results afterwards. State shared across the methods: T_ID holds the
' current item id, M_SAVE.Tag chooses insert (Nothing) or update (any value) on the next save, and
' Var_ClickNew marks new-entry mode. Sub_MenuNew and Sub_MenuCopy(True) clear M_SAVE.Tag, while a
' successful insert and a load that finds the item set it to "SAVE".
Imports CustomClass
Imports CustomClass.CustomModule
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits Form

    '/*Linked or Unlinked Item*/
    Public Sub Sub_InsertDetailItemProperty(ByVal p_num As String, ByVal sender As Object)
        ' A click on B_LINK takes the DGV1 rows with an Item ID, stores them as linked, reloads
        ' DGV4, makes thumbnails and removes the rows from DGV1. B_UNLINK does the reverse for the
        ' ticked DGV4 rows. Any other sender runs neither branch and only reaches
        ' Sub_ControlEnable at the end.
        If sender Is B_LINK Then
            Dim dat_dest As String
            Dim dat_source As DataSet

            'Fix Bug DGV
            DGV1.EndEdit()
            DGV1.Select()

            '/*Running query for link to DGV1*/
            ' A row is meant for linking when the item look-up has put an item in its Item ID cell.
            Dim rows As List(Of DataGridViewRow) = DGV1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not IsNothingOrEmptyString(r.Cells(10).Value)).ToList()
            ' Ending the edit first means a value typed last into a cell is already committed when
            ' the rows are filtered. P4 is one quoted, comma-joined string of the rows' column-1
            ' codes: codes A1 and B2 give 'A1','B2'.
            ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", _
                            "P1", p_num, _
                            "P2", UID, _
                            "P3", "ITEM_MAIN_LINK", _
                            "P4", "'" & String.Join("','", rows.Select(Function(r) r.Cells(1).Value).ToArray()) & "'")
            ' The procedure only gets the codes, so the rows' other cells (from Option on, in
            ' sm_ite_det's column order) are stored here.
            Dim cols() As String = {"var_option", "tin_inventory", "var_barcode", "var_item_code", "dec_price", "tin_delivery", "dec_min_delivery", "dec_max_delivery", "var_item_id", "var_image"}
            ' SelectMany pairs each column name with the cell two places to its right and flattens
            ' the pairs to name, value, name, value. For example, var_option (index 0) takes
            ' Cells(2), var_item_id (index 8) takes Cells(10) and var_image (index 9) takes
            ' Cells(11). Each update is keyed on this item's p_num and the row's code in Cells(1).
            rows.ForEach(Sub(r) UpdateTable("sm_ite_det", {"var_id", "=", p_num, "AND", "var_code", "=", r.Cells(1).Value}, cols.SelectMany(Function(c, i) {c, r.Cells(i + 2).Value}).ToArray()))

            '/*BIND IMAGE PATH PRODUCT*/
            dat_dest = NullOK(GetTable( _
                             "ame_sys_config", _
                             "COALESCE(var_name,'')", _
                             Nothing, _
                             {"var_id", "=", "IMG_PATH"}, _
                             Nothing, _
                             Nothing).AsEnumerable().ElementAtOrDefault(0)?(0))

            ' DGV4 is rebuilt from the procedure's first table for the item in T_ID, so it shows
            ' the linked list as it stands after the update above.
            DGV4.Rows.Clear()
            dat_source = GetProcedure( _
                             "AME_PRO_LOAD_MT_ITE_MAIN", _
                             "P1", T_ID.Text.Trim, _
                             "P2", UID, _
                             "P3", "ITEM_MAIN_LINK")

            ' Each DataRow maps to a grid row as follows: column 0 is an unticked check box,
            ' columns 1 to 11 take Item(0) to Item(10), column 12 stays empty and column 13 takes
            ' Item(12). Item(11) is not placed in the grid.
            dat_source.Tables(0).Rows.Cast(Of DataRow).ToList().ForEach(Sub(r)
                                                                            DGV4.Rows.Add( _
                                                                                False, _
                                                                                r.Item(0), _
                                                                                r.Item(1), _
                                                                                r.Item(2), _
                                                                                r.Item(3), _
                                                                                r.Item(4), _
                                                                                r.Item(5), _
                                                                                r.Item(6), _
                                                                                r.Item(7), _
                                                                                r.Item(8), _
                                                                                r.Item(9), _
                                                                                r.Item(10), _
                                                                                Nothing, _
                                                                                r.Item(12))

                                                                        End Sub)

            '/*EXECUTE IMAGE UNLINK*/
            If DirectoryExists(dat_dest) = True Then

                '/IF NOT EXIT DIRECTORY ITEM/THUMB, IT WILL CREATE/
                If DirectoryExists(dat_dest & "\MT_ITE\thumb") = False Then
                    ' Only the innermost folder is tested. CreateDirectory also creates MT_ITE if
                    ' it is missing.
                    IO.Directory.CreateDirectory(dat_dest & "\MT_ITE\thumb")
                End If

                ' Each moved row's image, whose file name is in Cells(11) under MT_ITE, is scaled
                ' to a square as tall as the grid row, so a row 22 pixels high gives a 22x22
                ' bitmap. The bitmap is saved under thumb with the same name. Any failure, such as
                ' a missing file, skips that row without a message.
                rows.ForEach(Sub(r)
                                Try
                                    Using stream As New System.IO.StreamReader(dat_dest & "\MT_ITE\" & NullOK(r.Cells(11).Value))
                                        Dim Oriimage = System.Drawing.Image.FromStream(stream.BaseStream)
                                        Dim Bitmap = New Bitmap(Oriimage, r.Height, r.Height)
                                        ' The whole target path has its backslashes replaced with
                                        ' forward slashes before saving. Only the file name comes
                                        ' from the cell.
                                        Bitmap.Save((dat_dest & "\MT_ITE\thumb\" & r.Cells(11).Value).Replace("\", "/"))
                                        Bitmap.Dispose() : Oriimage.Dispose()
                                    End Using
                                Catch ex As Exception
                                End Try
                            End Sub)

                ' This copies every top-level file with these image extensions into thumb and keeps
                ' the thumbnails made above. Each failed copy (an existing target too) is ignored.
                My.Computer.FileSystem _
                     .GetFiles(dat_dest & "\MT_ITE", FileIO.SearchOption.SearchTopLevelOnly, "*.jpg", "*.jpeg", "*.png", "*.bmp", "*.gif", "*.ico") _
                     .ToList() _
                     .ForEach(Sub(r)
                                  Try
                                      ' Path.GetFileName keeps only the name, so every copy lands
                                      ' directly in thumb, next to the scaled images.
                                      File.Copy(r, dat_dest & "\MT_ITE\thumb\" & Path.GetFileName(r), False)
                                  Catch ex As Exception
                                  End Try
                              End Sub)


            End If

            ' Rows are removed only after the thumbnail loop, because that loop still reads their
            ' cells. rows is a separate list, so removing grid rows does not disturb the loop.
            rows.ForEach(Sub(r)
                            DGV1.Rows.Remove(r)
                        End Sub)

            ' The tab switches only when at least one row was linked. A click with nothing to link
            ' leaves the current tab in place.
            If rows.Count > 0 Then
                TC1.SelectedTab = TC1_TP2
            End If

        ElseIf sender Is B_UNLINK Then
            ' Unlinking mirrors the link branch with these differences: the rows come from DGV4,
            ' sm_ite_det is not updated here, DGV1 is the grid that gets rebuilt, and thumbnails
            ' and copies go to MT_ITE\TEMPORARY\thumb.
            Dim dat_dest As String
            Dim dat_source As DataSet

            'Fix Bug DGV
            DGV4.EndEdit()
            DGV4.Select()

            '/*Running query for Unlink to DGV1*/
            ' The rows to unlink are the ones ticked in DGV4's check column.
            Dim rows As List(Of DataGridViewRow) = DGV4.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CBool(r.Cells(0).Value)).ToList()


            ' CBool on a check cell that was never set (Nothing) gives False, so only ticked rows
            ' are sent. The mode is ITEM_MAIN_UNLINK, with the same quoted list of column-1 codes.
            ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", _
                            "P1", p_num, _
                            "P2", UID, _
                            "P3", "ITEM_MAIN_UNLINK", _
                            "P4", "'" & String.Join("','", rows.Select(Function(r) r.Cells(1).Value).ToArray()) & "'")

            '/*BIND IMAGE PATH PRODUCT*/
            dat_dest = NullOK(GetTable( _
                             "ame_sys_config", _
                             "COALESCE(var_name,'')", _
                             Nothing, _
                             {"var_id", "=", "IMG_PATH"}, _
                             Nothing, _
                             Nothing).AsEnumerable().ElementAtOrDefault(0)?(0))

            ' DGV1 is refilled with the same column mapping used for DGV4 in the link branch.
            DGV1.Rows.Clear()
            dat_source = GetProcedure( _
                             "AME_PRO_LOAD_MT_ITE_MAIN", _
                             "P1", T_ID.Text.Trim, _
                             "P2", UID, _
                             "P3", "ITEM_MAIN_UNLINK")

            dat_source.Tables(0).Rows.Cast(Of DataRow).ToList().ForEach(Sub(r)
                                                                            DGV1.Rows.Add( _
                                                                                False, _
                                                                                r.Item(0), _
                                                                                r.Item(1), _
                                                                                r.Item(2), _
                                                                                r.Item(3), _
                                                                                r.Item(4), _
                                                                                r.Item(5), _
                                                                                r.Item(6), _
                                                                                r.Item(7), _
                                                                                r.Item(8), _
                                                                                r.Item(9), _
                                                                                r.Item(10), _
                                                                                Nothing, _
                                                                                r.Item(12))

                                                                        End Sub)

            '/*EXECUTE IMAGE UNLINK*/
            If DirectoryExists(dat_dest) = True Then
                '/IF NOT EXIT DIRECTORY ITEM/THUMB/TEMPORARY, IT WILL CREATE/
                If DirectoryExists(dat_dest & "\MT_ITE\TEMPORARY\thumb") = False Then
                    ' Creating TEMPORARY\thumb also creates MT_ITE and TEMPORARY when either is
                    ' missing.
                    IO.Directory.CreateDirectory(dat_dest & "\MT_ITE\TEMPORARY\thumb")
                End If

                rows.ForEach(Sub(r)
                                Try

                                    ' The source image is still read from MT_ITE itself, but the
                                    ' scaled copy is written under TEMPORARY\thumb.
                                    Using stream As New System.IO.StreamReader(dat_dest & "\MT_ITE\" & NullOK(r.Cells(11).Value))
                                        Dim Oriimage = System.Drawing.Image.FromStream(stream.BaseStream)
                                        Dim Bitmap = New Bitmap(Oriimage, r.Height, r.Height)
                                        Bitmap.Save((dat_dest & "\MT_ITE\TEMPORARY\thumb\" & r.Cells(11).Value).Replace("\", "/"))
                                        Bitmap.Dispose() : Oriimage.Dispose()
                                    End Using

                                Catch ex As Exception
                                End Try
                            End Sub)

                ' This pass copies top-level images from MT_ITE\TEMPORARY, not from MT_ITE. With
                ' overwrite False, any thumbnail made just above is kept.
                My.Computer.FileSystem _
                     .GetFiles(dat_dest & "\MT_ITE\TEMPORARY", FileIO.SearchOption.SearchTopLevelOnly, "*.jpg", "*.jpeg", "*.png", "*.bmp", "*.gif", "*.ico") _
                     .ToList() _
                     .ForEach(Sub(r)
                                  Try
                                      File.Copy(r, dat_dest & "\MT_ITE\TEMPORARY\thumb\" & Path.GetFileName(r), False)
                                  Catch ex As Exception
                                  End Try
                              End Sub)

            End If

            rows.ForEach(Sub(r)
                            DGV4.Rows.Remove(r)
                        End Sub)

            ' The switch back to TC1_TP1 happens only when at least one row was unlinked.
            If rows.Count > 0 Then
                TC1.SelectedTab = TC1_TP1
            End If

        End If

        ' This runs after either branch, and also when the sender is neither button.
        Sub_ControlEnable()
    End Sub

    Public Sub Sub_MenuNew()

        ' Resets the form for a new item: controls are enabled, then delete, copy and attach are
        ' turned off because no record exists yet.
        TC.SelectedTab = TP1

        Sub_ControlEnable(True)
        EnableCtrl(False, M_DELETE, M_COPY_1, M_ATTACH)
        Sub_ControlClear()

        M_ATTACH.Image = Nothing
        ' Every top-level file in the program's File\IMG\MT_ITE_MAIN folder is deleted. A file
        ' that cannot be deleted, for example one still in use, is skipped without a message, and
        ' subfolders are left alone.
        If DirectoryExists(Application.StartupPath & "\File\IMG\MT_ITE_MAIN") = True Then
            My.Computer.FileSystem _
                    .GetFiles(Application.StartupPath & "\File\IMG\MT_ITE_MAIN") _
                    .ToList() _
                    .ForEach(Sub(r)
                                 Try
                                     IO.File.Delete(r)
                                 Catch ex As Exception

                                 End Try

                             End Sub)

        End If

        FLP.Controls.Clear()
        ' The guard is needed because Pic_Control can still be Nothing at this point.
        If IsNothing(Pic_Control) = False Then Pic_Control.Clear()

        B_REMOVE.Enabled = False
        B_REMOVE_ALL.Enabled = False

        Prefix()

        ' The flag is set before Sub_ControlEnable runs, so that call sees new-entry mode.
        Var_ClickNew = True

        Sub_ControlEnable()

        ' The form always returns to the first detail tab, whatever tab was open before.
        TC1.SelectedTab = TC1_TP1

    End Sub

    ''' <summary>
    ''' Saves the header to sm_ite and the details through Sub_InsertDetail. The insert path runs
    ''' when M_SAVE.Tag is Nothing and the update path runs otherwise.
    ''' </summary>
    Public Sub Sub_MenuSave()
        Dim itemId As String

        If IsNothing(M_SAVE.Tag) = True Then
            ' A True result from MyPermission stops the save. Create rights are checked for a new
            ' record and Modify rights for an existing one.
            If MyPermission(FrmRep.Master, Permission.Create, UCase(Me.Name)) = True Then Exit Sub
        Else
            If MyPermission(FrmRep.Master, Permission.Modify, UCase(Me.Name)) = True Then Exit Sub
        End If

        ' A True result here also aborts the save, before anything is written.
        If Function_AllowSave() = True Then Exit Sub

        If IsNothing(M_SAVE.Tag) = True Then
            ' The check is case-insensitive through UCase. GetFunction is called twice: once with
            ' P3 = 0 for the existence check, then again with P3 = 1. The second result is the id
            ' that gets inserted.
            If UCase(T_ID.Text.Trim) = "***NEW***" Then
                itemId = GetFunction("AME_FUN_PREFIX_CUSTOM", _
                                  "P1", C_PREFIX.SelectedValue, _
                                  "P2", "MT-ITE-MAIN", _
                                  "P3", 0)


                ' Exist returning True stops the insert, so an id already in sm_ite is never
                ' inserted twice.
                If Exist("sm_ite", _
                         "var_id", {"var_id", "=", itemId}, {"item", itemId}, True) = True Then Exit Sub


                itemId = GetFunction("AME_FUN_PREFIX_CUSTOM", _
                                  "P1", C_PREFIX.SelectedValue, _
                                  "P2", "MT-ITE-MAIN", _
                                  "P3", 1)

            Else
                ' A typed id is used as entered, after trimming, and goes through the same
                ' existence check.
                itemId = T_ID.Text.Trim

                If Exist("sm_ite", _
                         "var_id", {"var_id", "=", itemId}, {"item", itemId}, True) = True Then Exit Sub
            End If


            ' tin_inactive is stored as 1 when K_INC is ticked and 0 otherwise. The creator fields
            ' are filled only on this insert path.
            InsertTable("sm_ite", _
                        "var_id", itemId, _
                        "var_name", T_NAME_EN.Text.Trim, _
                        "var_groupid", T_GRO.Text.Trim, _
                        "var_uomid", T_UOM.Text.Trim, _
                        "var_prefix", C_PREFIX.SelectedValue, _
                        "int_typ_det", Var_Category, _
                        "tin_inactive", If(K_INC.Checked = True, 1, 0), _
                        "var_create", UID, _
                        "dat_created", Now)

            ' The header row is written first, then the details under the same itemId.
            Sub_InsertDetail(itemId)

            ' Setting the tag sends the next save down the update path. T_ID shows the generated
            ' id in place of ***NEW***.
            M_SAVE.Tag = "SAVE"
            T_ID.Text = itemId

            EnableCtrl(True, M_DELETE, M_ATTACH, M_COPY_1, M_COPY_2)

            MyLog(ModuleType.MT_ITE_MAIN, ActionType.Create, itemId)
            Loading_Message(MSG_TYPE.Information, MSG_KEY.Saved, "item", itemId)

        Else
            itemId = T_ID.Text.Trim

            ' On the update path, Exist (called with False) returning False means the item is no
            ' longer in sm_ite. The user is warned, focus returns to T_ID and nothing is written.
            If Exist("sm_ite", _
                            "var_id", {"var_id", "=", itemId}, {"item", itemId}, False) = False Then

                Loading_Message(MSG_TYPE.Warning, MSG_KEY.Not_Exist, "item", itemId)
                T_ID.Focus()
                Exit Sub
            End If

            ' The same fields as the insert are written, but the modifier fields are used instead
            ' of the creator fields.
            UpdateTable("sm_ite", _
                         {"var_id", "=", itemId}, _
                         "var_name", T_NAME_EN.Text.Trim, _
                         "var_groupid", T_GRO.Text.Trim, _
                         "var_uomid", T_UOM.Text.Trim, _
                        "var_prefix", C_PREFIX.SelectedValue, _
                        "int_typ_det", Var_Category, _
                        "tin_inactive", If(K_INC.Checked = True, 1, 0), _
                        "var_modify", UID, _
                        "dat_modified", Now)

            Sub_InsertDetail(itemId)

            MyLog(ModuleType.MT_ITE_MAIN, ActionType.Update, itemId)
            Loading_Message(MSG_TYPE.Information, MSG_KEY.Updated, "item", itemId)

        End If
        ' Both paths end by leaving new-entry mode and calling Sub_AddOrRemoveAttribute.
        Var_ClickNew = False
        Sub_AddOrRemoveAttribute()

    End Sub

    Public Sub Sub_MenuDelete()
        Dim imagePath As String

        ' A True result from the Erase permission check stops the delete before any question is
        ' asked.
        If MyPermission(FrmRep.Master, Permission.Erase, UCase(Me.Name)) = True Then Exit Sub

        ' The delete runs only when the user answers the question with yes (True).
        If Loading_Message(MSG_TYPE.Question, MSG_KEY.Delete, "item", T_ID.Text.Trim) = True Then

            ' The procedure runs in ITEM_MAIN_DELETE mode for the item in T_ID, with no code list.
            ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", _
                            "P1", T_ID.Text.Trim, _
                            "P2", UID, _
                            "P3", "ITEM_MAIN_DELETE", _
                            "P4", "")


            imagePath = GetTable( _
                             "ame_sys_config", _
                             "COALESCE(var_name,'')", _
                             Nothing, _
                             {"var_id", "=", "IMG_PATH"}, _
                             Nothing, _
                             Nothing).AsEnumerable().ElementAtOrDefault(0)?(0)

            ' The item's folder under product in the configured image path is removed with all its
            ' contents, but only if it exists.
            If CustomModule.DirectoryExists(imagePath & "\product\" & T_ID.Text.Trim) = True Then
                My.Computer.FileSystem.DeleteDirectory(imagePath & "\product\" & T_ID.Text.Trim, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            MyLog(ModuleType.MT_ITE_MAIN, ActionType.Delete, T_ID.Text.Trim)
            CustomModule.Loading_Message(MSG_TYPE.Information, MSG_KEY.Deleted, "item", T_ID.Text.Trim)

            ' The delete ends by raising M_NEW's click, so the form moves off the deleted item.
            M_NEW.PerformClick()
        End If

    End Sub

    Public Sub Sub_MenuCopy(ByVal p_bool As Boolean)
        ' For True, the fields on screen are kept but the form becomes a new record. The id
        ' becomes ***NEW*** and the tag is cleared, so the next save inserts.
        If p_bool = True Then
            T_ID.Text = "***NEW***"
            M_SAVE.Tag = Nothing
            ARR_INDEX(OFFSET.Product) = -1

            Sub_ControlEnable(True)

            EnableCtrl(False, M_DELETE, M_ATTACH, M_COPY_1)
            Var_ClickNew = True
        Else
            Dim itemId As String

            Try
                ' The open id is kept before the chosen item is loaded. If it exists in sm_ite,
                ' the form returns to it in update mode with the chosen item's values. For
                ' example, with X open and Y chosen, the fields show Y's data, T_ID shows X, and
                ' saving updates X. An unsaved ***NEW*** form stays new instead.
                itemId = T_ID.Text.Trim
                Dim obj As New DIALOG
                With obj
                    .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_MAIN"
                    .Pro_Param.Add("")
                    .Pro_Param.Add("FALSE")
                    If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' B_N is clicked while ARR_INDEX(OFFSET.Product) points at the chosen item, and the
                        ' index is reset to -1 right after.
                        ARR_INDEX(OFFSET.Product) = INDEX_NUM("sm_ite", .dgv.SelectedRows(0).Cells(0).Value, "")

                        B_N.PerformClick()
                        ARR_INDEX(OFFSET.Product) = -1

                        Sub_ControlEnable(True)
                        EnableCtrl(False, M_DELETE, M_ATTACH, M_COPY_1)

                        If Exist("sm_ite", "var_id", {"var_id", "=", itemId}, {"item", itemId}, False) = True Then
                            M_SAVE.Tag = "Save"
                            T_ID.Text = itemId
                            C_PREFIX.Enabled = False
                        Else
                            T_ID.Text = "***NEW***"
                            M_SAVE.Tag = Nothing
                            C_PREFIX.Enabled = True
                        End If

                    End If
                End With
            Catch ex As Exception
                ' Any exception during the dialog or the load is shown as a message, and the
                ' resets below still run.
                Loading_Message(MSG_TYPE.Problem, MSG_KEY.Unknown, ex.Message)
            End Try
        End If

        ' In both branches, column 13 of every DGV4 and DGV1 row is cleared. That column is where
        ' the loads put the procedure's Item(12).
        DGV4.Rows.Cast(Of DataGridViewRow).ToList.ForEach(Sub(r)
                                                              r.Cells(13).Value = Nothing
                                                          End Sub)

        DGV1.Rows.Cast(Of DataGridViewRow).ToList.ForEach(Sub(r)
                                                              r.Cells(13).Value = Nothing
                                                          End Sub)

        ' Every CustomNumericUpDown directly in SC1.Panel1 is reset to 1. Controls nested deeper
        ' are not reached.
        SC1.Panel1.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is CustomNumericUpDown).ToList.ForEach(Sub(c)
                                                                                                                     CType(c, CustomNumericUpDown).UpDown.Value = 1
                                                                                                                 End Sub)
    End Sub

    Public Sub Sub_MenuChangeKey()

    End Sub

    Public Sub Sub_MenuImport()
        ' A True result from the import permission check stops the command. The dialog is modal
        ' and is disposed once it closes.
        If MyPermission(FrmRep.Master, Permission.SYS_IMPORT, UCase(Me.Name)) = True Then Exit Sub

        With New IE.SYS_IE(IE.SYS_IE.IMP_EXP.IMPORT, IE.SYS_IE.FORM_NAME.MT_ITE_MAIN, "item master")
            .Text = "Item Master"
            .ShowDialog()
            .Dispose()
        End With

    End Sub


    Public Sub Sub_MenuExport()
        ' This follows the same pattern as the import, with the export permission and the EXPORT
        ' mode.
        If MyPermission(FrmRep.Master, Permission.SYS_EXPORT, UCase(Me.Name)) = True Then Exit Sub

        With New IE.SYS_IE(IE.SYS_IE.IMP_EXP.EXPORT, IE.SYS_IE.FORM_NAME.MT_ITE_MAIN, "item master")
            .Text = "Item Master"
            .ShowDialog()
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' The upload dialog gets the module name and the current id. After it closes, MyAttachFile is
    ''' called for the folder MT_ITE_MAIN\&lt;id&gt; with M_ATTACH.
    ''' </summary>
    Public Sub Sub_MenuAttach()
        Dim obj As New MT_UPLOAD
        With obj
            .Param.Add("MT_ITE_MAIN")
            .Param.Add(T_ID.Text.Trim)
            .ShowDialog()
            MyAttachFile("MT_ITE_MAIN\" & T_ID.Text.Trim, "", M_ATTACH)
        End With
    End Sub

    ''' <summary>
    ''' Loads the item in T_ID. All six grids and the panel's text and combo boxes are cleared
    ''' first, so an id that is not found leaves the form blank.
    ''' </summary>
    Public Sub Sub_ButtonPagination()
        Dim dat_data As DataSet

        DGV1.Rows.Clear()
        DGV2.Rows.Clear()

        DGV3.Rows.Clear()

        DGV4.Rows.Clear()
        DGV5.Rows.Clear()
        DGV6.Rows.Clear()
        SC1.Panel1.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is CustomTextBox).ToList.ForEach(Sub(c)
                                                                                                               c.Text = ""
                                                                                                           End Sub)

        '/*Clear Combo Box Text*/
        SC1.Panel1.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is CustomComboEditBox).ToList.ForEach(Sub(c)
                                                                                                                   c.Text = ""
                                                                                                               End Sub)

        ' The type boxes are cleared too; the item's own type, stored attributes (tags) and the
        ' variants built from them are loaded before its linked items.
        GB1.Controls.OfType(Of CheckBox).ToList.ForEach(Sub(c) c.Checked = False)
        Sub_AddOrRemoveAttribute()

        ' The result is read as at least six tables, indexes 0 to 5.
        dat_data = CustomClass.CustomModule.GetProcedure( _
                "AME_PRO_LOAD_MT_ITE_MAIN", _
                "P1", T_ID.Text.Trim, _
                "P2", UID, _
                "P3", "ITEM_MAIN_PAGINATION")

        ' The item counts as found only when table 0 has a row. Otherwise the grids stay empty and
        ' M_SAVE.Tag is left unchanged, but pictures and attachments are still loaded for the id.
        If dat_data.Tables(0).Rows.Count > 0 Then
            Sub_ControlEnable(True)
            C_PREFIX.Enabled = False
            M_SAVE.Tag = "SAVE"

            ' The key is set on table 0's second column before its first row is read.
            dat_data.Tables(0).PrimaryKey = New DataColumn() {dat_data.Tables(0).Columns(1)}
            ' Each CustomLabelGenerator in GB1 gets its value from row 0, at the column its
            ' Get_LabelValue returns.
            GB1.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is CustomLabelGenerator).ToList.ForEach(Sub(c)
                                                                                                                  CType(c, CustomLabelGenerator).Set_LabelValue = dat_data.Tables(0).Rows(0)(CType(c, CustomLabelGenerator).Get_LabelValue())
                                                                                                              End Sub)


            ' DGV2 takes the first two columns of table 1.
            dat_data.Tables(1).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r) DGV2.Rows.Add(r.Item(0), r.Item(1)))

            ' In DGV3, Item(3) and Item(4) are converted to Decimal as they are. Item(5) and
            ' Item(6) are formatted through NumberFormat with Login_SM.
            dat_data.Tables(2).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r)
                                                                        DGV3.Rows.Add( _
                                                                                       r.Item(0), _
                                                                                       r.Item(1), _
                                                                                       r.Item(2), _
                                                                                       CDec(r.Item(3)), _
                                                                                       CDec(r.Item(4)), _
                                                                                       NumberFormat(CDec(r.Item(5)), Login_SM), _
                                                                                       NumberFormat(CDec(r.Item(6)), Login_SM), _
                                                                                       r.Item(7))

                                                                    End Sub)

            ' Rows of table 3 go to DGV4 through Sub_CallDGV4 rather than a direct Rows.Add.
            dat_data.Tables(3).Rows.Cast(Of DataRow).ToList().ForEach(Sub(r)
                                                                          Sub_CallDGV4(DGV4, r)
                                                                      End Sub)

            ' In DGV5, column 0 is unticked, Item(0) to Item(3) are Decimal, Item(4) is formatted,
            ' and Item(5) and Item(6) are copied as they are.
            dat_data.Tables(4).Rows.Cast(Of DataRow).ToList().ForEach(Sub(r)
                                                                          DGV5.Rows.Add( _
                                                                   False, _
                                                                   CDec(r.Item(0)), _
                                                                   CDec(r.Item(1)), _
                                                                   CDec(r.Item(2)), _
                                                                   CDec(r.Item(3)), _
                                                                   NumberFormat(CDec(r.Item(4)), Login_SM), _
                                                                   r.Item(5), _
                                                                   r.Item(6))
                                                                      End Sub)

            ' In DGV6, column 0 is unticked, columns 1 to 3 take Item(0) to Item(2), column 4 is
            ' Item(3) as Decimal, columns 5 to 9 take Item(4) to Item(8), column 10 is empty and
            ' column 11 takes Item(9).
            dat_data.Tables(5).Rows.Cast(Of DataRow).ToList().ForEach(Sub(r)
                                                                          DGV6.Rows.Add( _
                                                                   False, _
                                                                   r.Item(0), _
                                                                   r.Item(1), _
                                                                   r.Item(2), _
                                                                  CDec(r.Item(3)), _
                                                                  r.Item(4), _
                                                                  r.Item(5), _
                                                                  r.Item(6), _
                                                                  r.Item(7), _
                                                                  r.Item(8), _
                                                                  Nothing, _
                                                                  r.Item(9))
                                                                      End Sub)
        End If

        '/Running Function Show Picture When User Pagination Data/
        Load_Pic(T_ID.Text.Trim)
        ' Attachments are looked up under MT_ITE_MAIN\<id>, the same folder Sub_MenuAttach uses.
        MyAttachFile("MT_ITE_MAIN\" & T_ID.Text.Trim, "", M_ATTACH)
        Var_ClickNew = False
        ' The form leaves new-entry mode before control states are refreshed.
        Sub_ControlEnable()
    End Sub


End Class
End Namespace
