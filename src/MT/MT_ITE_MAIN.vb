' Declares the designer half of a Windows Forms window: its menu, buttons, labels, text box, check
' box, tab pages, split containers, flow panel and context menu, plus private state for a main
' table, grid data and picture boxes. Dispose releases the designer's component container before
' passing control to the base form. The other fields are only declared here, so each keeps its
' default value until other code assigns it.
Namespace MT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the component
        ' container throws, so the form's own handle and resources are always released.
        Try
            ' Managed components are released only on an explicit dispose, when disposing is True.
            ' A call with False, as from a finalizer, skips them, and a container that was never
            ' created (Nothing) is also skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets procedures with Handles clauses bind to their
    ''' events, and the bindings move automatically when a field is assigned a different control.
    ''' </summary>
    Friend WithEvents MAIN As System.Windows.Forms.MenuStrip
    Friend WithEvents M_COPY_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_COPY_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents B_L As System.Windows.Forms.Button
    Friend WithEvents T_GRO As System.Windows.Forms.TextBox
    Friend WithEvents L_ITE_GRO As System.Windows.Forms.Label
    Friend WithEvents B_ID As System.Windows.Forms.Button
    Friend WithEvents B_GRO As System.Windows.Forms.Button
    Friend WithEvents B_F As System.Windows.Forms.Button
    Friend WithEvents B_P As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents L_NAME_EN As System.Windows.Forms.Label
    Friend WithEvents B_UOM As System.Windows.Forms.Button
    Friend WithEvents L_UOM As System.Windows.Forms.Label
    Friend WithEvents L_ID As System.Windows.Forms.Label
    Friend WithEvents K_INC As System.Windows.Forms.CheckBox
    Friend WithEvents SC As System.Windows.Forms.SplitContainer
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents SC1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents TP3 As System.Windows.Forms.TabPage
    Friend WithEvents TP4 As System.Windows.Forms.TabPage
    Friend WithEvents C_PREFIX As System.Windows.Forms.ComboBox
    Friend WithEvents B_REMOVE_ALL As System.Windows.Forms.Button
    Friend WithEvents B_REMOVE As System.Windows.Forms.Button
    Friend WithEvents B_ATTACH As System.Windows.Forms.Button
    Friend WithEvents FLP As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CTMS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CTMS_ATTACH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTMS_REMOVE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTMS_PRICE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTMS_ATTRIBUTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTMS_TURN_ON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTMS_TURN_OFF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CTMS_SET As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTMS_SET_NOT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTMS_RANGE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TC1 As System.Windows.Forms.TabControl
    Friend WithEvents TC1_TP1 As System.Windows.Forms.TabPage
    Friend WithEvents TC1_TP2 As System.Windows.Forms.TabPage
    Friend WithEvents B_LINK As System.Windows.Forms.Button
    Friend WithEvents B_UNLINK As System.Windows.Forms.Button

    '=================================================================MT ITEM INFO
    Private Var_TableName As String  'ชื่อ Talbe หลัก
    Private Var_Field As String     'ชื่อ Field สำหลับคำสั่ง INSERT
    Private Var_OrderBy As String   'ชื่อ Field สำหลับคำสั่ง ORDER BY

    '=================================================================GRID INFO
    Private Var_Control() As Control    'ชื่อ Control
    ''' <summary>
    ''' Var_Control and Var_Adapter are arrays declared without a size, so both stay Nothing until
    ''' they are sized with ReDim or assigned an array. Indexing them before that raises a
    ''' NullReferenceException.
    ''' </summary>
    Private Var_Adapter() As MySql.Data.MySqlClient.MySqlDataAdapter
    ''' <summary>
    ''' Declaring the DataSet does not create one, so it remains Nothing until a New DataSet is
    ''' assigned.
    ''' </summary>
    Private Var_DataSet As DataSet

    ''' <summary>
    ''' The Integer fields start at 0 and the Boolean Var_ClickNew starts at False until code sets
    ''' them.
    ''' </summary>
    Private Var_Decimal_Price As Integer
    Private Var_Decimal_Qty As Integer

    Private Var_Category As Integer
    Private Var_ClickNew As Boolean

    Private CTRL As CTRL_KEYPRESS
    ''' <summary>
    ''' The List is also Nothing until a New List(Of PictureBox) is assigned, so it must be created
    ''' before any Add or For Each uses it.
    ''' </summary>
    Private Pic_Control As List(Of PictureBox)
    Private objGraphics As Graphics
End Class
End Namespace
