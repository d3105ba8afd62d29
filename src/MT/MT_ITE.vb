Imports CustomClass.CustomModule

Namespace MT
''' <summary>
''' Item form on ame_mt_ite. B_N shows the row at ARR_INDEX(3); K_LOT is shown when lot numbers are
''' enabled.
''' </summary>
Public Class MT_ITE
    Inherits System.Windows.Forms.Form

    Public WithEvents B_N As System.Windows.Forms.Button
    Public WithEvents K_LOT As System.Windows.Forms.CheckBox
    Friend WithEvents L_ID As System.Windows.Forms.Label
    Friend WithEvents T_ID As System.Windows.Forms.TextBox
    Friend WithEvents L_NAME As System.Windows.Forms.Label
    Friend WithEvents T_NAME As System.Windows.Forms.TextBox
    Friend WithEvents K_INC As System.Windows.Forms.CheckBox

    Sub New()
        InitializeComponent()
        ' The box is still filled by B_N even while hidden.
        K_LOT.Visible = System_EnableLotNumber
    End Sub

    Private Sub InitializeComponent()
        Me.L_ID = New System.Windows.Forms.Label()
        Me.T_ID = New System.Windows.Forms.TextBox()
        Me.B_N = New System.Windows.Forms.Button()
        Me.L_NAME = New System.Windows.Forms.Label()
        Me.T_NAME = New System.Windows.Forms.TextBox()
        Me.K_INC = New System.Windows.Forms.CheckBox()
        Me.K_LOT = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'L_ID
        '
        Me.L_ID.Location = New System.Drawing.Point(12, 12)
        Me.L_ID.Name = "L_ID"
        Me.L_ID.Size = New System.Drawing.Size(110, 23)
        Me.L_ID.Text = "Item ID"
        Me.L_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ID
        '
        Me.T_ID.Location = New System.Drawing.Point(128, 12)
        Me.T_ID.Name = "T_ID"
        Me.T_ID.ReadOnly = True
        Me.T_ID.Size = New System.Drawing.Size(200, 23)
        Me.T_ID.TabIndex = 0
        '
        'B_N
        '
        Me.B_N.Location = New System.Drawing.Point(334, 12)
        Me.B_N.Name = "B_N"
        Me.B_N.Size = New System.Drawing.Size(30, 23)
        Me.B_N.TabIndex = 1
        Me.B_N.TabStop = False
        Me.B_N.Text = ">"
        Me.B_N.UseVisualStyleBackColor = True
        '
        'L_NAME
        '
        Me.L_NAME.Location = New System.Drawing.Point(12, 41)
        Me.L_NAME.Name = "L_NAME"
        Me.L_NAME.Size = New System.Drawing.Size(110, 23)
        Me.L_NAME.Text = "Item Name"
        Me.L_NAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_NAME
        '
        Me.T_NAME.Location = New System.Drawing.Point(128, 41)
        Me.T_NAME.Name = "T_NAME"
        Me.T_NAME.ReadOnly = True
        Me.T_NAME.Size = New System.Drawing.Size(300, 23)
        Me.T_NAME.TabIndex = 2
        '
        'K_INC
        '
        Me.K_INC.AutoSize = True
        Me.K_INC.Enabled = False
        Me.K_INC.Location = New System.Drawing.Point(128, 70)
        Me.K_INC.Name = "K_INC"
        Me.K_INC.TabIndex = 3
        Me.K_INC.Text = "Inactive"
        Me.K_INC.UseVisualStyleBackColor = True
        '
        'K_LOT
        '
        Me.K_LOT.AutoSize = True
        Me.K_LOT.Location = New System.Drawing.Point(128, 95)
        Me.K_LOT.Name = "K_LOT"
        Me.K_LOT.TabIndex = 4
        Me.K_LOT.Text = "Lot Number"
        Me.K_LOT.UseVisualStyleBackColor = True
        '
        'MT_ITE
        '
        Me.ClientSize = New System.Drawing.Size(460, 135)
        Me.Controls.Add(Me.L_ID)
        Me.Controls.Add(Me.T_ID)
        Me.Controls.Add(Me.B_N)
        Me.Controls.Add(Me.L_NAME)
        Me.Controls.Add(Me.T_NAME)
        Me.Controls.Add(Me.K_INC)
        Me.Controls.Add(Me.K_LOT)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "MT_ITE"
        Me.Tag = "MT_ITE"
        Me.Text = "Item"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Sub Event_ButtonPaginationClick(sender As Object, e As EventArgs) Handles B_N.Click
        ' The selected columns fill the four controls in order: var_id into T_ID, the name into
        ' T_NAME (a null name becomes empty), tin_lot into K_LOT and tin_inactive into K_INC.
        MOVE_N("ame_mt_ite", "var_id, COALESCE(var_name, ''), tin_lot, tin_inactive", "var_id", 3, {T_ID, T_NAME, K_LOT, K_INC}, Nothing)
    End Sub

    Sub Event_FormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
    End Sub
End Class
End Namespace
