Imports System.IO
Imports CustomClass.CustomModule

Namespace MT
''' <summary>
''' Attachments of one record: the files in ATTACH_PATH\Param(0)\Param(1). Add copies the chosen
''' files there.
''' </summary>
Public Class MT_UPLOAD
    Inherits System.Windows.Forms.Form

    Public Property Param As List(Of String)
    Friend WithEvents LB_FILE As System.Windows.Forms.ListBox
    Friend WithEvents B_ADD As System.Windows.Forms.Button
    Friend WithEvents B_CLOSE As System.Windows.Forms.Button

    Sub New()
        InitializeComponent()
        ' Param is created here so callers can add to it without a null check.
        Param = New List(Of String)
    End Sub

    Private Sub InitializeComponent()
        Me.LB_FILE = New System.Windows.Forms.ListBox()
        Me.B_ADD = New System.Windows.Forms.Button()
        Me.B_CLOSE = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LB_FILE
        '
        Me.LB_FILE.IntegralHeight = False
        Me.LB_FILE.Location = New System.Drawing.Point(12, 12)
        Me.LB_FILE.Name = "LB_FILE"
        Me.LB_FILE.Size = New System.Drawing.Size(420, 200)
        Me.LB_FILE.TabIndex = 0
        '
        'B_ADD
        '
        Me.B_ADD.Location = New System.Drawing.Point(276, 220)
        Me.B_ADD.Name = "B_ADD"
        Me.B_ADD.Size = New System.Drawing.Size(75, 25)
        Me.B_ADD.TabIndex = 1
        Me.B_ADD.Text = "Add"
        Me.B_ADD.UseVisualStyleBackColor = True
        '
        'B_CLOSE
        '
        Me.B_CLOSE.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CLOSE.Location = New System.Drawing.Point(357, 220)
        Me.B_CLOSE.Name = "B_CLOSE"
        Me.B_CLOSE.Size = New System.Drawing.Size(75, 25)
        Me.B_CLOSE.TabIndex = 2
        Me.B_CLOSE.Text = "Close"
        Me.B_CLOSE.UseVisualStyleBackColor = True
        '
        'MT_UPLOAD
        '
        Me.CancelButton = Me.B_CLOSE
        Me.ClientSize = New System.Drawing.Size(444, 257)
        Me.Controls.Add(Me.LB_FILE)
        Me.Controls.Add(Me.B_ADD)
        Me.Controls.Add(Me.B_CLOSE)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MT_UPLOAD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "MT_UPLOAD"
        Me.Text = "Attachment"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The attachment folder of the record.
    ''' </summary>
    Function Function_Folder() As String
        ' Each call queries the config again; with no ATTACH_PATH row the table is empty and
        ' Rows(0) throws.
        Dim dt As DataTable = GetTable("ame_sys_config", "COALESCE(var_name,'')", , {"var_id", "=", "ATTACH_PATH"})
        ' Param(0) and Param(1) must be set before the form loads; a base of X with Param {A, B}
        ' gives X\A\B.
        Return NullOK(dt.Rows(0)(0)) & "\" & Param(0) & "\" & Param(1)
    End Function

    Sub Sub_LoadFile()
        LB_FILE.Items.Clear()
        ' A missing folder leaves the list empty, because the folder is only created when files
        ' are added.
        If DirectoryExists(Function_Folder()) Then
            Directory.GetFiles(Function_Folder()).ToList().ForEach(Sub(apt) LB_FILE.Items.Add(Path.GetFileName(apt)))
        End If
    End Sub

    Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
        Text = "Attachment - " & Param(1)
        Sub_LoadFile()
    End Sub

    Sub B_ADD_Click(sender As Object, e As EventArgs) Handles B_ADD.Click
        With New OpenFileDialog
            .Multiselect = True
            If .ShowDialog = DialogResult.OK Then
                Directory.CreateDirectory(Function_Folder())
                For Each SourceFile In .FileNames
                    ' Only the file name is kept and existing files are overwritten, so two chosen
                    ' files with the same name leave the last one copied.
                    File.Copy(SourceFile, Function_Folder() & "\" & Path.GetFileName(SourceFile), True)
                Next
                Sub_LoadFile()
            End If
        End With
    End Sub
End Class
End Namespace
