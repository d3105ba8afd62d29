' Sets up the item-master form. The constructor gives the DGV1 and DGV4 grids the same column
' layout, adds a zoomed image column to each, and gives the key/value grids DGV2 and DGV3 their
' own columns. It then loads decimal places for price and quantity and turns them into number
' formats, fills the prefix combo box and builds a data adapter over four detail tables. The
' prefix list is loaded once with the user's default selected, then reloaded on each mouse-down
' while keeping the typed text. Function_Recursive builds every combination that takes one control
' from each inner list.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Honeywell.ClsPrinter
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports CustomClass.CustomModule

Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

    Private WithEvents T_PIC As New System.Windows.Forms.TextBox
    Public WithEvents DGV4 As CustomClass.CustomDataGridView

    Private Var_Where As Object()

    ''' <summary>
    ''' Declared WithEvents so the button exposed by DGV1 can be handled with Handles clauses.
    ''' </summary>
    Private WithEvents Var_Button As Button

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Var_Button = DGV1.att_Button

        ' Header and width arrays pair up by position. In header order, index 6 is Price, 8 and 9
        ' are Min and Max Delivery, 10 is Item ID and 12 is Generated, which the index settings
        ' below rely on.
        Call GridHeader(DGV1,
                        {"", "Option Code", "Option", "Inventory", "Barcode", "Item Code", "Price", "Delivery", "Min Delivery", "Max Delivery", "Item ID", "Image Path", "Generated"},
                        {4, 10, 15, 7, 10, 10, 10, 7, 8, 8, 15, 8, 8},
                        {"", "Inventory", "Delivery"}, {ColumnType.Normal, ColumnType.Normal, ColumnType.Normal}
                        )

        Call GridHeader(DGV4,
                        {"", "Option Code", "Option", "Inventory", "Barcode", "Item Code", "Price", "Delivery", "Min Delivery", "Max Delivery", "Item ID", "Image Path", "Generated"},
                        {4, 10, 15, 7, 10, 10, 10, 7, 8, 8, 15, 8, 8},
                        {"", "Inventory", "Delivery"}, {ColumnType.Normal, ColumnType.Normal, ColumnType.Normal})

        Call GridHeader(DGV2, {"Key", "Value"}, {25, 25})

        Call GridHeader(DGV3, {"Key", "Value", "UOM", "Quantity", "Weight", "Width", "Height", "Remark"}, {25, 25, 10, 10, 10, 10, 10, 25})


        ' This column is added after the header columns, so it takes the next index, but
        ' DisplayIndex 1 shows it right after the first column.
        Dim imageColumn As New DataGridViewImageColumn

        imageColumn.Name = "Image"
        imageColumn.HeaderText = ""
        imageColumn.DisplayIndex = 1
        imageColumn.Width = 80
        imageColumn.Resizable = DataGridViewTriState.[False]
        imageColumn.ImageLayout = DataGridViewImageCellLayout.Zoom

        DGV1.Columns.Add(imageColumn)
        Dim imageColumnClone As DataGridViewImageColumn

        ' A grid column can belong to only one DataGridView, so DGV4 gets a copy with the same
        ' settings under its own name.
        imageColumnClone = DirectCast(imageColumn.Clone(), DataGridViewImageColumn)
        imageColumnClone.Name = "ImageClone"
        imageColumnClone.DisplayIndex = 1

        DGV4.Columns.Add(imageColumnClone)

        ' The first header is an empty string, so that column is looked up by "".
        DGV1.Columns.Item("").Resizable = DataGridViewTriState.False
        DGV1.Columns.Item("Option Code").Visible = False
        DGV1.Columns.Item("Image Path").Visible = False

        DGV1.Columns.Item("Option").ReadOnly = True
        ' Index 12 is Generated: fixed width, read-only and centred.
        DGV1.Columns.Item(12).Resizable = DataGridViewTriState.False
        DGV1.Columns.Item(12).ReadOnly = True
        DGV1.Columns.Item(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV1.Columns.Item(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'DGV4
        DGV4.Columns.Item("").Resizable = DataGridViewTriState.False
        DGV4.Columns.Item("Option Code").Visible = False
        DGV4.Columns.Item("Image Path").Visible = False

        Sub_ControlEnable(False)
        Var_TableName = "sm_ite T1"
        Var_OrderBy = "T1.var_id"
        ' The six selected expressions line up in order with the six controls in Var_Control, so
        ' both must change together. COALESCE turns NULL into '' or 0 before binding.
        Var_Field = "T1.`var_id`, COALESCE(T1.`var_name`, ''), COALESCE(T1.`var_groupid`, ''), COALESCE(T1.`var_uomid`, ''), COALESCE(T1.`tin_inactive`, 0), COALESCE(T1.`var_prefix`, '')"
        Var_Control = {T_ID, T_NAME_EN, T_GRO, T_UOM, K_INC, C_PREFIX}
        Var_Where = Nothing
        ' If the procedure returns no rows, both decimal settings keep their earlier values.
        Dim DT As DataTable = GetProcedure("AME_PRO_LOAD_CUR_RATE_DEC", "P1", "DEC_FUN", "P2", "").Tables(0)
        If DT.Rows.Count > 0 Then
            Var_Decimal_Qty = DT.Rows(0)("int_qty")
            Var_Decimal_Price = DT.Rows(0)("int_price")
        End If
        DGV1.IsNumberDoubleIndex = {6, 8, 9}
        ' With 2 price decimals the price format becomes "N2", so 1234.5 shows with a group
        ' separator and two decimals.
        DGV1.IsNumberDoubleFormatIndex = {"N" & Var_Decimal_Price, "N" & Var_Decimal_Qty, "N" & Var_Decimal_Qty}
        ' Only DGV1 shows a button, in the Item ID column.
        DGV1.ShowButtonIndex = {10}
        DGV4.IsNumberDoubleIndex = {6, 8, 9}
        DGV4.IsNumberDoubleFormatIndex = {"N" & Var_Decimal_Price, "N" & Var_Decimal_Qty, "N" & Var_Decimal_Qty}

        Call Prefix()

        Var_Adapter = CustomClass.CustomModule.MySqlDataAdapter({"sm_ite_det", "sm_ite_attr", "sm_ite_spec", "sm_ite_thumb"}, "MT_ITE_MAIN", {}, Var_DataSet)

        ' Matches the column name exactly, so only a column named "remark" takes the shared remark
        ' style.
        DGV1.Columns.Cast(Of DataGridViewColumn)().Where(Function(p) p.Name = "remark").ToList().ForEach(Sub(record)
                                                                                                               record.DefaultCellStyle = _DGV1_RemarkCell.DefaultCellStyle
                                                                                                           End Sub)

        DGV4.Columns.Cast(Of DataGridViewColumn)().Where(Function(p) p.Name = "remark").ToList().ForEach(Sub(record)
                                                                                                               record.DefaultCellStyle = _DGV1_RemarkCell.DefaultCellStyle
                                                                                                           End Sub)


    End Sub

    ''' <summary>
    ''' Reloads the list each time the combo is pressed, so new prefixes appear without reopening
    ''' the form.
    ''' </summary>
    Public Sub Prefix_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C_PREFIX.MouseDown
        Prefix_Refresh(TryCast(sender, ComboBox))
    End Sub

    Public Sub Prefix()
        Dim DT As DataTable = GetProcedure("AME_PRO_SYS_PREFIX_CUSTOM").Tables(0)
        ' Only rows for this form's module are kept. If none match, CopyToDataTable throws,
        ' because it cannot build a table from an empty sequence.
        C_PREFIX.DataSource = DT.Rows.Cast(Of DataRow)().Where(Function(row) row("Module Id").ToString = "MT-ITE-MAIN").CopyToDataTable()
        C_PREFIX.DisplayMember = "Format"
        C_PREFIX.ValueMember = "Module Id"
        ' Selects the default prefix stored for the current user and module.
        C_PREFIX.SelectedValue = GetFunction("AME_FUN_PREFIX_CUSTOM_DEF", "P1", UID, "P2", "MT-ITE-MAIN")
    End Sub

    Public Sub Prefix_Refresh(ByVal Cmb As ComboBox)
        Dim DT As DataTable = GetProcedure("AME_PRO_SYS_PREFIX_CUSTOM").Tables(0)

        ' The typed text is saved first because rebinding DataSource replaces the shown text. It
        ' is restored and selected afterwards.
        Dim Loc_Text As String = Cmb.Text.Trim
        Cmb.DataSource = DT.Rows.Cast(Of DataRow)().Where(Function(row) row("Module Id").ToString = "MT-ITE-MAIN").CopyToDataTable()
        Cmb.DisplayMember = "Format"
        Cmb.ValueMember = "Module Id"
        Cmb.Text = Loc_Text
        Cmb.SelectAll()
    End Sub

    ''' <summary>
    ''' Cartesian product, built from the last list backwards. With lists [A,B],[C,D] and p_first
    ''' Nothing, the first pass gives [C],[D] and the next gives [A,C],[A,D],[B,C],[B,D]. Each
    ''' combination therefore keeps the outer-list order.
    ''' </summary>
    Public Function Function_Recursive(ByVal p_loops As List(Of List(Of Control)), ByVal p_first As List(Of List(Of Control))) As List(Of List(Of Control))
        ' Works on a copy so RemoveAt below does not shorten the caller's list.
        Dim _p_loops As New List(Of List(Of Control))
        p_loops.ForEach(Sub(loop1)
                            _p_loops.Add(loop1)
                        End Sub)
        ' Ends the recursion. When called with no lists and Nothing, it returns Nothing.
        If _p_loops.Count = 0 Then Return p_first

        Dim _loops As New List(Of Control)
        Dim _first As New List(Of List(Of Control)), _second As New List(Of List(Of Control))

        Dim _controls As List(Of Control) = _p_loops.LastOrDefault()
        _p_loops.RemoveAt(_p_loops.Count - 1)

        For index = 0 To _controls.Count - 1
            Dim control As Control = _controls(index)

            If IsNothing(p_first) Then
                _loops = New List(Of Control)
                _loops.Add(control)
                _first.Add(_loops)
            Else
                For index_2 = 0 To p_first.Count - 1
                    _loops = New List(Of Control)
                    p_first(index_2).ForEach(Sub(_item)
                                                 _loops.Add(_item)
                                             End Sub)
                    ' Putting the control at the front keeps earlier lists ahead of later ones in
                    ' each combination.
                    _loops.Insert(0, control)
                    _second.Add(_loops)
                Next
            End If
        Next
        If IsNothing(p_first) Then p_first = _first
        ' An empty inner list leaves _second empty, so existing combinations carry forward
        ' unchanged. If it is the first list processed, the result starts empty and stays empty.
        If _second.Count > 0 Then p_first = _second
        Return Function_Recursive(_p_loops, p_first)

    End Function

End Class
End Namespace
