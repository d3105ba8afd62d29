' Declares the form's menu items, button, text boxes and three grids as public WithEvents fields,
' so event handlers in any part of this partial class can bind to them with Handles clauses.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

#Region "Main Menu Event"
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new item to one moves any handlers bound by
    ''' Handles onto that new item.
    ''' </summary>
    Public WithEvents M_NEW As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_SAVE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_DELETE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_COPY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_IMPORT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_EXPORT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_ATTACH As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_CLOSE As System.Windows.Forms.ToolStripMenuItem
#End Region 'DON'T CHANGE

#Region "Main Control Event"
    Public WithEvents B_N As System.Windows.Forms.Button
    Public WithEvents T_NAME_EN As System.Windows.Forms.TextBox
    Public WithEvents T_UOM As System.Windows.Forms.TextBox
    Public WithEvents T_ID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' All three grids use the CustomClass.CustomDataGridView type rather than the standard grid.
    ''' </summary>
    Public WithEvents DGV1 As CustomClass.CustomDataGridView
    Public WithEvents DGV2 As CustomClass.CustomDataGridView
    Public WithEvents DGV3 As CustomClass.CustomDataGridView
#Region "Attach"
#End Region 'Attach
#End Region 'DON'T CHANGE


End Class

End Namespace
