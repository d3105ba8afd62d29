' A removable tag label: a bold, highlighted label with an X button in its top-left corner, whose
' width follows its text. Clicking X on a green label asks for confirmation, runs the delete
' procedure with MyMainID, MyKey and the text, then disposes the label and raises
' MyLabelClosedAndDelete. On any other colour, clicking X just disposes it and raises
' MyLabelClosed. Text, font and size changes all lead to MyResizeLabel.
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports CustomClass.CustomModule

Namespace MT
Class MyLable
    Inherits Label
    Private mGrowing As Boolean
    Property MyKey As String
    Property MyMainID As String

    Sub New()
        Me.AutoSize = False
        ' The 23-pixel left padding keeps the text clear of the 20-pixel X button, which sits at
        ' location zero.
        Me.Padding = New Padding(23, 0, 0, 0)
        Me.TextAlign = ContentAlignment.MiddleLeft
        Me.ForeColor = Color.White
        Me.BackColor = SystemColors.Highlight
        Me.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        Me.Height = 23
        Dim btn As New Button With {.Text = "X", .Width = 20, .Height = 23, .Cursor = Cursors.Hand, .FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Segoe UI", 8.25, FontStyle.Bold), .TabStop = True}
        With btn
            .FlatAppearance.BorderColor = ColorTranslator.FromHtml("#AE2200")
            .FlatAppearance.BorderSize = 0
            .FlatAppearance.CheckedBackColor = Color.Transparent
            .FlatAppearance.MouseDownBackColor = Color.Transparent
            .FlatAppearance.MouseOverBackColor = ColorTranslator.FromHtml("#AE2200")
            AddHandler btn.Click, AddressOf MyClose
        End With
        Me.Controls.Add(btn)
    End Sub

    Event MyLabelClosed()
    Event MyLabelClosedAndDelete()
    Sub MyClose(sender As Object, e As EventArgs)
        ' The label is found through the button's parent, so this handler relies on being wired to
        ' the X button.
        Dim label As MyLable = TryCast((TryCast(sender, Button)).Parent, MyLable)
        ' Only a green label reaches the database; answering No leaves the label in place.
        If label.BackColor = Color.Green Then
            If MsgBox("Are you sure you want to delete item(s) '" & label.Text.Trim() & "' from database?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, AppMsg) = MsgBoxResult.Yes Then
                ExecuteProcedue("AME_PRO_EXE_MT_ITE_MAIN_DEL_SP", "P1", label.MyMainID, "P2", UID, "P3", "ITEM_MAIN_DELETE_ATTRIBUTE", "P4", label.MyKey & ";" & label.Text.Trim())
                ' The label is disposed before the event is raised, so subscribers see it already
                ' gone.
                Me.Dispose()
                RaiseEvent MyLabelClosedAndDelete()
            End If
        Else
            Me.Dispose()
            RaiseEvent MyLabelClosed()
        End If
    End Sub
    Sub MyResizeLabel()
        ' Setting Width raises OnSizeChanged, which calls back here; the flag stops that re-entry.
        If mGrowing Then
            Return
        End If
        Try
            mGrowing = True
            ' The text is measured on one line, so the label widens to show all of it.
            Dim preferredSize As New Size(Integer.MaxValue, Me.Height)
            preferredSize = TextRenderer.MeasureText(Me.Text, Me.Font, preferredSize, TextFormatFlags.WordBreak)
            ' The 25 extra pixels cover the 23-pixel padding plus two spare; text measuring 60
            ' gives a width of 85.
            Me.Width = preferredSize.Width + 25
        Finally
            ' Resetting in Finally keeps a failed measure from disabling resizing for good.
            mGrowing = False
        End Try
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Me.MyResizeLabel()
    End Sub
    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        Me.MyResizeLabel()
    End Sub
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        Me.MyResizeLabel()
    End Sub


End Class
End Namespace
