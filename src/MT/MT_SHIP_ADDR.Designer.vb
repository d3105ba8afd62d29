Namespace MT
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MT_SHIP_ADDR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MT_SHIP_ADDR))
        Me.T_ADDR = New System.Windows.Forms.TextBox()
        Me.L_ADDR = New System.Windows.Forms.Label()
        Me.T_ADDR_1 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_1 = New System.Windows.Forms.Label()
        Me.T_ADDR_2 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_2 = New System.Windows.Forms.Label()
        Me.T_ADDR_3 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_3 = New System.Windows.Forms.Label()
        Me.T_ADDR_4 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_4 = New System.Windows.Forms.Label()
        Me.T_ADDR_5 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_5 = New System.Windows.Forms.Label()
        Me.T_ADDR_6 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_6 = New System.Windows.Forms.Label()
        Me.T_ADDR_7 = New System.Windows.Forms.TextBox()
        Me.L_ADDR_7 = New System.Windows.Forms.Label()
        Me.B_CANCEL = New System.Windows.Forms.Button()
        Me.B_OK = New System.Windows.Forms.Button()
        Me.T_ADDR_NAME = New System.Windows.Forms.TextBox()
        Me.L_ADDR_NAME = New System.Windows.Forms.Label()
        Me.K_SHIP = New System.Windows.Forms.CheckBox()
        Me.T_DEL_ZONE = New System.Windows.Forms.TextBox()
        Me.B_DEL_ZONE = New System.Windows.Forms.Button()
        Me.L_DEL_ZONE = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'T_ADDR
        '
        Me.T_ADDR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR.Location = New System.Drawing.Point(134, 41)
        Me.T_ADDR.MaxLength = 1000
        Me.T_ADDR.Multiline = True
        Me.T_ADDR.Name = "T_ADDR"
        Me.T_ADDR.Size = New System.Drawing.Size(200, 92)
        Me.T_ADDR.TabIndex = 3
        '
        'L_ADDR
        '
        Me.L_ADDR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR.Location = New System.Drawing.Point(12, 41)
        Me.L_ADDR.Name = "L_ADDR"
        Me.L_ADDR.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR.TabIndex = 2
        Me.L_ADDR.Text = "Address"
        Me.L_ADDR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_1
        '
        Me.T_ADDR_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_1.Location = New System.Drawing.Point(134, 139)
        Me.T_ADDR_1.MaxLength = 100
        Me.T_ADDR_1.Name = "T_ADDR_1"
        Me.T_ADDR_1.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_1.TabIndex = 5
        '
        'L_ADDR_1
        '
        Me.L_ADDR_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_1.Location = New System.Drawing.Point(12, 139)
        Me.L_ADDR_1.Name = "L_ADDR_1"
        Me.L_ADDR_1.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_1.TabIndex = 4
        Me.L_ADDR_1.Text = "House No"
        Me.L_ADDR_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_2
        '
        Me.T_ADDR_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_2.Location = New System.Drawing.Point(134, 168)
        Me.T_ADDR_2.MaxLength = 100
        Me.T_ADDR_2.Name = "T_ADDR_2"
        Me.T_ADDR_2.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_2.TabIndex = 7
        '
        'L_ADDR_2
        '
        Me.L_ADDR_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_2.Location = New System.Drawing.Point(12, 168)
        Me.L_ADDR_2.Name = "L_ADDR_2"
        Me.L_ADDR_2.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_2.TabIndex = 6
        Me.L_ADDR_2.Text = "Street"
        Me.L_ADDR_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_3
        '
        Me.T_ADDR_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_3.Location = New System.Drawing.Point(134, 197)
        Me.T_ADDR_3.MaxLength = 100
        Me.T_ADDR_3.Name = "T_ADDR_3"
        Me.T_ADDR_3.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_3.TabIndex = 9
        '
        'L_ADDR_3
        '
        Me.L_ADDR_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_3.Location = New System.Drawing.Point(12, 197)
        Me.L_ADDR_3.Name = "L_ADDR_3"
        Me.L_ADDR_3.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_3.TabIndex = 8
        Me.L_ADDR_3.Text = "Village"
        Me.L_ADDR_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_4
        '
        Me.T_ADDR_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_4.Location = New System.Drawing.Point(134, 226)
        Me.T_ADDR_4.MaxLength = 100
        Me.T_ADDR_4.Name = "T_ADDR_4"
        Me.T_ADDR_4.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_4.TabIndex = 11
        '
        'L_ADDR_4
        '
        Me.L_ADDR_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_4.Location = New System.Drawing.Point(12, 226)
        Me.L_ADDR_4.Name = "L_ADDR_4"
        Me.L_ADDR_4.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_4.TabIndex = 10
        Me.L_ADDR_4.Text = "Commune"
        Me.L_ADDR_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_5
        '
        Me.T_ADDR_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_5.Location = New System.Drawing.Point(134, 255)
        Me.T_ADDR_5.MaxLength = 100
        Me.T_ADDR_5.Name = "T_ADDR_5"
        Me.T_ADDR_5.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_5.TabIndex = 13
        '
        'L_ADDR_5
        '
        Me.L_ADDR_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_5.Location = New System.Drawing.Point(12, 255)
        Me.L_ADDR_5.Name = "L_ADDR_5"
        Me.L_ADDR_5.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_5.TabIndex = 12
        Me.L_ADDR_5.Text = "District / City"
        Me.L_ADDR_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_6
        '
        Me.T_ADDR_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_6.Location = New System.Drawing.Point(134, 284)
        Me.T_ADDR_6.MaxLength = 100
        Me.T_ADDR_6.Name = "T_ADDR_6"
        Me.T_ADDR_6.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_6.TabIndex = 15
        '
        'L_ADDR_6
        '
        Me.L_ADDR_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_6.Location = New System.Drawing.Point(12, 284)
        Me.L_ADDR_6.Name = "L_ADDR_6"
        Me.L_ADDR_6.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_6.TabIndex = 14
        Me.L_ADDR_6.Text = "Province / Capital"
        Me.L_ADDR_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_ADDR_7
        '
        Me.T_ADDR_7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_ADDR_7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_7.Location = New System.Drawing.Point(134, 313)
        Me.T_ADDR_7.MaxLength = 100
        Me.T_ADDR_7.Name = "T_ADDR_7"
        Me.T_ADDR_7.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_7.TabIndex = 17
        '
        'L_ADDR_7
        '
        Me.L_ADDR_7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ADDR_7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_7.Location = New System.Drawing.Point(12, 313)
        Me.L_ADDR_7.Name = "L_ADDR_7"
        Me.L_ADDR_7.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_7.TabIndex = 16
        Me.L_ADDR_7.Text = "Country / Region"
        Me.L_ADDR_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_CANCEL
        '
        Me.B_CANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CANCEL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_CANCEL.Location = New System.Drawing.Point(264, 386)
        Me.B_CANCEL.Name = "B_CANCEL"
        Me.B_CANCEL.Size = New System.Drawing.Size(70, 23)
        Me.B_CANCEL.TabIndex = 23
        Me.B_CANCEL.Text = "Cancel"
        Me.B_CANCEL.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_OK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_OK.Location = New System.Drawing.Point(188, 386)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(70, 23)
        Me.B_OK.TabIndex = 22
        Me.B_OK.Text = "OK"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'T_ADDR_NAME
        '
        Me.T_ADDR_NAME.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_ADDR_NAME.Location = New System.Drawing.Point(134, 12)
        Me.T_ADDR_NAME.MaxLength = 100
        Me.T_ADDR_NAME.Name = "T_ADDR_NAME"
        Me.T_ADDR_NAME.Size = New System.Drawing.Size(200, 23)
        Me.T_ADDR_NAME.TabIndex = 1
        '
        'L_ADDR_NAME
        '
        Me.L_ADDR_NAME.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_ADDR_NAME.Location = New System.Drawing.Point(12, 12)
        Me.L_ADDR_NAME.Name = "L_ADDR_NAME"
        Me.L_ADDR_NAME.Size = New System.Drawing.Size(116, 23)
        Me.L_ADDR_NAME.TabIndex = 0
        Me.L_ADDR_NAME.Text = "Address Name"
        Me.L_ADDR_NAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'K_SHIP
        '
        Me.K_SHIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.K_SHIP.AutoSize = True
        Me.K_SHIP.Checked = True
        Me.K_SHIP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.K_SHIP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.K_SHIP.Location = New System.Drawing.Point(15, 388)
        Me.K_SHIP.Name = "K_SHIP"
        Me.K_SHIP.Size = New System.Drawing.Size(156, 19)
        Me.K_SHIP.TabIndex = 21
        Me.K_SHIP.Text = "Default shipping address"
        Me.K_SHIP.UseVisualStyleBackColor = True
        '
        'T_DEL_ZONE
        '
        Me.T_DEL_ZONE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_DEL_ZONE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_DEL_ZONE.Location = New System.Drawing.Point(134, 342)
        Me.T_DEL_ZONE.MaxLength = 100
        Me.T_DEL_ZONE.Name = "T_DEL_ZONE"
        Me.T_DEL_ZONE.Size = New System.Drawing.Size(174, 23)
        Me.T_DEL_ZONE.TabIndex = 19
        '
        'B_DEL_ZONE
        '
        Me.B_DEL_ZONE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_DEL_ZONE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_DEL_ZONE.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.B_DEL_ZONE.FlatAppearance.BorderSize = 0
        Me.B_DEL_ZONE.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.B_DEL_ZONE.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        Me.B_DEL_ZONE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_DEL_ZONE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_DEL_ZONE.Image = CType(resources.GetObject("B_DEL_ZONE.Image"), System.Drawing.Image)
        Me.B_DEL_ZONE.Location = New System.Drawing.Point(314, 342)
        Me.B_DEL_ZONE.Name = "B_DEL_ZONE"
        Me.B_DEL_ZONE.Size = New System.Drawing.Size(20, 23)
        Me.B_DEL_ZONE.TabIndex = 20
        Me.B_DEL_ZONE.TabStop = False
        Me.B_DEL_ZONE.UseVisualStyleBackColor = True
        '
        'L_DEL_ZONE
        '
        Me.L_DEL_ZONE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DEL_ZONE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_DEL_ZONE.Location = New System.Drawing.Point(12, 342)
        Me.L_DEL_ZONE.Name = "L_DEL_ZONE"
        Me.L_DEL_ZONE.Size = New System.Drawing.Size(116, 23)
        Me.L_DEL_ZONE.TabIndex = 18
        Me.L_DEL_ZONE.Text = "Delivery Zone"
        Me.L_DEL_ZONE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MT_SHIP_ADDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_CANCEL
        Me.ClientSize = New System.Drawing.Size(354, 421)
        Me.Controls.Add(Me.T_DEL_ZONE)
        Me.Controls.Add(Me.B_DEL_ZONE)
        Me.Controls.Add(Me.L_DEL_ZONE)
        Me.Controls.Add(Me.K_SHIP)
        Me.Controls.Add(Me.L_ADDR)
        Me.Controls.Add(Me.B_OK)
        Me.Controls.Add(Me.T_ADDR)
        Me.Controls.Add(Me.B_CANCEL)
        Me.Controls.Add(Me.L_ADDR_1)
        Me.Controls.Add(Me.T_ADDR_4)
        Me.Controls.Add(Me.T_ADDR_1)
        Me.Controls.Add(Me.L_ADDR_5)
        Me.Controls.Add(Me.T_ADDR_7)
        Me.Controls.Add(Me.L_ADDR_4)
        Me.Controls.Add(Me.L_ADDR_2)
        Me.Controls.Add(Me.T_ADDR_5)
        Me.Controls.Add(Me.L_ADDR_7)
        Me.Controls.Add(Me.T_ADDR_3)
        Me.Controls.Add(Me.T_ADDR_2)
        Me.Controls.Add(Me.L_ADDR_6)
        Me.Controls.Add(Me.T_ADDR_6)
        Me.Controls.Add(Me.L_ADDR_3)
        Me.Controls.Add(Me.T_ADDR_NAME)
        Me.Controls.Add(Me.L_ADDR_NAME)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MT_SHIP_ADDR"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "MT_SHIP_ADDR"
        Me.Text = "Shipping Address Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents T_ADDR As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR As System.Windows.Forms.Label
    Public WithEvents T_ADDR_1 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_1 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_2 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_2 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_3 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_3 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_4 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_4 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_5 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_5 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_6 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_6 As System.Windows.Forms.Label
    Public WithEvents T_ADDR_7 As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_7 As System.Windows.Forms.Label
    Public WithEvents B_CANCEL As System.Windows.Forms.Button
    Public WithEvents B_OK As System.Windows.Forms.Button
    Public WithEvents T_ADDR_NAME As System.Windows.Forms.TextBox
    Public WithEvents L_ADDR_NAME As System.Windows.Forms.Label
    Public WithEvents K_SHIP As System.Windows.Forms.CheckBox
    Friend WithEvents T_DEL_ZONE As System.Windows.Forms.TextBox
    Friend WithEvents B_DEL_ZONE As System.Windows.Forms.Button
    Friend WithEvents L_DEL_ZONE As System.Windows.Forms.Label
End Class
End Namespace
