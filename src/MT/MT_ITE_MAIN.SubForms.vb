Imports CustomClass
Imports CustomClass.CustomModule

Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Style source for any DGV1/DGV4 column named "remark".
    ''' </summary>
    Private _DGV1_RemarkCell As New DataGridViewTextBoxColumn
    ''' <summary>
    ''' Picture chosen as the main one when the detail is saved.
    ''' </summary>
    Public var_pic_main As String

    ''' <summary>
    ''' One row per option on SC1.Panel1: the caption L_id, the value combo (Tag = option id), the
    ''' "Add" link LL_id and the panel FPL_id that holds the chosen values.
    ''' </summary>
    Sub Sub_Operator_SubForm_Load(ByVal p_id As Object, ByVal p_name As Object)
        Dim Loc_Top As Integer = 10 + SC1.Panel1.Controls.OfType(Of LinkLabel).Count * 30

        Dim LB As New CaptionLabel
        LB.Name = "L_" & p_id
        LB.Text = NullOK(p_name)
        LB.Location = New Point(10, Loc_Top)
        LB.Size = New Size(120, 23)
        LB.TextAlign = ContentAlignment.MiddleLeft

        Dim CB As New CustomComboEditBox
        CB.Name = "C_OPT_" & p_id
        CB.Tag = p_id
        CB.Location = New Point(135, Loc_Top)
        CB.Size = New Size(200, 23)
        AddHandler CB.Enter, AddressOf Event_ComboBoxEnter
        AddHandler CB.SelectionChangeCommitted, AddressOf Event_ComboBoxSelectionChangeCommitted

        Dim LL As New CaptionLinkLabel
        LL.Name = "LL_" & p_id
        LL.Tag = p_id
        LL.Text = "Add"
        LL.Location = New Point(340, Loc_Top)
        LL.Size = New Size(35, 23)
        LL.TextAlign = ContentAlignment.MiddleLeft
        AddHandler LL.Click, AddressOf Event_ButtonAddClick

        Dim FPL As New FlowLayoutPanel
        FPL.Name = "FPL_" & p_id
        FPL.Location = New Point(380, Loc_Top)
        FPL.Size = New Size(320, 26)

        SC1.Panel1.Controls.AddRange({LB, CB, LL, FPL})
    End Sub

    ''' <summary>
    ''' One check box per type in GB1 (Tag = type id), stacked from p_level. p_height counts the rows
    ''' of SC1.Panel1 (options plus one), in units of 30 pixels.
    ''' </summary>
    Sub Sub_TypeSpecific_SubForm_Load(ByVal p_id As Object, ByVal p_name As Object, ByRef p_level As Integer, ByRef p_first As Boolean, ByRef p_height As Integer)
        If Not p_first Then
            p_first = True
            p_height = SC1.Panel1.Controls.OfType(Of LinkLabel).Count + 1
        End If

        Dim KB As New CheckBox
        KB.Name = "K_TYP_" & p_id
        KB.Tag = p_id
        KB.Text = NullOK(p_name)
        KB.Location = New Point(15, p_level - 5)
        KB.Size = New Size(GB1.Width - 25, 23)
        KB.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        GB1.Controls.Add(KB)

        p_level += 25
    End Sub

    ''' <summary>
    ''' Adds one linked item row to the grid, in the column order the B_LINK branch uses.
    ''' </summary>
    Sub Sub_CallDGV4(ByVal p_grid As CustomDataGridView, ByVal r As DataRow)
        p_grid.Rows.Add(False, r.Item(0), r.Item(1), r.Item(2), r.Item(3), r.Item(4), r.Item(5), r.Item(6), r.Item(7), r.Item(8), r.Item(9), r.Item(10), Nothing, r.Item(12))
    End Sub

    ''' <summary>
    ''' The item's stored attributes (table 4 of ITEM_MAIN_ADD_REMOVE_ATTRIBUTE: option id, value id,
    ''' value) become green tags on their option, whose box is shown again; the variants follow them.
    ''' </summary>
    Sub Sub_StoredAttributes(ByVal p_dt As DataTable)
        SC1.Panel1.Controls.OfType(Of FlowLayoutPanel).ToList().ForEach(Sub(p) p.Controls.Clear())
        For Each r As DataRow In p_dt.Rows
            SC1.Panel1.Controls("C_OPT_" & r(0)).Visible = True
            Dim LB As New MyLable With {.Name = "L_OPTION_" & r(1), .Tag = r(1), .MyKey = r(0), .MyMainID = T_ID.Text.Trim, .Text = r(2), .BackColor = Color.Green}
            AddHandler LB.MyLabelClosedAndDelete, AddressOf Sub_GenerateProducts
            SC1.Panel1.Controls("FPL_" & r(0)).Controls.Add(LB)
        Next
        Sub_GenerateProducts()
    End Sub

    ''' <summary>
    ''' The image column takes the load's column 12 as is; under Mono an image cell cannot format
    ''' DBNull, so it is shown as no image.
    ''' </summary>
    Sub Event_ImageCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGV1.CellFormatting, DGV4.CellFormatting
        If IsDBNull(e.Value) AndAlso TypeOf CType(sender, DataGridView).Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
            e.Value = Nothing
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Option caption and "Add" link: Sub_ControlClear resets the text of every control on SC1.Panel1
    ''' (to clear the combos), and these keep theirs.
    ''' </summary>
    Private Class CaptionLabel
        Inherits Label
        Public Overrides Sub ResetText()
        End Sub
    End Class
    Private Class CaptionLinkLabel
        Inherits LinkLabel
        Public Overrides Sub ResetText()
        End Sub
    End Class

End Class
End Namespace
