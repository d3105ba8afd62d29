' Event handlers for the item master form. On entry, attribute and option combo boxes are refilled
' from lookup tables. Committing an option adds a closable label and regenerates products. Menu
' and paging clicks are routed to the form's Sub_ and MOVE_ routines. Item, group, unit and grid
' Item ID searches open as modal DIALOG forms or as inline SHOW panels. The handlers share form
' state: T_ID text is passed to most searches. CTRL records which control started an inline
' search. ARR_INDEX(OFFSET.Product) feeds paging. TXT_GRID must be set by
' Event_DataGridViewEditingControlShowing before OnKeyDownCell reads it.
Imports CustomClass
Imports CustomClass.CustomModule
Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebinds the entered combo box on every entry, so its list follows the current state of the
    ''' other combos rather than a list loaded once.
    ''' </summary>
    Sub Event_ComboBoxEnter(sender As System.Object, e As System.EventArgs)
        '======================================================================================================================
        'SENDER
        Dim CB = TryCast(sender, ComboBox)
        '======================================================================================================================
        'DECLARATION
        Dim TEMP_TEXT As String
        Dim TEMP_O As String
        Dim PARENT As ComboBox
        Dim DT As DataTable
        Dim DT1 As DataTable
        '======================================================================================================================
        'CODING
        If CB.Parent Is GB1 Then
            TEMP_TEXT = CB.Text.Trim
            ' The filter parent is the last combo in GB1, in Controls collection order, whose name
            ' contains "C_A". If there is none, 0 is used below, so only rows with int_parent = 0
            ' are listed.
            PARENT = TryCast(GB1.Controls.OfType(Of Control).Where(Function(X) TypeOf X Is ComboBox).Where(Function(X) X.Name.Contains("C_A")).LastOrDefault, ComboBox)
            ' GetTable gets the table with alias, the column list, Nothing, and a condition array
            ' of field, operator and value. Here it returns the sm_typ_det rows under the chosen
            ' parent.
            DT = GetTable("sm_typ_det T1", "T1.int_id, T1.var_name", Nothing, {"T1.int_parent", "=", If(IsNothing(PARENT), 0, PARENT.SelectedValue)})
            CB.DataSource = DT
            CB.ValueMember = "int_id"
            CB.DisplayMember = "var_name"
            CB.Text = TEMP_TEXT
            ' Selecting all text lets the next keystroke replace the restored text instead of
            ' appending to it.
            CB.SelectAll()
        Else
            TEMP_O = CB.Text.Trim
            ' The combo's Tag carries the option id. The same Tag value filters sm_opt_det here,
            ' in Event_ButtonAddClick and as the FPL_ panel suffix in
            ' Event_ComboBoxSelectionChangeCommitted.
            DT1 = GetTable("sm_opt_det T1", "T1.int_id, T1.var_name", Nothing, {"T1.tin_opt_id", "=", CB.Tag})
            CB.DataSource = DT1
            CB.ValueMember = "int_id"
            CB.DisplayMember = "var_name"
            ' Under Mono a text that matches no value keeps the first value selected, which then
            ' cannot be picked; no selection is left, as on Windows.
            CB.SelectedIndex = -1
            ' The text is restored after the selection is cleared, so the user's entry stays
            ' visible with no list item chosen.
            CB.Text = TEMP_O
            CB.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' The sender is a LinkLabel whose Tag holds an option id. Its values and the current item ID
    ''' prefill MT_ITE_MAIN_OPTION. On OK, an insert message is shown and Sub_AddOrRemoveAttribute
    ''' runs; on any other result nothing changes.
    ''' </summary>
    Sub Event_ButtonAddClick(sender As System.Object, e As System.EventArgs)
        Dim BTN = TryCast(sender, LinkLabel)
        Dim DT As DataTable
        Dim OptionDialog As MT_ITE_MAIN_OPTION
        ' Loads the same option value list that the inline option combos use, filtered by the
        ' link's Tag.
        DT = GetTable("sm_opt_det T1", "T1.int_id, T1.var_name", Nothing, {"T1.tin_opt_id", "=", BTN.Tag})
        OptionDialog = New MT_ITE_MAIN_OPTION
        With OptionDialog
            .Param = T_ID.Text.Trim
            ' The caption is taken from the sibling label found by swapping the LL_ prefix for L_,
            ' e.g. LL_3 reads L_3, so every link needs a matching label in SC1.Panel1.
            .L_OPTION.Text = SC1.Panel1.Controls(BTN.Name.Replace("LL_", "L_")).Text.Trim
            .C_OPTION.Tag = BTN.Tag
            .C_OPTION.DataSource = DT
            .C_OPTION.ValueMember = "int_id"
            .C_OPTION.DisplayMember = "var_name"
            ' Binding selects the first row, so the index is reset to leave the dialog with no
            ' value preselected.
            .C_OPTION.SelectedIndex = -1
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Loading_Message(MSG_TYPE.INFORMATION, MSG_KEY.INSERT_OK)
                Sub_AddOrRemoveAttribute()
            End If
            ' A form shown with ShowDialog is not disposed when closed, so it is disposed here
            ' after its result is read.
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user choice, not on code that sets SelectedIndex,
    ''' so clearing combos inside this handler does not re-enter it.
    ''' </summary>
    Sub Event_ComboBoxSelectionChangeCommitted(sender As System.Object, e As System.EventArgs)
        '======================================================================================================================
        'SENDER
        Dim CB = TryCast(sender, ComboBox)
        '======================================================================================================================
        'DECLARATION
        Dim FPL As FlowLayoutPanel
        Dim My_LB As MyLable
        '======================================================================================================================
        'PROCESS
        '----------------------------------------------------------------------------------------------------------------------
        'This indicate if combo box is in group 1
        If CB.Parent Is GB1 Then
            ' Every combo in GB1 whose name contains "C_A" is cleared and disabled, and that
            ' includes the sender if its name matches.
            GB1.Controls.OfType(Of Control).Where(Function(X) TypeOf X Is ComboBox).Where(Function(X) X.Name.Contains("C_A")).ToList.ForEach(Sub(x)
                                                                                                                                                 CType(x, ComboBox).SelectedIndex = -1
                                                                                                                                                 x.Enabled = False
                                                                                                                                             End Sub)
        Else
            ' The label panel is found by name "FPL_" plus the combo's Tag. A combo whose Tag has
            ' no matching FlowLayoutPanel in SC1.Panel1 leaves FPL as Nothing, and the next line
            ' throws.
            FPL = SC1.Panel1.Controls("FPL_" & CB.Tag)
            ' A label is added only when the option panel has none for that value yet. Choosing
            ' the same value again adds nothing and does not regenerate products.
            If IsNothingOrEmptyString(FPL.Controls("L_OPTION_" & CB.SelectedValue)) Then
                My_LB = New MyLable
                ' The label name carries the selected value so the check above can find it on a
                ' later commit. Tag keeps the value and MyKey keeps the option id.
                My_LB.Name = "L_OPTION_" & CB.SelectedValue
                My_LB.Tag = CB.SelectedValue
                My_LB.MyKey = CB.Tag
                My_LB.Text = CB.Text.Trim
                ' Closing a label also regenerates products, so the product list follows both
                ' additions and removals of option labels.
                AddHandler My_LB.MyLabelClosed, AddressOf Sub_GenerateProducts
                FPL.Controls.Add(My_LB)
                ' Products are regenerated only after the new label is in the panel, so the new
                ' value is part of the set being combined.
                Sub_GenerateProducts()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the custom title bar icon before Sub_ControlLoad sets up the rest of the form.
    ''' </summary>
    Sub Event_FormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '======================================================================================================================
        'PROCESS
        'Customzie TitleBar
        MyIcon(Me)
        'Customzie TitleBar
        '----------------------------------------------------------------------------------------------------------------------
        'SUB
        Sub_ControlLoad()
    End Sub
    ''' <summary>
    ''' Replaces the header of the last column in DGV1 and DGV4 with a 24 by 24 image. The image is
    ''' read from File/IMG/ImageHeader.png under the startup path on each header paint.
    ''' </summary>
    Sub Event_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DGV1.CellPainting, DGV4.CellPainting
        '======================================================================================================================
        'SENDER
        Dim DGV = TryCast(sender, CustomDataGridView)
        '======================================================================================================================
        'PROCESS
        If e.RowIndex = -1 AndAlso e.ColumnIndex = DGV.ColumnCount - 1 Then
            ' Background and borders are painted but not the header text, so the image below is
            ' not drawn over a caption.
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            ' Centres the image horizontally with a fixed offset of 13. For example, a header at X
            ' 500 with width 60 draws at 500 + 30 - 13 = 517, flush with the cell top.
            e.Graphics.DrawImage(Image.FromFile(Application.StartupPath & "/File/IMG/ImageHeader.png"), CInt((e.CellBounds.X + e.CellBounds.Width / 2) - 13), e.CellBounds.Y, 24, 24)
            ' Marks the cell as painted so the grid skips its default header drawing, which would
            ' otherwise cover the image.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Routes every menu item and both link buttons to one routine each by comparing the sender
    ''' reference.
    ''' </summary>
    Sub Event_MenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                        M_NEW.Click, M_SAVE.Click, M_DELETE.Click, M_COPY_1.Click, M_COPY_2.Click, M_IMPORT.Click, M_EXPORT.Click, M_ATTACH.Click, _
                        M_CLOSE.Click, B_LINK.Click, B_UNLINK.Click
        '======================================================================================================================
        '---------------------- M_NEW -----------------------------------------------------------------------------------------
        If sender Is M_NEW Then
            Sub_MenuNew()
            '---------------------- M_SAVE ----------------------------------------------------------------------------------------
        ElseIf sender Is M_SAVE Then
            Sub_MenuSave()
            '---------------------- M_DELETE --------------------------------------------------------------------------------------
        ElseIf sender Is M_DELETE Then
            Sub_MenuDelete()
            '---------------------- M_COPY ----------------------------------------------------------------------------------------
        ElseIf sender Is M_COPY_1 Then
            ' M_COPY_1 and M_COPY_2 share one copy routine and differ only by the Boolean passed.
            Sub_MenuCopy(True)
        ElseIf sender Is M_COPY_2 Then
            Sub_MenuCopy(False)
            '---------------------- M_IMPORT --------------------------------------------------------------------------------------
        ElseIf sender Is M_IMPORT Then
            Sub_MenuImport()
            '---------------------- M_EXPORT --------------------------------------------------------------------------------------
        ElseIf sender Is M_EXPORT Then
            Sub_MenuExport()
            '---------------------- M_ATTACH --------------------------------------------------------------------------------------
        ElseIf sender Is M_ATTACH Then
            Sub_MenuAttach()
            '---------------------- M_CLOSE ---------------------------------------------------------------------------------------
        ElseIf sender Is M_CLOSE Then
            Me.Close()
            '---------------------- B_LINK ----------------------------------------------------------------------------------------
        ElseIf sender Is B_LINK Then
            ' The sender is passed on, so Sub_InsertDetailItemProperty can tell link from unlink;
            ' B_LINK and B_UNLINK otherwise make the same call.
            Sub_InsertDetailItemProperty(T_ID.Text.Trim, sender)
            '---------------------- B_UNLINK --------------------------------------------------------------------------------------
        ElseIf sender Is B_UNLINK Then
            Sub_InsertDetailItemProperty(T_ID.Text.Trim, sender)
        End If
        '----------------------------------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Each MOVE_ routine gets the same six form fields, with OFFSET.Product selecting this form's
    ''' slot in the shared index array. Sub_ButtonPagination then refreshes the buttons. Any
    ''' exception from either step is shown as a critical message.
    ''' </summary>
    Sub Event_ButtonPaginationClick(sender As System.Object, e As System.EventArgs) Handles B_L.Click, B_F.Click, B_P.Click, B_N.Click
        Try
            '======================================================================================================================
            '----------------------B_F---------------------------------------------------------------------------------------------
            If sender Is B_F Then
                MOVE_F(Var_TableName, Var_Field, Var_OrderBy, OFFSET.Product, Var_Control, Var_Where)
                '----------------------B_P---------------------------------------------------------------------------------------------
            ElseIf sender Is B_P Then
                MOVE_P(Var_TableName, Var_Field, Var_OrderBy, OFFSET.Product, Var_Control, Var_Where)
                '----------------------B_N---------------------------------------------------------------------------------------------
            ElseIf sender Is B_N Then
                MOVE_N(Var_TableName, Var_Field, Var_OrderBy, OFFSET.Product, Var_Control, Var_Where)
                '----------------------B_L---------------------------------------------------------------------------------------------
            Else
                MOVE_L(Var_TableName, Var_Field, Var_OrderBy, OFFSET.Product, Var_Control, Var_Where)
            End If
            Sub_ButtonPagination()
        Catch ex As Exception
            Loading_Message(MSG_TYPE.CRITICAL, MSG_KEY.SOMETHING_WRONG, {ex.Message})
        End Try
    End Sub
    ''' <summary>
    ''' Opens a modal DIALOG for the clicked search button. Each one runs a named procedure with the
    ''' related text box value and a TRUE or FALSE flag, then copies cells from the chosen row back
    ''' into the form.
    ''' </summary>
    Sub Event_ButtonSearchClick(sender As System.Object, e As System.EventArgs) Handles B_GRO.Click, Var_Button.Click, B_UOM.Click, B_ID.Click
        '======================================================================================================================
        '----------------------B_ID--------------------------------------------------------------------------------------------
        If sender Is B_ID Then
            '---------Check Variables------------------------------------------------------------------------------------------
            Dim FORM_SEARCH As New DIALOG : With FORM_SEARCH
                .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_MAIN"
                .Pro_Param.Add(T_ID.Text.Trim) : .Pro_Param.Add("FALSE")
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    With .dgv.SelectedRows(0)
                        ' The chosen ID is turned into a row position by INDEX_NUM and stored in
                        ' the shared index slot. Clicking B_N then loads the record through the
                        ' normal paging path in Event_ButtonPaginationClick.
                        ARR_INDEX(OFFSET.Product) = INDEX_NUM("sm_ite", .Cells(0).Value)
                        B_N.PerformClick()
                    End With
                End If
                ' The dialog is disposed on every path after use, whether or not a row was chosen.
                .Dispose()
            End With
            '----------------------B_GRO-------------------------------------------------------------------------------------------
        ElseIf sender Is B_GRO Then
            '---------Check Variables------------------------------------------------------------------------------------------
            Dim FORM_SEARCH As New DIALOG : With FORM_SEARCH
                .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_GRO"
                .Pro_Param.Add(T_GRO.Text.Trim) : .Pro_Param.Add("TRUE")
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    With .dgv.SelectedRows(0)
                        T_GRO.Text = .Cells(0).Value
                        ' Choosing a group also sets C_PREFIX from the row's "Prefix Number"
                        ' column.
                        C_PREFIX.SelectedValue = NullOK(.Cells("Prefix Number").Value)
                    End With
                End If
                .Dispose()
            End With
            '----------------------B_UOM-------------------------------------------------------------------------------------------
        ElseIf sender Is B_UOM Then
            '---------Check Variables------------------------------------------------------------------------------------------
            Dim FORM_SEARCH As New DIALOG : With FORM_SEARCH
                .Pro_ProcedureName = "AME_PRO_DIALOG_MT_UOM"
                .Pro_Param.Add(T_UOM.Text.Trim) : .Pro_Param.Add("TRUE")
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    With .dgv.SelectedRows(0)
                        ' Only the first cell of the chosen unit row is copied; no other field is
                        ' touched.
                        T_UOM.Text = .Cells(0).Value
                    End With
                End If
                .Dispose()
            End With
        ElseIf sender Is Var_Button Then
            '======================================================================================================================
            DGV1.EndEdit()
            ' EndEdit commits the cell being typed, so the Item ID values read below include it.
            DGV1.Focus()
            '======================================================================================================================
            'DECLARATION
            Dim DGV1_ROW As DataGridViewRow
            Dim USED_IDS As String
            '======================================================================================================================
            'PROCESS
            DGV1_ROW = DGV1.Rows(DGV1.CurrentCell.RowIndex)
            ' Builds a quoted list of item IDs already used in the other DGV1 rows and in the
            ' Item ID column of DGV4. The current row is left out so its own item can still be
            ' chosen. Rows A, current, C with X in DGV4 give 'A','C','X'. With nothing in either
            ' grid the result is '',''.
            USED_IDS = "'" & String.Join("','", DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not x.Index = DGV1_ROW.Index).Where(Function(X) Not IsNothingOrEmptyString(X.Cells("Item ID").Value)).Select(Function(X) X.Cells("Item ID").Value).ToArray) & "','" & _
                        String.Join("','", DGV4.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not IsNothingOrEmptyString(X.Cells(10).Value)).Select(Function(X) X.Cells(10).Value).ToArray) & "'"
            ' The procedure receives six parameters in this order: the current row's Item ID, two
            ' FALSE flags, the header item ID, the USED_IDS list and Var_ClickNew. The order must
            ' match what the procedure expects.
            Dim FORM_SEARCH As New DIALOG : With FORM_SEARCH
                .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_IN_MAIN"
                .Pro_Param.Add(NullOK(DGV1_ROW.Cells("Item ID").Value))
                .Pro_Param.Add("FALSE")
                .Pro_Param.Add("FALSE")
                .Pro_Param.Add(T_ID.Text.Trim)
                .Pro_Param.Add(USED_IDS)
                .Pro_Param.Add(Var_ClickNew)
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    With .dgv.SelectedRows(0)
                        ' Only the Item ID cell of the row that was current when the search opened
                        ' is written.
                        DGV1_ROW.Cells("Item ID").Value = .Cells(0).Value
                    End With
                End If
                .Dispose()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Enter in T_ID, T_UOM or T_GRO opens a SHOW search embedded in this form just below the box.
    ''' A result of zero rows closes it with a warning, and a single row is picked at once.
    ''' </summary>
    Sub Event_TextBoxKeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles T_ID.KeyPress, T_UOM.KeyPress, T_GRO.KeyPress
        '======================================================================================================================
        Try
            '----------------------------------------------------------------------------------------------------------------------
            'This indicate if key press is ENTER
            If e.KeyChar = ChrW(Keys.Enter) Then
                '------------------------------------------------------------------------------------------------------------------
                'DECLARATION
                Dim INT_TOP, INT_LEFT As Integer
                '------------------------------------------------------------------------------------------------------------------
                'PROCESS 
                INT_TOP = TC.Top : INT_LEFT = TP1.Left
                ' This handler is bound only to these three boxes, so the TC and TP1 offsets are
                ' always replaced by 0. The panel is then placed from the box's own Left and
                ' Bottom.
                If sender Is T_ID Or sender Is T_UOM Or sender Is T_GRO Then
                    INT_TOP = 0 : INT_LEFT = 0
                End If
                '------------------------------------------------------------------------------------------------------------------
                'OBJ
                Dim FORM_SEARCH = New SHOW With {.TopLevel = False, .Pro_TextBox = sender, .Anchor = AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Left + AnchorStyles.Right _
                                                 , .Location = New Point(sender.Left + INT_LEFT, INT_TOP + sender.Bottom - 1)}
                ' The panel stretches from the box's left edge to the right edge of TC. For
                ' example, TC.Right 800 and box Left 120 give a width of 680.
                FORM_SEARCH.Width = TC.Right - sender.Left - INT_LEFT
                Dim DGV = TryCast(FORM_SEARCH.Controls("dgv"), CustomDataGridView)
                ' The shared Temp_ handlers finish the search. CTRL, set below, tells them which
                ' control started it.
                AddHandler FORM_SEARCH.FormClosing, AddressOf Temp_Form_Closing
                AddHandler DGV.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler DGV.KeyDown, AddressOf Temp_GridView_KeyDown
                '------------------------------------------------------------------------------------------------------------------
                If sender Is T_ID Then
                    CTRL = CTRL_KEYPRESS.T_ID
                    FORM_SEARCH.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_MAIN"
                    FORM_SEARCH.Pro_Param.Add(T_ID.Text.Trim)
                    FORM_SEARCH.Pro_Param.Add("FALSE")
                ElseIf sender Is T_GRO Then
                    CTRL = CTRL_KEYPRESS.T_GRO
                    FORM_SEARCH.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_GRO"
                    FORM_SEARCH.Pro_Param.Add(T_GRO.Text.Trim)
                    FORM_SEARCH.Pro_Param.Add("TRUE")
                ElseIf sender Is T_UOM Then
                    CTRL = CTRL_KEYPRESS.T_UOM
                    FORM_SEARCH.Pro_ProcedureName = "AME_PRO_DIALOG_MT_UOM"
                    FORM_SEARCH.Pro_Param.Add(T_UOM.Text.Trim)
                    FORM_SEARCH.Pro_Param.Add("TRUE")
                End If
                '------------------------------------------------------------------------------------------------------------------
                'PROCESS
                With FORM_SEARCH
                    ' As a non-top-level form, the panel must be added to this form's Controls to
                    ' appear. BringToFront keeps it above the other controls.
                    Me.Controls.Add(FORM_SEARCH)
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    ' The row count after Show decides the outcome. Zero rows closes the panel and
                    ' warns, exactly one row is selected as if double-clicked, and more rows are
                    ' left for the user.
                    Select Case .DGV.RowCount
                        Case Is = 0
                            .Close()
                            Loading_Message(MSG_TYPE.WARNING, MSG_KEY.NO_DATA_SEARCH)
                        Case Is = 1
                            DoubleClick_KeyPress(DGV)
                    End Select
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.CRITICAL, MSG_KEY.SOMETHING_WRONG, {ex.Message})
        End Try
    End Sub
    ''' <summary>
    ''' DataGridView reuses its editing TextBox, so the KeyDown handler is removed before it is
    ''' added to keep a single subscription. TryCast gives Nothing for a non-TextBox editor, and the
    ''' next line then throws, so edited DGV1 columns must use text box editors.
    ''' </summary>
    Sub Event_DataGridViewEditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGV1.EditingControlShowing
        TXT_GRID = TryCast(e.Control, TextBox)
        If TXT_GRID.IsHandleCreated Then RemoveHandler TXT_GRID.KeyDown, AddressOf OnKeyDownCell
        AddHandler TXT_GRID.KeyDown, AddressOf OnKeyDownCell
    End Sub
    ''' <summary>
    ''' F5 clicks Var_Button. F12 opens an inline item search positioned next to the current cell.
    ''' </summary>
    Sub OnKeyDownCell(sender As Object, e As KeyEventArgs)
        Try
            '======================================================================================================================
            If e.KeyCode = Keys.F5 Then
                ' F5 in a grid cell runs the same Item ID search as clicking Var_Button.
                Var_Button.PerformClick()
            ElseIf e.KeyCode = Keys.F12 Then
                '------------------------------------------------------------------------------------------------------------------
                'DECLARATION
                Dim USED_IDS As String
                Dim DGV1_ROW As DataGridViewRow
                '------------------------------------------------------------------------------------------------------------------
                'OBJ
                Dim FORM_SEARCH = New SHOW With {.TopLevel = False, .Pro_TextBox = TXT_GRID _
                                                , .Anchor = AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Left + AnchorStyles.Right}
                Dim DGV = TryCast(FORM_SEARCH.Controls("dgv"), CustomDataGridView)
                AddHandler FORM_SEARCH.FormClosing, AddressOf Temp_Form_Closing
                AddHandler DGV.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler DGV.KeyDown, AddressOf Temp_GridView_KeyDown
                '------------------------------------------------------------------------------------------------------------------
                'PROCESS
                DGV1_ROW = DGV1.Rows(DGV1.CurrentCell.RowIndex)
                ' Builds the same quoted list of item IDs used elsewhere as in the Var_Button
                ' branch of Event_ButtonSearchClick. It is built before the column check, so it
                ' runs even when no search opens.
                USED_IDS = "'" & String.Join("','", DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not x.Index = DGV1_ROW.Index).Where(Function(X) Not IsNothingOrEmptyString(X.Cells("Item ID").Value)).Select(Function(X) X.Cells("Item ID").Value).ToArray) & "','" & _
                            String.Join("','", DGV4.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not IsNothingOrEmptyString(X.Cells(10).Value)).Select(Function(X) X.Cells(10).Value).ToArray) & "'"
                ' The editing box's Tag is compared with "Item ID". Only that column opens a
                ' search; any other column jumps to the last row and returns without showing the
                ' panel.
                Select Case TXT_GRID.Tag
                    Case Is = "Item ID"
                        CTRL = CTRL_KEYPRESS.T_ITE
                        FORM_SEARCH.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_IN_MAIN"
                        FORM_SEARCH.Pro_Param.Add(TXT_GRID.Text.Trim)
                        FORM_SEARCH.Pro_Param.Add("FALSE")
                        FORM_SEARCH.Pro_Param.Add("FALSE")
                        FORM_SEARCH.Pro_Param.Add(T_ID.Text.Trim)
                        FORM_SEARCH.Pro_Param.Add(USED_IDS)
                        FORM_SEARCH.Pro_Param.Add(Var_ClickNew)
                    Case Else
                        If DGV1.RowCount > 0 Then
                            ' Keeps the current column while moving to the last row.
                            DGV1.CurrentCell = DGV1.Rows(DGV1.RowCount - 1).Cells(DGV1.CurrentCell.ColumnIndex)
                            Exit Sub
                        End If
                End Select
                ' The cell rectangle is relative to DGV1 and decides whether the panel goes above
                ' or below the cell.
                Dim DGV_REC = DGV1.GetCellDisplayRectangle(DGV1.CurrentCell.ColumnIndex, DGV1.CurrentCell.RowIndex, False)
                '------------------------------------------------------------------------------------------------------------------
                Me.Controls.Add(FORM_SEARCH)
                ' A cell in the lower half gets a panel above it. Its height equals the cell's Y
                ' and its width equals the cell's Left, so it covers the columns to the left of
                ' the cell. With Height 400 and Y 300, the size is (Left, 300) starting at DGV1's
                ' top.
                If DGV_REC.Y > DGV1.Height / 2 Then
                    FORM_SEARCH.Size = New Size(DGV_REC.Left, DGV_REC.Y)
                    ' The panel belongs to the form, so the grid position is converted to form
                    ' coordinates. This is done by adding the Left and Top of DGV1 and each
                    ' container: TC and TC1 with their selected tabs, SC, SC1 and SC1.Panel2.
                    FORM_SEARCH.Location = New Point(DGV1.Left + TC.SelectedTab.Left + TC1.SelectedTab.Left + SC.Left + SC1.Left + SC1.Panel2.Left, _
                                                     DGV1.Top + TC.Top + TC1.Top + TC.SelectedTab.Top + TC1.SelectedTab.Top + SC.Top + SC1.Top + SC1.Panel2.Top)
                Else
                    ' Otherwise the panel opens under the cell and fills to the grid's bottom. For
                    ' example, Y 100 with row height 22 gives Bottom 122, so with Height 400 the
                    ' height is 400 - 122 + 1 = 279, placed one pixel above the cell's bottom
                    ' edge.
                    FORM_SEARCH.Size = New Size(DGV_REC.Left, DGV1.Height - DGV_REC.Bottom + 1)
                    FORM_SEARCH.Location = New Point(DGV1.Left + TC.SelectedTab.Left + TC1.SelectedTab.Left + SC.Left + SC1.Left + SC1.Panel2.Left, _
                                                     DGV_REC.Y + DGV_REC.Height - 1 + DGV1.Top + TC.Top + TC1.Top + TC.SelectedTab.Top + TC1.SelectedTab.Top + SC.Top + SC1.Top + SC1.Panel2.Top)
                End If
                '------------------------------------------------------------------------------------------------------------------
                'PROCESS
                With FORM_SEARCH
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    ' The same rule as the text box search applies: zero rows closes with a
                    ' warning, one row is picked at once, and more rows wait for the user.
                    Select Case .DGV.RowCount
                        Case Is = 0
                            .Close()
                            Loading_Message(MSG_TYPE.WARNING, MSG_KEY.NO_DATA_SEARCH)
                        Case Is = 1
                            DoubleClick_KeyPress(DGV)
                    End Select
                End With
            End If
        Catch ex As Exception
            ' Any exception while building or showing the inline search is reported as a critical
            ' message with its text, and nothing is rethrown.
            Loading_Message(MSG_TYPE.CRITICAL, MSG_KEY.SOMETHING_WRONG, {ex.Message})
        End Try
    End Sub
    '==========================================================================================================================
    '##########################################################################################################################
    '==========================================================================================================================
End Class
End Namespace
