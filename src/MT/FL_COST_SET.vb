Imports CustomClass.CustomModule
Imports Honeywell_Printer.PrintModule
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient


Namespace MT
Public Class FL_COST_SET
    Enum CTRL_KEYPRESS
        T_ACC
    End Enum

    Dim CTRL As CTRL_KEYPRESS
    Dim Da() As MySqlDataAdapter
    Dim Ds As DataSet
    Dim Edited As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        'Prepare Data
        Try


            ' Adapter index matches table index, so Da(1) is the one that writes Ds.Tables(1) on
            ' save.
            Da = CustomClass.CustomModule.MySqlDataAdapter({"ame_mt_acc_set", "ame_sys_add_cost", "ame_sys_pro_hie"}, "MT_GEN_SET", _
                                  {"var_type = @var_type AND var_groupid = 'NA' AND var_subgroupid = 'NA'", _
                                   "var_id = @var_id", "int_id = @int_id"}, Ds)

            Dim _DS As DataSet = GetProcedure("AME_PRO_LOAD_MT_GEN_SET")
            ' The grid is bound to the procedure's result, not to Ds, so saving has to copy rows
            ' across.
            DGV2.DataSource = _DS.Tables(1)


        Catch ex As Exception
            Loading_Message(MSG_TYPE.ERR, MSG_KEY.EXPTR, ex.Message)

        End Try


    End Sub

    Public Sub MyInsert_Detail()

        Try

            If MyPermission(FrmRep.FL_COST_SET, Permission.Add, UCase(Me.Name)) Then Me.DialogResult = DialogResult.None : Exit Sub

            'Validation
            DGV2.EndEdit()
            ' Pushes the pending cell edit into the DataTable so the checks below see it.
            DGV2.BindingContext(TryCast(DGV2.DataSource, DataTable)).EndCurrentEdit()

            'Check Empty Account Set Up

            Dim dc_Empty As System.Windows.Forms.DataGridViewCell = _
            (From r As DataGridViewRow In DGV2.Rows _
            Where Not r.IsNewRow And NullOK(r.Cells(1).Value) = "" _
            Select r.Cells(1)).FirstOrDefault

            If Not IsNothing(dc_Empty) = True Then
                Loading_Message(MSG_TYPE.MsgWarning, MSG_KEY.EMPTY, "Type of Additional COGS") : DGV2.CurrentCell = dc_Empty : Exit Sub

            End If

            'Check Duplicate Account Set Up
            Dim Duplicate = (From r As DataGridViewRow In DGV2.Rows _
                                    Where Not r.IsNewRow _
                                    Group r By Name = New With {Key .TypeName = LCase(r.Cells(1).Value)} Into NameGroup = Group _
                                    Where NameGroup.Count > 1 And Name.TypeName <> "").FirstOrDefault

            ' Names are compared lower-cased, so "Freight" and "freight" count as duplicates.
            If IsNothing(Duplicate) = False Then
                MsgBox("Duplicate Type of Additional COGS : '" & Duplicate.Name.TypeName & "'", MsgBoxStyle.Exclamation, AppMsg) : DGV2.Focus()
                DGV2.CurrentCell = (From r As DataGridViewRow In DGV2.Rows _
                                    Where LCase(r.Cells(1).Value) = Duplicate.Name.TypeName _
                                    Select r.Cells(1)).LastOrDefault : Exit Sub
            End If

            '-- START SAVE HERE
            Ds.Tables(1).Rows.Clear()
            ' Ds.Tables(1) is rebuilt from the grid in grid column order. AcceptChanges then
            ' SetModified marks each row Modified, so Da(1).Update issues an UPDATE per row and
            ' never an INSERT or DELETE.
            DGV2.Rows.Cast(Of DataGridViewRow).ToList.ForEach(Sub(r) Ds.Tables(1).Rows.Add(r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value))
            Ds.Tables(1).AcceptChanges()

            Ds.Tables(1).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r)
                                                                  r.SetModified()
                                                                  ' Each row also renames its ledger account, before
                                                                  ' the cost table is written. For id 3 named
                                                                  ' "Freight": var_id "COGS-3", var_name "Additional
                                                                  ' Costing: Freight".
                                                                  UpdateTable("ame_sys_def_acc", {"var_id", "=", "COGS-" & r(0)}, _
                                                                                        {"var_name", "Additional Costing: " & r(1)})
                                                              End Sub)

            ' The builder supplies the UPDATE command that Da(1).Update needs; SetAllValues makes it
            ' write every column, since AcceptChanges left no column that differs from its original.
            Dim cb As New MySqlCommandBuilder(Da(1))
            cb.SetAllValues = True
            Da(1).Update(Ds.Tables(1))

            Loading_Message(MSG_TYPE.MsgOK, MSG_KEY.SUCCS)
            ' Only reached on success, so a failed check leaves the prompt-on-close active.
            Edited = False
        Catch ex As Exception
            Loading_Message(MSG_TYPE.ERR, MSG_KEY.EXPTR, ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Validating before close window
    ''' 
    ''' Begin
    ''' </summary>
    Public Sub Form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' Commits the open cell so CellValueChanged can set Edited before it is tested.
        DGV2.EndEdit()

        If Edited Then
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, AppMsg)
                Case MsgBoxResult.Yes
                    ' A refused save leaves Edited set, so the form stays open with the edits.
                    M_SAVE.PerformClick() : e.Cancel = Edited
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If


    End Sub

    Public Sub CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV2.CellValueChanged

        If Not e.ColumnIndex = -1 And Not e.RowIndex = -1 Then
            ' Header cells (-1) and the hidden id column do not count as edits.
            If e.ColumnIndex > 0 Then Edited = True
        End If

    End Sub
    ''' <summary>
    ''' End
    ''' Validating before close window
    ''' </summary>

    Public Sub M_SAVE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles M_SAVE.Click, M_CLOSE.Click
        If sender Is M_SAVE Then
            MyInsert_Detail()

        Else
            Me.Close()
        End If
    End Sub

    Private WithEvents BTN_GRID As Button
    Private WithEvents TXT_GRID As TextBox


    Public Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
        MyOverFlowMenuStrip(MAIN)
        ' Set here, not in New: Mono makes the bound columns again when the form is shown.
        DGV2.Columns(0).Visible = False
        DGV2.Columns(1).Width = 200
        DGV2.Columns(3).Width = 200

        DGV2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Mono registers a shortcut only when it is set on an item already on its menu, so Ctrl+S is set again.
        M_SAVE.ShortcutKeys = Keys.None
        M_SAVE.ShortcutKeys = Keys.Control Or Keys.S
    End Sub
End Class
End Namespace
