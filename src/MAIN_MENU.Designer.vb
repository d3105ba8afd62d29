<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MAIN_MENU
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MAIN = New System.Windows.Forms.MenuStrip()
        Me.M_ITE_MAIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_FL_SET = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_FL_COST_SET = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_SHIP_ADDR = New System.Windows.Forms.ToolStripMenuItem()
        Me.MAIN.SuspendLayout()
        Me.SuspendLayout()
        '
        'MAIN
        '
        Me.MAIN.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAIN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_ITE_MAIN, Me.M_FL_SET, Me.M_FL_COST_SET, Me.M_SHIP_ADDR})
        Me.MAIN.Location = New System.Drawing.Point(0, 0)
        Me.MAIN.Name = "MAIN"
        Me.MAIN.Size = New System.Drawing.Size(1024, 24)
        Me.MAIN.TabIndex = 0
        '
        'M_ITE_MAIN
        '
        Me.M_ITE_MAIN.Name = "M_ITE_MAIN"
        Me.M_ITE_MAIN.Size = New System.Drawing.Size(90, 20)
        Me.M_ITE_MAIN.Text = "Item Master"
        '
        'M_FL_SET
        '
        Me.M_FL_SET.Name = "M_FL_SET"
        Me.M_FL_SET.Size = New System.Drawing.Size(120, 20)
        Me.M_FL_SET.Text = "Advanced Setting"
        '
        'M_FL_COST_SET
        '
        Me.M_FL_COST_SET.Name = "M_FL_COST_SET"
        Me.M_FL_COST_SET.Size = New System.Drawing.Size(110, 20)
        Me.M_FL_COST_SET.Text = "General Setting"
        '
        'M_SHIP_ADDR
        '
        Me.M_SHIP_ADDR.Name = "M_SHIP_ADDR"
        Me.M_SHIP_ADDR.Size = New System.Drawing.Size(115, 20)
        Me.M_SHIP_ADDR.Text = "Shipping Address"
        '
        'MAIN_MENU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.Controls.Add(Me.MAIN)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MAIN
        Me.Name = "MAIN_MENU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "MAIN_MENU"
        Me.Text = "ERP"
        Me.MAIN.ResumeLayout(False)
        Me.MAIN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MAIN As System.Windows.Forms.MenuStrip
    Friend WithEvents M_ITE_MAIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_FL_SET As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_FL_COST_SET As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_SHIP_ADDR As System.Windows.Forms.ToolStripMenuItem
End Class
