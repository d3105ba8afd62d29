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
    Private WithEvents Tick As Timer

    Sub Run(body As Action)
        Dim err As Exception = Nothing
        Messages.Clear()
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
        If err IsNot Nothing Then Throw New Exception(err.Message & " | messages: " & String.Join(" / ", Messages), err)
    End Sub

    ''' <summary>Queues answers for the next message boxes.</summary>
    Sub Answer(ParamArray buttons() As String)
        Answers.Clear()
        For Each b In buttons : Answers.Enqueue(b) : Next
    End Sub

    ''' <summary>Queues a handler for the next open form of type T.</summary>
    Sub OnDialog(Of T As Form)(act As Action(Of T))
        Dialogs.Enqueue(Function(f)
                            If TypeOf f IsNot T OrElse Not f.Visible Then Return False
                            act(CType(f, T))
                            Return True
                        End Function)
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs) Handles Tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                If Not f.Visible Then Continue For
                Dim text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
                Dim buttons = f.Controls.OfType(Of Button)().ToList()
                Dim want = If(Answers.Count > 0, Answers.Dequeue(), "OK")
                Dim b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = want)
                If b Is Nothing Then b = buttons.Last()
                Messages.Add(text)
                b.PerformClick()
                Return
            ElseIf Dialogs.Count > 0 AndAlso Dialogs.Peek()(f) Then
                Dialogs.Dequeue()
                Return
            End If
        Next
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
End Module
