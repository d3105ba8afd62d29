Imports CustomClass.CustomModule

Namespace MT
''' <summary>
''' Asks for a minimum and a maximum; Param(0) is the number of decimals.
''' </summary>
Public Class MT_ITE_MAIN_RANGE
    Inherits System.Windows.Forms.Form

    Public Property Param As List(Of String)
    ''' <summary>
    ''' T_MIN and T_MAX are public so the caller can read both limits after ShowDialog; B_OK or
    ''' Enter returns DialogResult.OK, and B_CANCEL or Escape returns Cancel.
    ''' </summary>
    Public WithEvents T_MIN As System.Windows.Forms.TextBox
    Public WithEvents T_MAX As System.Windows.Forms.TextBox
    Friend WithEvents L_MIN As System.Windows.Forms.Label
    Friend WithEvents L_MAX As System.Windows.Forms.Label
    Friend WithEvents B_OK As System.Windows.Forms.Button
    Friend WithEvents B_CANCEL As System.Windows.Forms.Button

    Sub New()
        InitializeComponent()
        ' Param is created here so callers can add to it without a null check.
        Param = New List(Of String)
    End Sub

    Private Sub InitializeComponent()
        Me.L_MIN = New System.Windows.Forms.Label()
        Me.T_MIN = New System.Windows.Forms.TextBox()
        Me.L_MAX = New System.Windows.Forms.Label()
        Me.T_MAX = New System.Windows.Forms.TextBox()
        Me.B_OK = New System.Windows.Forms.Button()
        Me.B_CANCEL = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'L_MIN
        '
        Me.L_MIN.Location = New System.Drawing.Point(12, 12)
        Me.L_MIN.Name = "L_MIN"
        Me.L_MIN.Size = New System.Drawing.Size(100, 23)
        Me.L_MIN.Text = "Minimum"
        Me.L_MIN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_MIN
        '
        Me.T_MIN.Location = New System.Drawing.Point(118, 12)
        Me.T_MIN.Name = "T_MIN"
        Me.T_MIN.Size = New System.Drawing.Size(214, 23)
        Me.T_MIN.TabIndex = 0
        '
        'L_MAX
        '
        Me.L_MAX.Location = New System.Drawing.Point(12, 41)
        Me.L_MAX.Name = "L_MAX"
        Me.L_MAX.Size = New System.Drawing.Size(100, 23)
        Me.L_MAX.Text = "Maximum"
        Me.L_MAX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_MAX
        '
        Me.T_MAX.Location = New System.Drawing.Point(118, 41)
        Me.T_MAX.Name = "T_MAX"
        Me.T_MAX.Size = New System.Drawing.Size(214, 23)
        Me.T_MAX.TabIndex = 1
        '
        'B_OK
        '
        Me.B_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.B_OK.Location = New System.Drawing.Point(176, 84)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(75, 25)
        Me.B_OK.TabIndex = 2
        Me.B_OK.Text = "OK"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'B_CANCEL
        '
        Me.B_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CANCEL.Location = New System.Drawing.Point(257, 84)
        Me.B_CANCEL.Name = "B_CANCEL"
        Me.B_CANCEL.Size = New System.Drawing.Size(75, 25)
        Me.B_CANCEL.TabIndex = 3
        Me.B_CANCEL.Text = "Cancel"
        Me.B_CANCEL.UseVisualStyleBackColor = True
        '
        'MT_ITE_MAIN_RANGE
        '
        Me.AcceptButton = Me.B_OK
        Me.CancelButton = Me.B_CANCEL
        Me.ClientSize = New System.Drawing.Size(344, 121)
        Me.Controls.Add(Me.L_MIN)
        Me.Controls.Add(Me.T_MIN)
        Me.Controls.Add(Me.L_MAX)
        Me.Controls.Add(Me.T_MAX)
        Me.Controls.Add(Me.B_OK)
        Me.Controls.Add(Me.B_CANCEL)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MT_ITE_MAIN_RANGE"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "MT_ITE_MAIN_RANGE"
        Me.Text = "Delivery Range"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
    End Sub

    Sub T_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T_MIN.KeyPress, T_MAX.KeyPress
        ' One handler serves both boxes, and the sender decides which box DoubleInput works on.
        DoubleInput(e, CType(sender, TextBox))
    End Sub
End Class
End Namespace
