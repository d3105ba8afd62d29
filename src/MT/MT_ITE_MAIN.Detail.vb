' Backs the item master form's detail work: checking the form before a save, enabling, clearing
' and building its controls, turning selected option tags into variant rows, reloading an item's
' stored attributes and images, and writing the detail rows to the database. The methods share
' form state: the grids DGV1 to DGV4, the attribute panel SC1.Panel1, T_ID, Var_Category,
' Var_ClickNew, and the Var_DataSet tables with their matching Var_Adapter entries 0 to 3.
' Function_AllowSave returns True to block a save. Sub_InsertDetail fills Var_DataSet from the
' grids and pushes it through the adapters. Sub_GenerateProducts disables the link buttons, and
' the parameterless Sub_ControlEnable turns them back on.
Imports System.IO
Imports CustomClass
Imports MySql.Data.MySqlClient
Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

#Region "VARIABLE"

#End Region

#Region "DELEGATE FUNCTION"
    ''' <summary>
    ''' Returns True when the save must be blocked and False only when every check passes. Checks
    ''' run in a fixed order: prefix, group, unit, category, Specific grid, Package grid, variant
    ''' IDs, duplicate IDs. Each shows its own message and returns at the first failure, so a later
    ''' check runs only once the earlier ones pass.
    ''' </summary>
    Function Function_AllowSave() As Boolean
        Dim Loc_Category As Object
        With Me
            ' Committing pending edits in all four grids first lets the checks below see values
            ' the user is still typing.
            .DGV1.EndEdit()
            .DGV2.EndEdit()
            .DGV3.EndEdit()
            .DGV4.EndEdit()
            If InvalidComboBox(.C_PREFIX, "Number Prefix") Then Return True
            ' An empty group is allowed. A typed one is looked up in ame_mt_ite_gro with the
            ' condition tin_inactive null or 0, so only active groups pass.
            If Not .T_GRO.Text.Trim = "" Then
                If InvalidTextBoxDatabase(.T_GRO, {"Item Group"}, "ame_mt_ite_gro", "var_id",
                                          "var_id", "=", .T_GRO.Text.Trim, "AND", "COALESCE(tin_inactive, 0)", "=", 0) Then Return True
            End If

            ' The unit has no empty test before it, so it is always checked against active units
            ' in ame_mt_uom.
            If InvalidTextBoxDatabase(.T_UOM, {"Unit of Measure"}, "ame_mt_uom", "var_id",
                                          "var_id", "=", .T_UOM.Text.Trim, "AND", "COALESCE(tin_inactive, 0)", "=", 0) Then Return True
            '++++++++++++++++++++++
            Loc_Category = (From apt As Control In .GB1.Controls
                       Where TypeOf apt Is CheckBox
                       Where CType(apt, CheckBox).Checked
                       Select apt.Tag).LastOrDefault()

            ' The category is the Tag of the last checked box in GB1, in control order. With
            ' several boxes ticked only the last counts, and with none ticked the save is blocked.
            If IsNothing(Loc_Category) Then
                Loading_Message(MSG_TYPE.INFORMATION, MSG_KEY.APP_ERROR, "Category")
                Return True
            End If

            ' Var_Category is set only after a category is found, so a save blocked earlier leaves
            ' the previous value in place.
            Var_Category = Loc_Category
            ' Finds the first non-new Specific row whose cell 0 is empty. The tab switch, focus
            ' and CurrentCell move below take the user straight to it.
            Dim el As DataGridViewCell = _
                    (From apt As DataGridViewRow In .DGV2.Rows
                     Where Not apt.IsNewRow
                     Where IsNothing(apt.Cells(0).Value)
                     Select apt.Cells(0)).FirstOrDefault()

            '++++++++++++++++++++++
            If Not IsNothing(el) Then
                Loading_Message(MSG_TYPE.INFORMATION, MSG_KEY.REQUIRED_FIELD, "Specific")
                .TC.SelectedTab = .TP3
                .DGV2.Focus()
                .DGV2.CurrentCell = el
                Return True
            End If
            '++++++++++++++++++++++
            el = (From apt As DataGridViewRow In .DGV3.Rows
                  Where Not apt.IsNewRow
                  Where IsNothing(apt.Cells(0).Value)
                  Select apt.Cells(0)).FirstOrDefault()
            ' Same rule for the Package grid: an empty cell 0 in any non-new row blocks the save
            ' and opens TP4 on that cell.
            If Not IsNothing(el) Then
                Loading_Message(MSG_TYPE.INFORMATION, MSG_KEY.REQUIRED_FIELD, "Package")
                .TC.SelectedTab = .TP4
                .DGV3.Focus()
                .DGV3.CurrentCell = el
                Return True
            End If

            ' Column 1 holds the variant ID, and an empty one blocks the save with that cell
            ' selected. This check has to come before the grouping below, which calls ToString on
            ' every column 1 value and would throw on Nothing.
            el = (From apt As DataGridViewRow In .DGV1.Rows
                  Where Not apt.IsNewRow
                  Where IsNothing(apt.Cells(1).Value)
                  Select apt.Cells(1)).FirstOrDefault()
            If Not IsNothing(el) Then
                MsgBox("The item '" & el.Value & "' is already existed.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppMsg)
                .TC1.SelectedTab = .TC1_TP1
                .DGV1.Focus()
                .DGV1.CurrentCell = el
                Return True
            End If
            '++++++++++++++++++++++
            Dim Loc_Duplicate = (From apt As DataGridViewRow In .DGV1.Rows
                            Where Not apt.IsNewRow
                            Group apt By Key = apt.Cells(1).Value.ToString()
                                Into Group
                            Where Group.Count > 1
                            Select Key, Group).FirstOrDefault()

            ' Rows are grouped by the ID text in column 1. Only the first duplicated ID is
            ' reported. Every row carrying that ID is painted LightCoral, and nothing here resets
            ' that color later.
            If Not IsNothing(Loc_Duplicate) Then
                MsgBox("Duplicate Item ID.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppMsg)
                .TC1.SelectedTab = .TC1_TP1
                .DGV1.Focus()

                ' Painting column 0 of every matching row marks all copies. For example, three
                ' rows with ID "AB" are all colored, not just the second.
                .DGV1.Rows.Cast(Of DataGridViewRow) _
                    .Where(Function(apt) Not apt.IsNewRow) _
                    .Where(Function(apt) apt.Cells(1).Value.ToString = Loc_Duplicate.Key) _
                    .ToList().ForEach(Sub(apt)
                                          apt.Cells(0).Style.BackColor = Color.LightCoral
                                      End Sub)
                Return True
            End If

        End With
        Return False
    End Function
    ''' <summary>
    ''' Turns the editing controls, the link buttons, and the save, delete, copy and attach menu
    ''' items on or off together from one flag.
    ''' </summary>
    Sub Sub_ControlEnable(ByVal p_bool As Boolean)
        EnableCtrl(p_bool, Me.T_GRO, Me.B_GRO,
                   Me.T_NAME_EN, Me.T_UOM,
                   B_UOM, Me.TC, Me.GB1, Me.K_INC, Me.C_PREFIX, B_LINK, B_UNLINK)
        EnableCtrl(p_bool, Me.M_SAVE, Me.M_DELETE, Me.M_COPY, M_COPY_1, M_COPY_2, Me.M_ATTACH)
    End Sub
    ''' <summary>
    ''' Restyles the attribute panel. When DGV1 or DGV4 has rows, struck-out labels turn RoyalBlue,
    ''' and disabled text and combo boxes get Gainsboro for both back and fore color so their text
    ''' blends in; check boxes turn grey. With both grids empty, check boxes turn RoyalBlue instead.
    ''' </summary>
    Sub Sub_ControlEnable()
        With Me
            If .DGV1.RowCount > 0 Or .DGV4.RowCount > 0 Then
                With Me
                    .SC1.Panel1.Controls _
                        .Cast(Of Control).Where(Function(apt) TypeOf apt Is Label AndAlso apt.Font.Strikeout = True) _
                        .ToList().ForEach(Sub(apt)
                                              apt.ForeColor = Color.RoyalBlue
                                          End Sub)

                    .SC1.Panel1.Controls _
                         .Cast(Of Control).Where(Function(apt) TypeOf apt Is CustomClass.CustomText OrElse TypeOf apt Is ComboBox) _
                         .Where(Function(apt) Not apt.Enabled) _
                         .ToList() _
                         .ForEach(Sub(apt)
                                      apt.BackColor = Color.Gainsboro
                                      apt.ForeColor = Color.Gainsboro
                                  End Sub)

                    .SC1.Panel1.Controls _
                        .Cast(Of Control).Where(Function(apt) TypeOf apt Is CheckBox) _
                        .ToList() _
                        .ForEach(Sub(apt)
                                     apt.ForeColor = Color.Gainsboro
                                 End Sub)
                End With
            Else
                .SC1.Panel1.Controls _
                        .Cast(Of Control).Where(Function(apt) TypeOf apt Is CheckBox) _
                        .ToList() _
                        .ForEach(Sub(apt)
                                     apt.ForeColor = Color.RoyalBlue
                                 End Sub)
            End If

            ' Buttons hosted inside the two grids, and B_LINK and B_UNLINK, are enabled whatever
            ' the row counts, which undoes the link disabling done in Sub_GenerateProducts.
            .DGV1.Controls _
                .Cast(Of Control).Where(Function(apt) TypeOf apt Is Button) _
                .ToList().ForEach(Sub(apt)
                                      apt.Enabled = True
                                  End Sub)

            .DGV4.Controls _
                .Cast(Of Control).Where(Function(apt) TypeOf apt Is Button) _
                .ToList().ForEach(Sub(apt)
                                      apt.Enabled = True
                                  End Sub)

            B_LINK.Enabled = True
            B_UNLINK.Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' Resets the form for a new item. Inputs and all four grids are cleared, T_ID shows ***NEW***
    ''' (the value Sub_AddOrRemoveAttribute would then send as the item key), and the save menu's
    ''' Tag is emptied.
    ''' </summary>
    Sub Sub_ControlClear()
        With Me
            ClearCtrl({.T_GRO, .T_NAME_EN, .T_UOM, .K_INC, .DGV1, .DGV2, .DGV3, .DGV4}, True)
            '+++++++++++++++++++++++++++++++++++++++++++++++
            .T_ID.Text = "***NEW***"
            .M_SAVE.Tag = Nothing
            '+++++++++++++++++++++++++++++++++++++++++++++++
            .SC1.Panel1.Controls.Cast(Of Control).ToList().ForEach(Sub(apt)
                                                                       apt.ResetText()
                                                                   End Sub)
            ' A new item has no tags, and every option box that browsing or saving hid is shown
            ' again.
            .SC1.Panel1.Controls.OfType(Of FlowLayoutPanel).ToList().ForEach(Sub(apt) apt.Controls.Clear())
            .SC1.Panel1.Controls.OfType(Of ComboBox).ToList().ForEach(Sub(apt) apt.Visible = True)
            '+++++++++++++++++++++++++++++++++++++++++++++++
            .GB1.Controls.Cast(Of Control) _
                    .Where(Function(apt) TypeOf apt Is RadioButton OrElse TypeOf apt Is CheckBox) _
                    .ToList().ForEach(Sub(apt)
                                          ' Checked is set through late binding on Object, so one
                                          ' statement serves both RadioButton and CheckBox without
                                          ' separate casts.
                                          CType(apt, Object).Checked = False
                                      End Sub)
        End With
    End Sub
    ''' <summary>
    ''' Builds the sub-forms. There is one call per sm_opt row, ordered by tin_id, and then one call
    ''' per sm_typ row, ordered by tin_level; each call gets that row's id and name.
    ''' </summary>
    Sub Sub_ControlLoad()
        With Me
            Dim Loc_Level As Integer = 10
            Dim DT As DataTable
            DT = GetTable("sm_opt T1",
                      "T1.tin_id, T1.var_name",
                      "T1.tin_id")
            DT.Rows.Cast(Of DataRow).ToList().ForEach(Sub(apt)
                                                          Sub_Operator_SubForm_Load(apt.Item(0), apt.Item(1))
                                                      End Sub)

            DT = GetTable("sm_typ T1",
                      "tin_id, var_name",
                      "T1.tin_level")
            ' Loc_Level, Loc_First and Loc_Height are captured by the lambda and passed to every
            ' type call. Whatever value Loc_Height holds after the loop sizes the splitter below.
            Loc_Level = 30
            Dim Loc_Height As Integer
            Dim Loc_First As Boolean = False
            DT.Rows.Cast(Of DataRow).ToList().ForEach(Sub(apt)
                                                          Sub_TypeSpecific_SubForm_Load(apt.Item(0), apt.Item(1), Loc_Level, Loc_First, Loc_Height)
                                                      End Sub)

            ' The splitter distance is 30 pixels per height unit. For example, a height of 4 gives
            ' a distance of 120.
            .SC1.SplitterDistance = Loc_Height * 30
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the variant grid from the selected option tags. It gathers one list of tag controls
    ''' per visible combo box, hands the lists to Function_Recursive, and adds one grid row per
    ''' combination it returns.
    ''' </summary>
    Sub Sub_GenerateProducts()
        With Me
            Dim apLst As List(Of List(Of Control)) = New List(Of List(Of Control))()

            ' Only visible combo boxes take part. The tag labels of each one's option panel
            ' (FPL_<Tag>) make one list before Function_Recursive combines them.
            .SC1.Panel1.Controls _
                .Cast(Of Control).Where(Function(apt) TypeOf apt Is ComboBox) _
                .Where(Function(apt) apt.Visible) _
                .ToList().ForEach(Sub(apt)
                                      ' Each visible combo box needs a panel in SC1.Panel1 named
                                      ' FPL_ followed by its Tag. The lists are added in control
                                      ' order, so combination order follows panel order.
                                      apLst.Add(.SC1.Panel1.Controls("FPL_" & CStr(apt.Tag)).Controls.Cast(Of Control).ToList())
                                  End Sub)

            ' A Nothing result skips row creation below. The old rows are still removed first,
            ' which leaves the grid empty.
            Dim apCombinations As List(Of List(Of Control)) = Function_Recursive(apLst, Nothing)

            '++++++++++++++++++++++++++++++++++++++++++++++++
            .DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(apt) Not apt.IsNewRow) _
                .ToList().ForEach(Sub(apt)
                                      ' Existing non-new rows are removed before adding, so
                                      ' regenerating replaces the variants rather than appending
                                      ' to them.
                                      .DGV1.Rows.Remove(apt)
                                  End Sub)

            '++++++++++++++++++++++++++++++++++++++++++++++++
            If Not IsNothing(apCombinations) Then
                apCombinations.ForEach(Sub(apt)
                                    Dim apID, apOption As String
                                    '++++++++++++++++++++++
                                    apID = ""
                                    apOption = ""

                                    apt.ForEach(Sub(a)
                                                    ' The variant ID is the tag labels' Tags (value
                                                    ' ids) joined with no separator. Tags "A" and "B"
                                                    ' give "AB", so different Tag sets can build the
                                                    ' same ID. The duplicate check at save time
                                                    ' catches that.
                                                    apID &= a.Tag
                                                End Sub)

                                    apt.ForEach(Sub(a)
                                                    ' The description is the tag texts joined with ",
                                                    ' ". "Red" and "Large" give "Red, Large"; the
                                                    ' separator is added after every combo except the
                                                    ' last.
                                                    apOption += a.Text.Trim()

                                                    If apt.IndexOf(a) < apt.Count - 1 Then
                                                        apOption += ", "
                                                    End If

                                                End Sub)

                                    ' Each row starts unchecked in column 0, followed by the ID
                                    ' and description. These are the columns that
                                    ' Function_AllowSave checks and Sub_InsertDetail writes.
                                    .DGV1.Rows.Add(False, apID, apOption)
                                End Sub)
                ' Linking stays off after generation until the parameterless Sub_ControlEnable
                ' enables B_LINK and B_UNLINK again.
                .B_LINK.Enabled = False
                .B_UNLINK.Enabled = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Reloads what is stored for the item in T_ID. It clears DGV1 and DGV4, unticks every list,
    ''' hides every combo box, then applies the procedure's result tables and refreshes the
    ''' temporary image folder.
    ''' </summary>
    Sub Sub_AddOrRemoveAttribute()
        With Me
            .DGV1.Rows.Clear()
            .DGV4.Rows.Clear()
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            .SC1.Panel1.Controls.Cast(Of Control) _
                .Where(Function(apt) TypeOf apt Is CheckedListBox AndAlso CType(apt, CheckedListBox).CheckedItems.Count > 0) _
                .ToList() _
                .ForEach(Sub(apt)
                             ' The ticks are cleared, not only the selection, so the reload below starts from none.
                             CType(apt, CheckedListBox).CheckedIndices.Cast(Of Integer).ToList().ForEach(Sub(i) CType(apt, CheckedListBox).SetItemChecked(i, False))
                         End Sub)

            .SC1.Panel1.Controls.Cast(Of Control) _
                .Where(Function(apt) TypeOf apt Is ComboBox) _
                .ToList() _
                .ForEach(Sub(apt)
                             ' All combo boxes start hidden. Sub_GenerateProducts uses only
                             ' visible ones, so none take part until something shows them again,
                             ' for example Sub_ControlClear.
                             apt.Visible = False
                         End Sub)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Dim DS As DataSet
            ' Result tables: rows of tables 0 and 1 hold control Tags to tick, table 2 holds a Tag
            ' plus an item index, table 3 holds the image path in its first cell, and table 4 goes
            ' to Sub_StoredAttributes.
            DS = GetProcedure("AME_PRO_LOAD_MT_ITE_MAIN", "P1", .T_ID.Text.Trim(), "P2", UID, "P3", "ITEM_MAIN_ADD_REMOVE_ATTRIBUTE")

            DS.Tables(0).Rows.Cast(Of DataRow).ToList().ForEach(Sub(apt)
                                                                    Dim apControl() As Control
                                                                    ' Every control on the form is searched for a Tag
                                                                    ' equal to the row's first value, and only the first
                                                                    ' match is ticked. That match must be a CheckBox or
                                                                    ' the cast throws; a row with no match is skipped.
                                                                    apControl = Me.GetAllControls().Where(Function(cApt) cApt.Tag = apt(0)).ToArray()

                                                                    If Not apControl.Length = 0 Then
                                                                        CType(apControl(0), CheckBox).Checked = True
                                                                    End If
                                                                End Sub)
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Load Type
            DS.Tables(1).Rows.Cast(Of DataRow).ToList().ForEach(Sub(apt)
                                                                    Dim apControl() As Control
                                                                    ' Same lookup as for table 0, applied to the type
                                                                    ' rows.
                                                                    apControl = Me.GetAllControls().Where(Function(cApt) cApt.Tag = apt(0)).ToArray()

                                                                    If Not apControl.Length = 0 Then
                                                                        CType(apControl(0), CheckBox).Checked = True
                                                                    End If
                                                                End Sub)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Load CheckedList


            DS.Tables(2).Rows.Cast(Of DataRow).ToList().ForEach(Sub(apt)
                                                                    Dim apControl() As Control
                                                                    ' The first match must be a CheckedListBox, and
                                                                    ' column 1 must be an item index within its item
                                                                    ' count for SetItemChecked to succeed.
                                                                    apControl = Me.GetAllControls().Where(Function(cApt) cApt.Tag = apt(0)).ToArray()

                                                                    If Not apControl.Length = 0 Then
                                                                        CType(apControl(0), CheckedListBox).SetItemChecked(apt.Item(1), True)
                                                                    End If
                                                                End Sub)

            ' Stored attributes are applied before the image step and before the panel is restyled
            ' at the end.
            Sub_StoredAttributes(DS.Tables(4))
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Load Image
            Dim ImageUrl As String = NullOK(DS.Tables(3).Rows(0)(0))

            ' Images are refreshed only when TEMPORARY exists. Its top-level image files are
            ' deleted, and then those in MT_ITE are copied in, so TEMPORARY mirrors the stored
            ' images.
            If DirectoryExists(ImageUrl & "\MT_ITE\TEMPORARY") Then
                My.Computer.FileSystem.GetFiles(ImageUrl & "\MT_ITE\TEMPORARY", FileIO.SearchOption.SearchTopLevelOnly, ("*.jpg"), ("*.jpeg"), ("*.png"), ("*.bmp"), ("*.gif"), ("*.ico")).ToList() _
                        .ForEach(Sub(apt) _
                                     File.Delete(apt))

                ' The copy does not overwrite, so it relies on the delete above having removed any
                ' file with the same name.
                My.Computer.FileSystem.GetFiles(ImageUrl & "\MT_ITE", FileIO.SearchOption.SearchTopLevelOnly, ("*.jpg"), ("*.jpeg"), ("*.png"), ("*.bmp"), ("*.gif"), ("*.ico")).ToList() _
                       .ForEach(Sub(apt) _
                                    File.Copy(apt, _
                                              ImageUrl & "\MT_ITE\TEMPORARY" & "\" & System.IO.Path.GetFileName(apt)))
            End If

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Var_ClickNew = False
            ' Var_ClickNew is cleared first, and the panel is then restyled from the freshly
            ' loaded grid contents.
            Sub_ControlEnable()
        End With

    End Sub
    ''' <summary>
    ''' Writes the detail of item p_num. Grid rows go into Var_DataSet tables 0 to 2 and the main
    ''' picture into table 3. Images go to the item's product folder. Then the procedure clears the
    ''' stored detail and the four adapters write the new rows.
    ''' </summary>
    Sub Sub_InsertDetail(ByVal p_num As String)
        With Me
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Var_DataSet.Tables(0).Rows.Clear()
            ' Tables 0 to 2 are emptied so that only the current grid rows are written. Table 3 is
            ' not cleared here.
            Var_DataSet.Tables(1).Rows.Clear()
            Var_DataSet.Tables(2).Rows.Clear()

            Dim Loc_Command As MySqlCommandBuilder
            ' COALESCE turns a null path, and NullOK a missing row, into an empty string, so the
            ' DirectoryExists check below fails instead of the read throwing.
            Dim Loc_Path As String = NullOK(GetTable("ame_sys_config",
                                                     "COALESCE(var_name,'')",
                                                     ,
                                                     {"var_id", "=", "IMG_PATH"}).AsEnumerable.ElementAtOrDefault(0)?(0))
            Dim Loc_Index As Integer = 0
            Dim Loc_PicChange As Boolean
            If DirectoryExists(Loc_Path) Then
                ' Loc_Index counts the non-thumb files in TEMPORARY and its subfolders, and every
                ' fifth one (index 0, 5, 10 and so on) is assigned to var_pic_main, so the last
                ' assignment wins. For example, seven files leave the sixth file. When the thumb
                ' folder is missing it is created instead, and var_pic_main is left unchanged.
                If DirectoryExists(Loc_Path & "\MT_ITE\TEMPORARY\thumb") Then
                    My.Computer.FileSystem.GetFiles(Loc_Path & "\MT_ITE\TEMPORARY", FileIO.SearchOption.SearchAllSubDirectories).Where(Function(apt) Not apt.ToLower().Contains("thumb")).ToList() _
                    .ForEach(Sub(apt)
                                 If Loc_Index Mod 5 = 0 Then
                                     .var_pic_main = apt
                                 End If
                                 Loc_Index += 1
                             End Sub)
                Else
                    IO.Directory.CreateDirectory(Loc_Path & "\MT_ITE\TEMPORARY\thumb")
                End If
                Loc_PicChange = True
            End If
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Insert Attributes
            .DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(aps) Not aps.IsNewRow).ToList() _
                    .ForEach(Sub(aps)
                                 With Me
                                     ' Each table 0 row is the item number with one variant's ID
                                     ' (column 1) and its Option text (column 2).
                                     Var_DataSet.Tables(0).Rows.Add(p_num,
                                                                    aps.Cells(1).Value.ToString(),
                                                                    aps.Cells(2).Value
                                                                   )
                                 End With
                             End Sub)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Insert Specific
            .DGV2.Rows.Cast(Of DataGridViewRow).Where(Function(aps) Not aps.IsNewRow) _
            .ToList().ForEach(Sub(aps)
                                  ' Each Specific row stores the item number with cells 0 and 1.
                                  ' Function_AllowSave has already rejected an empty cell 0 in
                                  ' this grid.
                                  Var_DataSet.Tables(1).Rows.Add(p_num,
                                                                 aps.Cells(0).Value,
                                                                 aps.Cells(1).Value
                                                                )
                              End Sub)
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Insert Packaging
            .DGV3.Rows.Cast(Of DataGridViewRow).Where(Function(aps) Not aps.IsNewRow) _
                .ToList().ForEach(Sub(aps)
                                      ' Each packaging row carries the item number and then cells
                                      ' 0 to 7 in grid order, so the grid's column order must
                                      ' match table 2's columns.
                                      Var_DataSet.Tables(2).Rows.Add(p_num,
                                                                     aps.Cells(0).Value,
                                                                     aps.Cells(1).Value,
                                                                     aps.Cells(2).Value,
                                                                     aps.Cells(3).Value,
                                                                     aps.Cells(4).Value,
                                                                     aps.Cells(5).Value,
                                                                     aps.Cells(6).Value,
                                                                     aps.Cells(7).Value
                                                                    )
                                  End Sub)

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ Create Folder For Image
            Loc_Path += "\product\" & p_num
            ' A new folder is created when missing. Otherwise every file in it is deleted, so only
            ' this save's images remain.
            If Not DirectoryExists(Loc_Path) Then
                IO.Directory.CreateDirectory(Loc_Path)
            Else
                My.Computer.FileSystem.GetFiles(Loc_Path).ToList() _
                 .ForEach(Sub(apt)
                              File.Delete(apt)
                          End Sub)

            End If

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If .FLP.Controls.Count > 0 Then
                Dim apLocation As String = ""
                ' The main picture is the first PictureBox in FLP that has child controls. Only
                ' its file name is stored in table 3, with flag 1; with no such picture, table 3
                ' gets no row here.
                Dim apPicture As Control = .FLP.Controls.Cast(Of Control).Where(Function(X) TypeOf X Is PictureBox).Where(Function(apt) apt.Controls.Count > 0).FirstOrDefault()

                If Not IsNothing(apPicture) Then
                    apLocation = System.IO.Path.GetFileName(TryCast(apPicture, PictureBox).ImageLocation.Replace("\", "/"))
                    Var_DataSet.Tables(3).Rows.Add(p_num, apLocation, 1)
                End If

                Dim Loc_PathConFIG As String = Application.StartupPath & "\File\IMG\MT_ITE_MAIN"
                ' Image files in the startup folder File\IMG\MT_ITE_MAIN are copied, with
                ' overwrite, only when their name without extension matches the name of a control
                ' in FLP.
                My.Computer.FileSystem.GetFiles(Loc_PathConFIG,
                                                FileIO.SearchOption.SearchTopLevelOnly,
                                                ("*.jpg"), ("*.jpeg"), ("*.png"), ("*.bmp"), ("*.gif"), ("*.ico")).Where(Function(apt) .FLP.Controls.ContainsKey(Path.GetFileNameWithoutExtension(apt))).ToList() _
                                                                    .ForEach(Sub(apt)
                                                                                 File.Copy(apt, Loc_Path & "\" & Path.GetFileName(apt), True)
                                                                             End Sub)

            End If

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP",
                            "P1", p_num,
                            "P2", UID,
                            "P3", "ITEM_MAIN_INSERT",
                            "P4", "")


            ' The delete procedure runs before the updates, so stored detail for p_num is replaced
            ' rather than doubled. A command builder is attached to each adapter before its Update
            ' so that insert commands can be generated for the added rows.
            Loc_Command = New MySqlCommandBuilder(Var_Adapter(0))
            Var_Adapter(0).Update(Var_DataSet.Tables(0))


            Loc_Command = New MySqlCommandBuilder(Var_Adapter(1))
            Var_Adapter(1).Update(Var_DataSet.Tables(1))


            Loc_Command = New MySqlCommandBuilder(Var_Adapter(2))
            Var_Adapter(2).Update(Var_DataSet.Tables(2))

            Loc_Command = New MySqlCommandBuilder(Var_Adapter(3))
            Var_Adapter(3).Update(Var_DataSet.Tables(3))
        End With
    End Sub
#End Region
End Class
End Namespace
