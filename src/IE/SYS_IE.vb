Imports System.IO
Imports CustomClass.CustomModule

Namespace IE
''' <summary>
''' Import or export of a master table as a CSV file whose first line holds the column names.
''' </summary>
Public Class SYS_IE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IMPORT picks an open-file browser, the "from" label, the Import caption and the Sub_Import
    ''' path. EXPORT picks a save-file browser, the "to" label, the Export caption and Sub_Export.
    ''' </summary>
    Enum IMP_EXP
        IMPORT
        EXPORT
    End Enum

    Enum FORM_NAME
        MT_ITE_MAIN
    End Enum

    Private Var_Mode As IMP_EXP
    Private Var_Table As String
    ''' <summary>
    ''' The order of these names is the CSV header order and the column order of each row. Element 0
    ''' is the key: its value decides between update and insert on import.
    ''' </summary>
    Private Var_Field As String()

    Friend WithEvents L_PATH As System.Windows.Forms.Label
    Public WithEvents T_PATH As System.Windows.Forms.TextBox
    Friend WithEvents B_PATH As System.Windows.Forms.Button
    Public WithEvents B_OK As System.Windows.Forms.Button
    Friend WithEvents B_CANCEL As System.Windows.Forms.Button

    Sub New(ByVal p_mode As IMP_EXP, ByVal p_form As FORM_NAME, ByVal p_caption As String)
        InitializeComponent()
        Var_Mode = p_mode
        ' Only MT_ITE_MAIN sets the table and the column list that both export and import read.
        Select Case p_form
            Case FORM_NAME.MT_ITE_MAIN
                Var_Table = "sm_ite"
                Var_Field = {"var_id", "var_name", "var_groupid", "var_uomid", "tin_inactive", "var_prefix", "int_typ_det"}
        End Select
        L_PATH.Text = If(p_mode = IMP_EXP.IMPORT, "Import " & p_caption & " from", "Export " & p_caption & " to")
        B_OK.Text = If(p_mode = IMP_EXP.IMPORT, "Import", "Export")
    End Sub

    Private Sub InitializeComponent()
        Me.L_PATH = New System.Windows.Forms.Label()
        Me.T_PATH = New System.Windows.Forms.TextBox()
        Me.B_PATH = New System.Windows.Forms.Button()
        Me.B_OK = New System.Windows.Forms.Button()
        Me.B_CANCEL = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'L_PATH
        '
        Me.L_PATH.Location = New System.Drawing.Point(12, 12)
        Me.L_PATH.Name = "L_PATH"
        Me.L_PATH.Size = New System.Drawing.Size(420, 23)
        Me.L_PATH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_PATH
        '
        Me.T_PATH.Location = New System.Drawing.Point(12, 38)
        Me.T_PATH.Name = "T_PATH"
        Me.T_PATH.Size = New System.Drawing.Size(390, 23)
        Me.T_PATH.TabIndex = 0
        '
        'B_PATH
        '
        Me.B_PATH.Location = New System.Drawing.Point(408, 38)
        Me.B_PATH.Name = "B_PATH"
        Me.B_PATH.Size = New System.Drawing.Size(24, 23)
        Me.B_PATH.TabIndex = 1
        Me.B_PATH.TabStop = False
        Me.B_PATH.Text = "..."
        Me.B_PATH.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Location = New System.Drawing.Point(276, 80)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(75, 25)
        Me.B_OK.TabIndex = 2
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'B_CANCEL
        '
        Me.B_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CANCEL.Location = New System.Drawing.Point(357, 80)
        Me.B_CANCEL.Name = "B_CANCEL"
        Me.B_CANCEL.Size = New System.Drawing.Size(75, 25)
        Me.B_CANCEL.TabIndex = 3
        Me.B_CANCEL.Text = "Close"
        Me.B_CANCEL.UseVisualStyleBackColor = True
        '
        'SYS_IE
        '
        Me.CancelButton = Me.B_CANCEL
        Me.ClientSize = New System.Drawing.Size(444, 117)
        Me.Controls.Add(Me.L_PATH)
        Me.Controls.Add(Me.T_PATH)
        Me.Controls.Add(Me.B_PATH)
        Me.Controls.Add(Me.B_OK)
        Me.Controls.Add(Me.B_CANCEL)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SYS_IE"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "SYS_IE"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
    End Sub

    Sub B_PATH_Click(sender As Object, e As EventArgs) Handles B_PATH.Click
        ' Import browses for an existing file and export for a target name; either way the chosen
        ' path only fills T_PATH.
        Dim FD As FileDialog = If(Var_Mode = IMP_EXP.IMPORT, CType(New OpenFileDialog, FileDialog), New SaveFileDialog)
        FD.Filter = "CSV files (*.csv)|*.csv"
        If FD.ShowDialog = DialogResult.OK Then T_PATH.Text = FD.FileName
    End Sub

    Sub B_OK_Click(sender As Object, e As EventArgs) Handles B_OK.Click
        Try
            ' A blank or whitespace-only path stops here, before any file is opened.
            If T_PATH.Text.Trim = "" Then
                Loading_Message(MSG_TYPE.Information, MSG_KEY.REQUIRED_FIELD, "File")
                T_PATH.Focus() : Exit Sub
            End If
            If Var_Mode = IMP_EXP.EXPORT Then
                Sub_Export(T_PATH.Text.Trim)
            Else
                Sub_Import(T_PATH.Text.Trim)
            End If
        Catch ex As Exception
            ' Import writes row by row, so rows written before a failure are not undone by this
            ' handler.
            Loading_Message(MSG_TYPE.ApplicationError, MSG_KEY.Exception, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Quotes a value when it holds a comma, a quote or a line break; a flag is written as 0 or 1.
    ''' </summary>
    Function Function_Csv(ByVal p_value As Object) As String
        ' A Boolean field becomes 1 or 0, so True is written as 1.
        If TypeOf p_value Is Boolean Then Return If(p_value, "1", "0")
        Dim s As String = NullOK(p_value)
        ' A value holding a comma, quote or line break has its quotes doubled and is wrapped in
        ' quotes. For example, 2" pipe, red becomes "2"" pipe, red".
        If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
        Return s
    End Function

    Sub Sub_Export(ByVal p_path As String)
        ' The columns are requested in Var_Field order, so each row's ItemArray lines up with the
        ' header written below.
        Dim DT As DataTable = GetTable(Var_Table, String.Join(", ", Var_Field), Var_Field(0))
        ' False overwrites any existing file, and UTF8Encoding(False) writes no byte-order mark.
        Using SW As New StreamWriter(p_path, False, New System.Text.UTF8Encoding(False))
            SW.WriteLine(String.Join(",", Var_Field))
            For Each r As DataRow In DT.Rows
                SW.WriteLine(String.Join(",", r.ItemArray.Select(Function(v) Function_Csv(v))))
            Next
        End Using
        MsgBox(DT.Rows.Count & " row(s) exported.", MsgBoxStyle.Information, AppMsg)
    End Sub

    ''' <summary>
    ''' Rows whose key exists are updated, the others inserted. A file whose header is not the
    ''' expected column list is refused.
    ''' </summary>
    Sub Sub_Import(ByVal p_path As String)
        Dim Loc_Count As Integer = 0
        Using TP As New FileIO.TextFieldParser(p_path, System.Text.Encoding.UTF8)
            TP.SetDelimiters(",")
            ' Quoted fields are unwrapped here, which undoes the quoting done by Function_Csv.
            TP.HasFieldsEnclosedInQuotes = True
            Dim Loc_Header As String() = TP.ReadFields()
            ' Header names are trimmed and lower-cased before the comparison, so " VAR_ID" matches
            ' var_id. A different order, a missing or extra column, or an empty file (a Nothing
            ' header) is refused.
            If IsNothing(Loc_Header) OrElse String.Join(",", Loc_Header.Select(Function(h) h.Trim.ToLower)) <> String.Join(",", Var_Field) Then
                MsgBox("The file does not hold the columns " & String.Join(", ", Var_Field) & ".", MsgBoxStyle.Exclamation, AppMsg)
                Exit Sub
            End If
            While Not TP.EndOfData
                Dim Loc_Value As String() = TP.ReadFields()
                ' A row with too few fields or a blank key is skipped and not counted; fields past
                ' the last column are ignored.
                If Loc_Value.Length < Var_Field.Length OrElse Loc_Value(0).Trim = "" Then Continue While
                Dim Loc_Pair As New List(Of Object)
                For i = 1 To Var_Field.Length - 1
                    Loc_Pair.Add(Var_Field(i))
                    ' An empty field is stored as DBNull. For example, with fields A1,Pen,,…
                    ' var_groupid gets DBNull.
                    Loc_Pair.Add(If(Loc_Value(i) = "", CObj(DBNull.Value), Loc_Value(i)))
                Next
                If Exist(Var_Table, Var_Field(0), {Var_Field(0), "=", Loc_Value(0)}, {"item", Loc_Value(0)}, False) Then
                    UpdateTable(Var_Table, {Var_Field(0), "=", Loc_Value(0)}, Loc_Pair.ToArray())
                Else
                    ' For an insert, the key name and value are put first, ahead of the other
                    ' pairs.
                    Loc_Pair.InsertRange(0, {Var_Field(0), Loc_Value(0)})
                    InsertTable(Var_Table, Loc_Pair.ToArray())
                End If
                ' Both updated and inserted rows are counted.
                Loc_Count += 1
            End While
        End Using
        MsgBox(Loc_Count & " row(s) imported.", MsgBoxStyle.Information, AppMsg)
    End Sub
End Class
End Namespace
