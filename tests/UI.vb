' Test harness: runs a test body on its own UI thread and answers the dialogs it opens as a user would.
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module UI
    ''' <summary>Button texts to click on the next message boxes, in order.</summary>
    Public Answers As New Queue(Of String)
    ''' <summary>Handlers for the next other dialogs: each gets every open form and returns True once it has dealt with it.</summary>
    Public Dialogs As New Queue(Of Func(Of Form, Boolean))
    ''' <summary>Texts of the message boxes shown during the last Run.</summary>
    Public Messages As New List(Of String)
    ''' <summary>The first exception a dialog action threw during the last Run; the Run fails with it.</summary>
    Public Failure As Exception
    Private WithEvents Tick As Timer

    Sub Run(body As Action)
        Dim err As Exception = Nothing
        Messages.Clear()
        Failure = Nothing
        ' The screens paint File/IMG/ImageHeader.png from beside the running exe, here the test runner.
        Dim hdr = IO.Path.Combine(Application.StartupPath, "File/IMG/ImageHeader.png")
        If Not IO.File.Exists(hdr) Then IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(hdr)) : IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "File/IMG/ImageHeader.png"), hdr)
        Dim th As New Threading.Thread(Sub()
            Tick = New Timer With {.Interval = 50}
            Tick.Start()
            Try
                body()
            Catch ex As Exception
                err = ex
            Finally
                Tick.Stop()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList() : f.Dispose() : Next
            End Try
        End Sub)
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start() : th.Join()
        Dialogs.Clear()
        err = If(Failure, err)
        If err IsNot Nothing Then Throw New Exception(err.Message & " | messages: " & String.Join(" / ", Messages), err)
    End Sub

    ''' <summary>Queues answers for the next message boxes.</summary>
    Sub Answer(ParamArray buttons() As String)
        Answers.Clear()
        For Each b In buttons : Answers.Enqueue(b) : Next
    End Sub

    ''' <summary>Queues a handler for the next visible form of type T (passing match). It is posted to the form's message loop:
    ''' Mono's timer does not tick within its own Tick handler, so a message box opened there would never be answered.
    ''' If it throws, the form is closed and the Run fails.</summary>
    Sub OnDialog(Of T As Form)(act As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
        Dialogs.Enqueue(Function(f)
            If TypeOf f IsNot T OrElse Not f.Visible OrElse (match IsNot Nothing AndAlso Not match(CType(f, T))) Then Return False
            f.BeginInvoke(New MethodInvoker(Sub()
                Try
                    act(CType(f, T))
                Catch ex As Exception
                    If Failure Is Nothing Then Failure = ex
                    If f.Visible Then f.Close()
                End Try
            End Sub))
            Return True
        End Function)
    End Sub

    ''' <summary>Answers the next file dialog (Mono's managed DialogForm): types text as its file name and presses the button.</summary>
    Sub OnFileDialog(text As String, button As String)
        OnDialog(Of Form)(Sub(d)
            d.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = text
            d.Controls.OfType(Of Button)().Single(Function(b) b.Text.Replace("&", "") = button).PerformClick()
        End Sub, Function(d) d.GetType().Name = "DialogForm")
    End Sub

    ' A message box is in front of every other form, so it is answered first.
    Private Sub OnTick(sender As Object, e As EventArgs) Handles Tick.Tick
        Dim forms = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
        Dim f = forms.FirstOrDefault(Function(x) x.GetType().Name.Contains("MessageBox"))
        If f IsNot Nothing Then
            Dim text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
            Dim buttons = f.Controls.OfType(Of Button)().ToList()
            Dim want = If(Answers.Count > 0, Answers.Dequeue(), "OK")
            Dim b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = want)
            If b Is Nothing Then b = buttons.Last()
            Messages.Add(text)
            b.PerformClick()
        ElseIf Dialogs.Count > 0 AndAlso forms.Any(Dialogs.Peek()) Then
            Dialogs.Dequeue()
        End If
    End Sub

    ' The program's start: the main window, shown, as CustomModule.F.
    Sub Start()
        CustomClass.F = New MAIN_MENU
        CustomClass.F.Show()
    End Sub

    ' The program's start, then the main window's "Item Master" menu item.
    Function ItemMaster() As MT.MT_ITE_MAIN
        Start()
        Click(CustomClass.F, "M_ITE_MAIN")
        Return CType(CustomClass.F.MdiChildren.Single(), MT.MT_ITE_MAIN)
    End Function

    ' Shows the item on the Item Master: B_N from the position before it, as the look-ups do.
    Sub Browse(f As MT.MT_ITE_MAIN, id As String)
        CustomClass.ARR_INDEX(CustomClass.OFFSET.Product) = CustomClass.INDEX_NUM("sm_ite", id)
        f.B_N.PerformClick()
    End Sub

    Function Ctl(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ' Clicks the button, or else the item of the form's menu MAIN, with this name.
    Sub Click(f As Control, name As String)
        Dim b = f.Controls.Find(name, True)
        If b.Length > 0 Then CType(b.Single(), Button).PerformClick() Else CType(CType(f.Controls("MAIN"), MenuStrip).Items(name), ToolStripMenuItem).PerformClick()
    End Sub

    ' Calls a control's protected method (On..., WndProc, ProcessCmdKey) as Windows Forms does, so the handlers the screen wired run.
    Function Raise(c As Control, method As String, ParamArray args() As Object) As Object
        Return c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, args)
    End Function

    ' The user double-clicks a row: it becomes the current row, then the grid raises CellDoubleClick.
    Sub DoubleClick(g As DataGridView, row As Integer)
        g.CurrentCell = g.Rows(row).Cells(0)
        Raise(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, row))
    End Sub

    ' Deletes from each table the rows whose var_id is like the pattern.
    Sub Delete(pattern As String, ParamArray tables() As String)
        For Each t In tables : Sql("DELETE FROM " & t & " WHERE var_id LIKE @p0", pattern) : Next
    End Sub

    ''' <summary>Runs SQL with @p0, @p1 ... bound to the values.</summary>
    Function Sql(text As String, ParamArray values() As Object) As DataTable
        Using cn As New MySqlConnection(Configuration.ConfigurationManager.AppSettings("ConnectionString"))
            Dim cmd As New MySqlCommand(text, cn)
            For i = 0 To values.Length - 1 : cmd.Parameters.AddWithValue("@p" & i, values(i)) : Next
            Dim dt As New DataTable
            Call New MySqlDataAdapter(cmd).Fill(dt)
            Return dt
        End Using
    End Function

    Function Scalar(text As String, ParamArray values() As Object) As Object
        Dim dt = Sql(text, values)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    ' The first column, as strings: of a table, a query's result, a grid.
    Function Col(dt As DataTable) As String()
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    Function Col(text As String, ParamArray values() As Object) As String()
        Return Col(Sql(text, values))
    End Function

    Function Col(g As DataGridView) As String()
        Return g.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function
End Module
