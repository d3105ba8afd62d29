Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace CustomClass

''' DataGridView with number formats per column, row numbers and a small button in chosen columns.
Public Class CustomDataGridView
    Inherits DataGridView

    ''' <summary>
    ''' Single helper button hosted inside the grid's own Controls collection. PlaceButton moves it
    ''' over the current cell or hides it, and ShowButtonImage swaps its "..." caption for an image.
    ''' </summary>
    Public att_Button As Button
    ''' <summary>
    ''' Index and format arrays run in parallel: the column at _doubleIndex(i) takes
    ''' _doubleFormat(i), and the integer pair works the same way. They start empty, and every
    ''' setter turns Nothing back into an empty array, so Array.IndexOf and Contains never meet a
    ''' null array.
    ''' </summary>
    Private _doubleIndex As Integer() = New Integer(-1) {}
    Private _doubleFormat As String() = New String(-1) {}
    Private _intIndex As Integer() = New Integer(-1) {}
    Private _intFormat As String() = New String(-1) {}
    Private _buttonIndex As Integer() = New Integer(-1) {}
    Private _buttonImage As Image

    ''' <summary>
    ''' When True and row headers are visible, OnRowPostPaint writes 1-based row numbers into each
    ''' row header.
    ''' </summary>
    Public Property IsDisplayRowNumber As Boolean

    Sub New()
        att_Button = New Button With {.Visible = False, .Text = "...", .Size = New Size(20, 20), .TabStop = False}
        Controls.Add(att_Button)
    End Sub

    Public Property IsNumberDoubleIndex As Integer()
        Get
            Return _doubleIndex
        End Get
        Set(value As Integer())
            ' Each format setter reapplies formats to the existing columns at once; columns added
            ' later get theirs in OnColumnAdded.
            _doubleIndex = If(value, New Integer(-1) {})
            ApplyFormats()
        End Set
    End Property

    Public Property IsNumberDoubleFormatIndex As String()
        Get
            Return _doubleFormat
        End Get
        Set(value As String())
            _doubleFormat = If(value, New String(-1) {})
            ApplyFormats()
        End Set
    End Property

    Public Property IsNumberIntegerIndex As Integer()
        Get
            Return _intIndex
        End Get
        Set(value As Integer())
            _intIndex = If(value, New Integer(-1) {})
            ApplyFormats()
        End Set
    End Property

    Public Property IsNumberIntegerFormatIndex As String()
        Get
            Return _intFormat
        End Get
        Set(value As String())
            _intFormat = If(value, New String(-1) {})
            ApplyFormats()
        End Set
    End Property

    Public Property ShowButtonIndex As Integer()
        Get
            Return _buttonIndex
        End Get
        Set(value As Integer())
            _buttonIndex = If(value, New Integer(-1) {})
            ' Placement is recomputed immediately, so a change applies to the current cell without
            ' waiting for the next cell move.
            PlaceButton()
        End Set
    End Property

    Public Property ShowButtonImage As Image
        Get
            Return _buttonImage
        End Get
        Set(value As Image)
            _buttonImage = value
            att_Button.Image = value
            ' The "..." caption comes back when the image is cleared, so the button is never
            ' blank.
            att_Button.Text = If(value Is Nothing, "...", "")
        End Set
    End Property

    ' Format string for a column index, "" when none.
    Private Function FormatOf(ByVal index As Integer) As String
        ' Double columns are looked up first, so a column listed in both sets takes its double
        ' format. A position with no matching format falls through: with IsNumberDoubleIndex {2,
        ' 5} and formats {"N2"}, column 2 gets "N2", while column 5 (position 1, beyond the single
        ' format) is then looked up among the integer columns.
        Dim i As Integer = Array.IndexOf(_doubleIndex, index)
        If i >= 0 AndAlso i < _doubleFormat.Length Then Return _doubleFormat(i)
        i = Array.IndexOf(_intIndex, index)
        If i >= 0 AndAlso i < _intFormat.Length Then Return _intFormat(i)
        Return ""
    End Function

    Private Sub ApplyFormats()
        For Each col As DataGridViewColumn In Columns
            Dim fmt As String = FormatOf(col.Index)
            ' Only non-empty formats are written, so a column dropped from the lists keeps the
            ' format it was given earlier.
            If fmt <> "" Then col.DefaultCellStyle.Format = fmt
        Next
    End Sub

    Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
        MyBase.OnColumnAdded(e)
        Dim fmt As String = FormatOf(e.Column.Index)
        If fmt <> "" Then e.Column.DefaultCellStyle.Format = fmt
    End Sub

    Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
        ' A format is filled in only when the cell's style has none. It is set before the base
        ' call so CellFormatting handlers already see it. A negative column index means a row
        ' header cell.
        If e.ColumnIndex >= 0 AndAlso String.IsNullOrEmpty(e.CellStyle.Format) Then
            Dim fmt As String = FormatOf(e.ColumnIndex)
            If fmt <> "" Then e.CellStyle.Format = fmt
        End If
        MyBase.OnCellFormatting(e)
    End Sub

    Protected Overrides Sub OnRowPostPaint(e As DataGridViewRowPostPaintEventArgs)
        ' The number is drawn after the base paint so it lies over the header background. The
        ' rectangle spans the header width at the row's height and uses the grid's Font and
        ' ForeColor; row index 0 shows "1".
        MyBase.OnRowPostPaint(e)
        If IsDisplayRowNumber AndAlso RowHeadersVisible Then
            Dim r As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth, e.RowBounds.Height)
            Using b As New SolidBrush(ForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString((e.RowIndex + 1).ToString(), Font, b, r, sf)
            End Using
        End If
    End Sub

    ' The editing control carries the column name in its Tag before handlers run.
    Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
        ' Editing controls can be reused across cells, so the Tag is rewritten every time one is
        ' shown.
        If CurrentCell IsNot Nothing Then e.Control.Tag = CurrentCell.OwningColumn.Name
        MyBase.OnEditingControlShowing(e)
    End Sub

    ' att_Button sits at the right edge of the current cell when its column is in ShowButtonIndex.
    Private Sub PlaceButton()
        ' The guard makes PlaceButton do nothing whenever att_Button is Nothing, for example
        ' before the constructor body has assigned it.
        If att_Button Is Nothing Then Exit Sub
        Dim c As DataGridViewCell = CurrentCell
        If c Is Nothing OrElse c.RowIndex < 0 OrElse c.ColumnIndex < 0 OrElse Not _buttonIndex.Contains(c.ColumnIndex) Then
            att_Button.Visible = False
            Exit Sub
        End If
        ' With cutOverflow False the rectangle is empty when the cell is scrolled out of view,
        ' which hides the button.
        Dim r As Rectangle = GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False)
        If r.Width = 0 OrElse r.Height = 0 Then
            att_Button.Visible = False
            Exit Sub
        End If
        ' The button is square at the row height unless the cell is narrower. A 100 x 22 cell
        ' gives a 22 x 22 button flush with its right edge; a 15 x 22 cell gives 15 x 22.
        Dim w As Integer = Math.Min(r.Height, r.Width)
        att_Button.Bounds = New Rectangle(r.Right - w, r.Top, w, r.Height)
        att_Button.Visible = True
        ' Bringing it to the front keeps it above the grid's other child controls, such as the
        ' editing control.
        att_Button.BringToFront()
    End Sub

    Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
        MyBase.OnCurrentCellChanged(e)
        ' This and the three overrides below re-place the button whenever the current cell, scroll
        ' position, column width or grid size changes, since each can move the cell's display
        ' rectangle.
        PlaceButton()
    End Sub

    Protected Overrides Sub OnScroll(e As ScrollEventArgs)
        MyBase.OnScroll(e)
        PlaceButton()
    End Sub

    Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
        MyBase.OnColumnWidthChanged(e)
        PlaceButton()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        PlaceButton()
    End Sub
End Class

Public Class CustomText
    Inherits TextBox
End Class

Public Class CustomTextBox
    Inherits TextBox
End Class

Public Class CustomComboEditBox
    Inherits ComboBox
End Class

''' A NumericUpDown in a UserControl; callers use .UpDown.
Public Class CustomNumericUpDown
    Inherits UserControl

    Public UpDown As NumericUpDown

    Sub New()
        UpDown = New NumericUpDown With {.Dock = DockStyle.Fill}
        Controls.Add(UpDown)
        ' The user control takes the inner control's height, so the docked NumericUpDown keeps its
        ' natural single-line height.
        Height = UpDown.Height
    End Sub
End Class

''' Label bound by name to a column: Get_LabelValue names it, Set_LabelValue shows a value.
Public Class CustomLabelGenerator
    Inherits Label

    ' (A property named LabelValue would clash with Get_LabelValue/Set_LabelValue.)
    Public Property ColumnName As String

    Sub New()
    End Sub

    Sub New(ByVal columnName As String)
        Me.ColumnName = columnName
    End Sub

    Public Function Get_LabelValue() As String
        Return ColumnName
    End Function

    Public WriteOnly Property Set_LabelValue As Object
        Set(value As Object)
            ' NullOK turns Nothing and DBNull into an empty caption; any other value shows its
            ' ToString text.
            Text = CustomModule.NullOK(value)
        End Set
    End Property
End Class

End Namespace
