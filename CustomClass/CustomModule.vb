Imports System.Configuration
Imports System.Data
Imports System.IO
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports MySqlClient = MySql.Data.MySqlClient

Namespace CustomClass

Public Module CustomModule

    ''' <summary>
    ''' Loading_Message maps Information and MsgOK to the information icon, Warning and MsgWarning
    ''' to the exclamation icon, and Question to a Yes/No box. Every other value gets the critical
    ''' icon.
    ''' </summary>
    Public Enum MSG_TYPE
        Err = 0
        Information = 1
        Warning
        Question
        Problem
        Critical
        MsgWarning
        MsgOK
        ApplicationError
    End Enum

    ''' <summary>
    ''' Each key selects a text template in MessageText; a key with no template there falls back to
    ''' "{0}".
    ''' </summary>
    Public Enum MSG_KEY
        APP_ERROR
        REQUIRED_FIELD
        Saved
        Updated
        Not_Exist
        Delete
        Deleted
        Unknown
        INSERT_OK
        SOMETHING_WRONG
        NO_DATA_SEARCH
        EXPTR
        EMPTY
        SUCCS
        [Error]
        Enhance
        UsedKey
        Exception
        NoRecord
    End Enum

    Public Enum FrmRep
        Master
        FL_COST_SET
        Form
        None
    End Enum

    Public Enum Permission
        Create
        Modify
        [Erase]
        SYS_IMPORT
        SYS_EXPORT
        Add
        Edit
        None
    End Enum

    Public Enum ModuleType
        MT_ITE_MAIN
    End Enum

    Public Enum ActionType
        Create
        Update
        Delete
    End Enum

    Public Enum OFFSET
        Product = 41
    End Enum

    Public Enum ColumnType
        Normal
    End Enum


#Region "Globals"
    Public F As Form
    ''' <summary>
    ''' Read once from the application settings. MyPermission and MyLog identify the current user by
    ''' this value.
    ''' </summary>
    Public UID As String = ConfigurationManager.AppSettings("UID")
    Public AppMsg As String = "ERP"
    Public Login_SM As Integer = 2
    Public P_DEC_PER_SYS As Integer = 2
    Public System_DefaultVAT As Double
    Public System_EnableLotNumber As Boolean
    ' One record position per screen; -1 = no position.
    Public ARR_INDEX() As Integer = Enumerable.Repeat(-1, 100).ToArray()
#End Region

#Region "Database"
    ''' <summary>
    ''' Each call builds a fresh, unopened connection from the ConnectionString setting; the helpers
    ''' below create and dispose one connection per command.
    ''' </summary>
    Private Function NewConnection() As MySqlClient.MySqlConnection
        Return New MySqlClient.MySqlConnection(ConfigurationManager.AppSettings("ConnectionString"))
    End Function

    Private Function DbValue(ByVal value As Object) As Object
        ' A parameter whose value is Nothing is sent as DBNull, so the database receives NULL.
        If value Is Nothing Then Return DBNull.Value
        Return value
    End Function

    ' One array argument stands for its elements (callers pass pairs both ways).
    Private Function Flatten(ByVal args() As Object) As Object()
        If args Is Nothing Then Return New Object() {}
        ' A single Object() argument is unwrapped. InsertTable("t", "a", 1) and InsertTable("t",
        ' New Object() {"a", 1}) therefore both yield {"a", 1}, and Nothing yields an empty array.
        If args.Length = 1 AndAlso TypeOf args(0) Is Object() Then Return CType(args(0), Object())
        Return args
    End Function

    ' Triplets field, operator, value joined by "AND"/"OR"; values become @w0, @w1 ...
    Private Function BuildWhere(ByVal where() As Object, ByVal cmd As MySqlClient.MySqlCommand) As String
        ' Each condition takes three elements. A bare "AND" or "OR" (in any case) between
        ' conditions is copied in as the connector, and two conditions with no connector are
        ' joined by AND. Tracing {"a", "=", 1, "OR", "b", ">", 2}: "a = @w0" with @w0 = 1, then "
        ' OR ", then "b > @w1" with @w1 = 2, giving " WHERE a = @w0 OR b > @w1".
        Dim w() As Object = Flatten(where)
        ' An empty or Nothing condition list gives no WHERE clause, so the statement covers the
        ' whole table.
        If w.Length = 0 Then Return ""
        Dim sb As New StringBuilder
        Dim i As Integer = 0, n As Integer = 0
        While i < w.Length
            If i > 0 Then
                Dim tok As String = UCase(Trim(NullOK(w(i))))
                If tok = "AND" OrElse tok = "OR" Then
                    sb.Append(" " & tok & " ")
                    i += 1
                    Continue While
                End If
                If sb.Length > 0 AndAlso Not sb.ToString().EndsWith(" ") Then sb.Append(" AND ")
            End If
            sb.Append(w(i) & " " & w(i + 1) & " @w" & n)
            ' The @w prefix keeps these parameters apart from the @v names that UpdateTable puts
            ' on the same command.
            cmd.Parameters.AddWithValue("@w" & n, DbValue(w(i + 2)))
            n += 1
            i += 3
        End While
        Return " WHERE " & sb.ToString()
    End Function

    Private Function FillTable(ByVal cmd As MySqlClient.MySqlCommand) As DataTable
        Dim dt As New DataTable
        Using cn = NewConnection()
            cmd.Connection = cn
            Using da As New MySqlClient.MySqlDataAdapter(cmd)
                ' The adapter opens and closes the connection itself during Fill, so no explicit
                ' Open is needed here.
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Private Function Scalar(ByVal cmd As MySqlClient.MySqlCommand) As Object
        Using cn = NewConnection()
            cmd.Connection = cn
            ' ExecuteScalar needs an open connection, unlike the adapter path in FillTable.
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function ProcedureCommand(ByVal name As String, ByVal args() As Object) As MySqlClient.MySqlCommand
        Dim cmd As New MySqlClient.MySqlCommand(name) With {.CommandType = CommandType.StoredProcedure}
        Dim a() As Object = Flatten(args)
        ' Arguments are name, value pairs, and each name becomes the parameter "@" & name. A
        ' trailing name without a value falls outside the loop bound and is skipped.
        For i As Integer = 0 To a.Length - 2 Step 2
            cmd.Parameters.AddWithValue("@" & a(i), DbValue(a(i + 1)))
        Next
        Return cmd
    End Function

    ''' Every result set of the procedure becomes a table, in order.
    Public Function GetProcedure(ByVal name As String, ByVal ParamArray args() As Object) As DataSet
        Dim ds As New DataSet
        ' The command and the connection are disposed together when the block ends; the filled
        ' dataset outlives both.
        Using cmd = ProcedureCommand(name, args), cn = NewConnection()
            cmd.Connection = cn
            Using da As New MySqlClient.MySqlDataAdapter(cmd)
                ' Fill adds one table per result set, named Table, Table1 and so on; DIALOG reads
                ' Tables(0).
                da.Fill(ds)
            End Using
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' Uses the same parameter convention as GetProcedure. Any rows the procedure returns are
    ''' discarded, and the affected-row count is not reported.
    ''' </summary>
    Public Sub ExecuteProcedue(ByVal name As String, ByVal ParamArray args() As Object)
        Using cmd = ProcedureCommand(name, args), cn = NewConnection()
            cmd.Connection = cn
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function GetFunction(ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' The pairs build "SELECT name(@a, @b)", so the stored function receives the values in
        ' pair order and the names only label the parameters. GetFunction("f", "x", 5) runs SELECT
        ' f(@x) with @x = 5 and returns the single value, which is DBNull when the function yields
        ' NULL.
        Dim a() As Object = Flatten(args)
        Using cmd As New MySqlClient.MySqlCommand()
            Dim names As New List(Of String)
            For i As Integer = 0 To a.Length - 2 Step 2
                names.Add("@" & a(i))
                cmd.Parameters.AddWithValue("@" & a(i), DbValue(a(i + 1)))
            Next
            cmd.CommandText = "SELECT " & name & "(" & String.Join(", ", names) & ")"
            Return Scalar(cmd)
        End Using
    End Function

    Public Function GetTable(ByVal table As String, ByVal fields As String, Optional ByVal orderBy As String = Nothing,
                             Optional ByVal where() As Object = Nothing, Optional ByVal x As Object = Nothing,
                             Optional ByVal y As Object = Nothing) As DataTable
        Using cmd As New MySqlClient.MySqlCommand()
            ' fields and table go into the SQL text as given, so fields may hold an expression
            ' such as the COALESCE used by MyAttachFile. ORDER BY is appended only when orderBy is
            ' non-empty.
            cmd.CommandText = "SELECT " & fields & " FROM " & table & BuildWhere(where, cmd) &
                If(String.IsNullOrEmpty(orderBy), "", " ORDER BY " & orderBy)
            Return FillTable(cmd)
        End Using
    End Function

    Private Sub Execute(ByVal cmd As MySqlClient.MySqlCommand)
        Using cn = NewConnection()
            cmd.Connection = cn
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' args: field, value pairs (loose or one array).
    Public Sub InsertTable(ByVal table As String, ByVal ParamArray args() As Object)
        ' Pair i becomes parameter @v(i \ 2). ("var_a", 1, "var_b", Nothing) gives INSERT INTO t
        ' (var_a, var_b) VALUES (@v0, @v1), with @v1 sent as NULL.
        Dim a() As Object = Flatten(args)
        Using cmd As New MySqlClient.MySqlCommand()
            Dim cols As New List(Of String), vals As New List(Of String)
            For i As Integer = 0 To a.Length - 2 Step 2
                cols.Add(CStr(a(i)))
                vals.Add("@v" & (i \ 2))
                cmd.Parameters.AddWithValue("@v" & (i \ 2), DbValue(a(i + 1)))
            Next
            cmd.CommandText = "INSERT INTO " & table & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")"
            Execute(cmd)
        End Using
    End Sub

    Public Sub UpdateTable(ByVal table As String, ByVal where() As Object, ByVal ParamArray args() As Object)
        ' SET pairs use @v names and the conditions use @w names, so both share one command
        ' without clashing. A Nothing or empty where updates every row of the table.
        Dim a() As Object = Flatten(args)
        Using cmd As New MySqlClient.MySqlCommand()
            Dim sets As New List(Of String)
            For i As Integer = 0 To a.Length - 2 Step 2
                sets.Add(a(i) & " = @v" & (i \ 2))
                cmd.Parameters.AddWithValue("@v" & (i \ 2), DbValue(a(i + 1)))
            Next
            cmd.CommandText = "UPDATE " & table & " SET " & String.Join(", ", sets) & BuildWhere(where, cmd)
            Execute(cmd)
        End Using
    End Sub

    ''' True when a row matches; then, with showWhenFound, warns that the key is used.
    Public Function Exist(ByVal table As String, ByVal field As String, ByVal where() As Object,
                          ByVal messageArgs() As Object, ByVal showWhenFound As Boolean) As Boolean
        ' Only the row count matters here; field just has to be a valid select expression.
        Dim found As Boolean = GetTable(table, field, , where).Rows.Count > 0
        ' messageArgs fills the {0} and {1} of the UsedKey template.
        If found AndAlso showWhenFound Then Loading_Message(MSG_TYPE.Warning, MSG_KEY.UsedKey, messageArgs)
        Return found
    End Function

    ''' One adapter per table (index = ds.Tables index); no where gives an empty table with its schema.
    ''' No command builder is attached here: the callers attach their own, whose settings must be the ones that apply.
    Public Function MySqlDataAdapter(ByVal tables() As String, ByVal formName As String, ByVal wheres() As String,
                                     ByRef ds As DataSet) As MySqlClient.MySqlDataAdapter()
        ' When the caller passes no dataset, a new one named after the form is created and handed
        ' back through ByRef.
        If ds Is Nothing Then ds = New DataSet(formName)
        Dim result(tables.Length - 1) As MySqlClient.MySqlDataAdapter
        For i As Integer = 0 To tables.Length - 1
            ' A missing or empty condition becomes "1=0", which matches no row but still lets
            ' FillSchema read the columns. With tables {"h", "d"} and wheres {"var_id = @var_id"},
            ' table d gets "1=0".
            Dim w As String = If(wheres IsNot Nothing AndAlso i < wheres.Length AndAlso Not String.IsNullOrEmpty(wheres(i)), wheres(i), "1=0")
            ' Each command gets its own connection, left closed; Fill opens and closes it, and the
            ' adapter keeps it for later calls.
            Dim cmd As New MySqlClient.MySqlCommand("SELECT * FROM " & tables(i) & " WHERE " & w, NewConnection())
            ' Each distinct @name in the condition becomes a parameter, initially DBNull. Its
            ' SourceColumn is the name without "@", so @var_id maps to column var_id.
            For Each m As Match In Regex.Matches(w, "@\w+")
                If Not cmd.Parameters.Contains(m.Value) Then
                    Dim p As New MySqlClient.MySqlParameter(m.Value, DBNull.Value)
                    p.SourceColumn = m.Value.Substring(1)
                    cmd.Parameters.Add(p)
                End If
            Next
            Dim da As New MySqlClient.MySqlDataAdapter(cmd)
            ' Calling FillSchema first gives the table the source's columns, primary key and
            ' constraints, even when the condition returns no rows.
            da.FillSchema(ds, SchemaType.Source, tables(i))
            da.Fill(ds, tables(i))
            result(i) = da
        Next
        Return result
    End Function
#End Region

#Region "Messages and checks"
    Private Function MessageText(ByVal key As MSG_KEY) As String
        Select Case key
            Case MSG_KEY.APP_ERROR : Return "Please select a {0}."
            Case MSG_KEY.REQUIRED_FIELD : Return "{0} is required."
            Case MSG_KEY.Saved : Return "The {0} {1} has been saved."
            Case MSG_KEY.Updated : Return "The {0} {1} has been updated."
            Case MSG_KEY.Not_Exist : Return "The {0} {1} does not exist."
            Case MSG_KEY.Delete : Return "Do you want to delete the {0} {1}?"
            Case MSG_KEY.Deleted : Return "The {0} {1} has been deleted."
            Case MSG_KEY.Unknown : Return "Unknown error: {0}"
            Case MSG_KEY.INSERT_OK : Return "The data has been inserted."
            Case MSG_KEY.SOMETHING_WRONG : Return "Something went wrong: {0}"
            Case MSG_KEY.NO_DATA_SEARCH : Return "No data found for the search."
            Case MSG_KEY.EXPTR : Return "An error occurred: {0}"
            Case MSG_KEY.EMPTY : Return "{0} cannot be empty."
            Case MSG_KEY.SUCCS : Return "Saved successfully."
            Case MSG_KEY.Error : Return "Error: {0}"
            Case MSG_KEY.Enhance : Return "The settings have been saved."
            Case MSG_KEY.UsedKey : Return "The {0} {1} is already used."
            Case MSG_KEY.Exception : Return "An exception occurred: {0}"
            Case MSG_KEY.NoRecord : Return "No record found."
        End Select
        ' Reached only for a key with no Case above.
        Return "{0}"
    End Function

    ''' Question: Yes/No (default No), True on Yes. Other types return True.
    Public Function Loading_Message(ByVal type As MSG_TYPE, ByVal key As MSG_KEY, ByVal ParamArray args() As Object) As Boolean
        Dim a As New List(Of Object)(Flatten(args))
        ' Padding to ten arguments keeps String.Format from throwing when a template has more
        ' placeholders than the caller supplied; missing ones print as empty text. Saved with only
        ' "Item" gives "The Item  has been saved."
        While a.Count < 10 : a.Add("") : End While
        Dim text As String = String.Format(MessageText(key), a.ToArray())
        Dim style As MsgBoxStyle
        Select Case type
            Case MSG_TYPE.Information, MSG_TYPE.MsgOK : style = MsgBoxStyle.Information
            Case MSG_TYPE.Warning, MSG_TYPE.MsgWarning : style = MsgBoxStyle.Exclamation
            ' DefaultButton2 makes No the default button, so pressing Enter declines.
            Case MSG_TYPE.Question : style = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            Case Else : style = MsgBoxStyle.Critical
        End Select
        Dim r As MsgBoxResult = MsgBox(text, style, AppMsg)
        ' Only Question can return False, and for Question True means the user chose Yes.
        If type = MSG_TYPE.Question Then Return r = MsgBoxResult.Yes
        Return True
    End Function

    ''' True (with a message and the focus) when nothing valid is chosen.
    Public Function InvalidComboBox(ByVal combo As ComboBox, ByVal caption As String) As Boolean
        ' Any one of three cases counts as invalid: no selected item, blank text, or text that
        ' matches no item exactly.
        If combo.SelectedIndex = -1 OrElse Trim(combo.Text) = "" OrElse combo.FindStringExact(combo.Text) = -1 Then
            Loading_Message(MSG_TYPE.Warning, MSG_KEY.REQUIRED_FIELD, caption)
            combo.Focus()
            Return True
        End If
        Return False
    End Function

    ''' True (with a message and the focus) when the text is blank or no row matches where.
    Public Function InvalidTextBoxDatabase(ByVal textBox As TextBox, ByVal captions() As Object, ByVal table As String,
                                           ByVal field As String, ByVal ParamArray where() As Object) As Boolean
        ' Only the first caption is used. It fills {0} of both messages, and the trimmed text
        ' fills {1} of Not_Exist.
        Dim caption As String = If(captions IsNot Nothing AndAlso captions.Length > 0, NullOK(captions(0)), "")
        If Trim(textBox.Text) = "" Then
            Loading_Message(MSG_TYPE.Warning, MSG_KEY.REQUIRED_FIELD, caption)
        ElseIf GetTable(table, field, , where).Rows.Count = 0 Then
            Loading_Message(MSG_TYPE.Warning, MSG_KEY.Not_Exist, caption, Trim(textBox.Text))
        Else
            Return False
        End If
        textBox.Focus()
        Return True
    End Function

    ''' True (after a warning) when UID lacks the right on the form.
    Public Function MyPermission(ByVal rep As FrmRep, ByVal right As Permission, ByVal formName As String) As Boolean
        ' None for either argument skips the check entirely: False is returned and no query runs.
        If rep = FrmRep.None OrElse right = Permission.None Then Return False
        ' The right is granted when a row exists for this UID, the upper-cased form name and the
        ' enum name. For example, Permission.Modify on "frmItem" looks for var_form = "FRMITEM"
        ' and var_permission = "Modify".
        Dim dt As DataTable = GetTable("ame_sys_user_right", "var_uid", ,
                                       {"var_uid", "=", UID, "AND", "var_form", "=", UCase(formName), "AND", "var_permission", "=", right.ToString()})
        ' The result reads inverted: False means allowed, and True means denied after the warning
        ' below.
        If dt.Rows.Count > 0 Then Return False
        MsgBox("You do not have the " & right.ToString() & " permission on " & UCase(formName) & ".", MsgBoxStyle.Exclamation, AppMsg)
        Return True
    End Function

    Public Sub MyLog(ByVal moduleName As ModuleType, ByVal action As ActionType, ByVal key As Object)
        ' Enum names are stored as text, for example "MT_ITE_MAIN" and "Create". The key is turned
        ' into text by NullOK, and the local time comes from Now.
        InsertTable("ame_sys_log", "var_module", moduleName.ToString(), "var_action", action.ToString(),
                    "var_key", NullOK(key), "var_uid", UID, "dat_created", Now)
    End Sub
#End Region

#Region "Controls and forms"
    Public Sub EnableCtrl(ByVal value As Boolean, ByVal ParamArray objs() As Object)
        For Each o As Object In objs
            ' The call is late-bound, so any object with an Enabled property works, and one
            ' without it raises an error at run time.
            o.Enabled = value
        Next
    End Sub

    Public Sub VisibleCtrl(ByVal value As Boolean, ByVal ParamArray objs() As Object)
        For Each o As Object In objs
            ' The same late binding applies to Visible.
            o.Visible = value
        Next
    End Sub

    ''' Empties text boxes, check boxes, combo boxes and (withGrids) grids.
    Public Sub ClearCtrl(ByVal controls() As Object, ByVal withGrids As Boolean)
        For Each c As Object In controls
            If TypeOf c Is DataGridView Then
                If Not withGrids Then Continue For
                Dim g As DataGridView = CType(c, DataGridView)
                ' An unbound grid loses its rows directly. A grid bound to a DataTable is cleared
                ' through the table, so the binding stays in place. Any other data source is left
                ' unchanged.
                If g.DataSource Is Nothing Then
                    g.Rows.Clear()
                ElseIf TypeOf g.DataSource Is DataTable Then
                    CType(g.DataSource, DataTable).Rows.Clear()
                End If
            ElseIf TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = False
            ElseIf TypeOf c Is ComboBox Then
                CType(c, ComboBox).SelectedIndex = -1
            ElseIf TypeOf c Is TextBoxBase Then
                ' TextBoxBase covers TextBox and RichTextBox alike, including CustomText and
                ' CustomTextBox.
                CType(c, TextBoxBase).Text = ""
            End If
        Next
    End Sub

    Private _icon As Icon
    ''' Blank 16x16 icon (no art file).
    Public Sub MyIcon(ByVal form As Form)
        ' The icon is built once and cached in _icon, so every form receives the same Icon object.
        If _icon Is Nothing Then
            Dim ms As New MemoryStream
            Dim bw As New BinaryWriter(ms)
            bw.Write(CShort(0)) : bw.Write(CShort(1)) : bw.Write(CShort(1))
            bw.Write(CByte(16)) : bw.Write(CByte(16)) : bw.Write(CByte(0)) : bw.Write(CByte(0))
            bw.Write(CShort(1)) : bw.Write(CShort(32)) : bw.Write(40 + 1024 + 64) : bw.Write(22)
            bw.Write(40) : bw.Write(16) : bw.Write(32) : bw.Write(CShort(1)) : bw.Write(CShort(32))
            bw.Write(0) : bw.Write(1024 + 64) : bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(0)
            bw.Write(New Byte(1024 + 64 - 1) {})
            bw.Flush()
            ' Rewinding is needed because Icon reads from the stream's current position.
            ms.Position = 0
            _icon = New Icon(ms)
        End If
        form.Icon = _icon
    End Sub

    Public Sub MyOverFlowMenuStrip(ByVal menu As ToolStrip)
        menu.CanOverflow = True
        For Each item As ToolStripItem In menu.Items
            ' With AsNeeded, each item moves to the overflow drop-down only when the strip is too
            ' narrow to show it.
            item.Overflow = ToolStripItemOverflow.AsNeeded
        Next
    End Sub

    ''' The open MDI child of F with that Name and Tag, else Nothing.
    Public Function GetChild(ByVal name As String, ByVal tag As String) As Form
        If F Is Nothing Then Return Nothing
        ' Tags are compared as text through NullOK, so a child with no Tag matches an empty tag.
        ' The first match wins.
        Return F.MdiChildren.FirstOrDefault(Function(c) c.Name = name AndAlso NullOK(c.Tag) = tag)
    End Function

    ''' Checks the menu item when <ATTACH_PATH>\<key> holds files.
    Public Sub MyAttachFile(ByVal key As String, ByVal ext As String, ByVal menuItem As Object)
        Dim root As String = ""
        ' The root folder comes from the ame_sys_config row whose var_id is ATTACH_PATH. With no
        ' such row, or a NULL name, the root stays empty.
        Dim dt As DataTable = GetTable("ame_sys_config", "COALESCE(var_name, '')", , {"var_id", "=", "ATTACH_PATH"})
        If dt.Rows.Count > 0 Then root = NullOK(dt.Rows(0)(0))
        Dim path As String = root & "\" & key
        ' The item is checked only when the root is set, the folder exists and it holds at least
        ' one file directly inside it. Checked is set through late binding on menuItem.
        menuItem.Checked = root <> "" AndAlso Directory.Exists(path) AndAlso Directory.GetFiles(path).Length > 0
    End Sub

#End Region

#Region "Navigation"
    ''' Rows with var_id below key, minus one: MOVE_N from there lands on key.
    Public Function INDEX_NUM(ByVal table As String, ByVal key As Object, Optional ByVal where As String = "") As Integer
        Using cmd As New MySqlClient.MySqlCommand()
            ' The query counts rows whose var_id is below key, and the method then subtracts one.
            ' With ids 1, 2, 3, 5 and key 3, the count is 2 and the result is 1; stored in
            ' ARR_INDEX, a following MOVE_N steps to position 2, which is id 3 when navigation
            ' orders by var_id under the same filter. Here where is raw SQL text, unlike the
            ' triplet arrays of the MOVE methods.
            cmd.CommandText = "SELECT COUNT(*) FROM " & table & " WHERE var_id < @key" &
                If(String.IsNullOrEmpty(where), "", " AND " & where)
            cmd.Parameters.AddWithValue("@key", DbValue(key))
            ' A key below every id gives -1, the same value that means "no position" in ARR_INDEX.
            Return CInt(Scalar(cmd)) - 1
        End Using
    End Function

    Public Sub MOVE_F(ByVal table As String, ByVal fields As String, ByVal orderBy As String, ByVal offset As Integer, ByVal controls() As Object, ByVal where() As Object)
        ' MOVE_F, MOVE_P, MOVE_N and MOVE_L differ only in the mode letter passed to MoveTo:
        ' first, previous, next and last.
        MoveTo(table, fields, orderBy, offset, controls, where, "F")
    End Sub

    Public Sub MOVE_P(ByVal table As String, ByVal fields As String, ByVal orderBy As String, ByVal offset As Integer, ByVal controls() As Object, ByVal where() As Object)
        MoveTo(table, fields, orderBy, offset, controls, where, "P")
    End Sub

    Public Sub MOVE_N(ByVal table As String, ByVal fields As String, ByVal orderBy As String, ByVal offset As Integer, ByVal controls() As Object, ByVal where() As Object)
        MoveTo(table, fields, orderBy, offset, controls, where, "N")
    End Sub

    Public Sub MOVE_L(ByVal table As String, ByVal fields As String, ByVal orderBy As String, ByVal offset As Integer, ByVal controls() As Object, ByVal where() As Object)
        MoveTo(table, fields, orderBy, offset, controls, where, "L")
    End Sub

    Private Sub MoveTo(ByVal table As String, ByVal fields As String, ByVal orderBy As String, ByVal offset As Integer,
                       ByVal controls() As Object, ByVal where() As Object, ByVal mode As String)
        Dim count As Integer
        Using cmd As New MySqlClient.MySqlCommand()
            ' The count uses the same filter as the row query, so positions stay within the
            ' filtered set.
            cmd.CommandText = "SELECT COUNT(*) FROM " & table & BuildWhere(where, cmd)
            count = CInt(Scalar(cmd))
        End Using
        ' When no rows match, the controls and the stored position are left as they are.
        If count = 0 Then Exit Sub
        ' offset selects this screen's slot in ARR_INDEX, which starts at -1; OFFSET.Product, for
        ' example, is slot 41.
        Dim p As Integer = ARR_INDEX(offset)
        Select Case mode
            Case "F" : p = 0
            Case "L" : p = count - 1
            ' Next and previous clamp at the ends. From -1, both next and previous give 0; with 5
            ' rows at position 4, next stays on 4.
            Case "N" : p = Math.Min(p + 1, count - 1)
            Case "P" : p = Math.Max(p - 1, 0)
        End Select
        Dim dt As DataTable
        Using cmd As New MySqlClient.MySqlCommand()
            cmd.CommandText = "SELECT " & fields & " FROM " & table & BuildWhere(where, cmd) &
                If(String.IsNullOrEmpty(orderBy), "", " ORDER BY " & orderBy) & " LIMIT " & p & ", 1"
            dt = FillTable(cmd)
        End Using
        If dt.Rows.Count = 0 Then Exit Sub
        ' The position is saved only after a row has actually been read.
        ARR_INDEX(offset) = p
        ' Result columns go to controls by position: column i goes to controls(i), and surplus
        ' items on either side are ignored.
        For i As Integer = 0 To Math.Min(controls.Length, dt.Columns.Count) - 1
            Dim v As Object = dt.Rows(0)(i)
            Dim c As Object = controls(i)
            If TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = ToBoolean(v)
            ElseIf TypeOf c Is ComboBox Then
                If CType(c, ComboBox).DataSource IsNot Nothing Then
                    ' A bound combo is positioned by value, and an unbound one by its text.
                    CType(c, ComboBox).SelectedValue = v
                Else
                    CType(c, ComboBox).Text = NullOK(v)
                End If
            ElseIf c IsNot Nothing Then
                c.Text = NullOK(v)
            End If
        Next
    End Sub
#End Region

#Region "Formatting"
    Public Function NullOK(ByVal obj As Object) As String
        ' Both Nothing and DBNull become "", so database nulls and missing values read the same.
        If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
        Return obj.ToString()
    End Function

    Public Function IsNothingOrEmptyString(ByVal obj As Object) As Boolean
        Return NullOK(obj) = ""
    End Function

    Public Function DirectoryExists(ByVal path As String) As Boolean
        If String.IsNullOrEmpty(path) Then Return False
        Return Directory.Exists(path)
    End Function

    Public Function ToBoolean(ByVal obj As Object) As Boolean
        Dim s As String = UCase(Trim(NullOK(obj)))
        ' After trimming, only "TRUE" (in any case) or "1" count as True; "yes", "0" and empty
        ' text give False.
        Return s = "TRUE" OrElse s = "1"
    End Function

    Public Function ToDouble(ByVal obj As Object, ByVal decimals As Integer) As Double
        If IsNothingOrEmptyString(obj) Then Return 0
        ' Empty or null input gives 0. Otherwise CDbl converts using the current culture and
        ' Math.Round uses banker's rounding, so 0.125 with 2 decimals gives 0.12. A non-numeric
        ' string raises an error.
        Return Math.Round(CDbl(obj), decimals)
    End Function

    Public Function NumberFormat(ByVal value As Object, ByVal decimals As Integer) As String
        ' The "N" format adds group separators and fixed decimals in the current culture; 1234.5
        ' with 2 decimals gives "1,234.50" under en-US.
        Return CDec(value).ToString("N" & decimals)
    End Function

    ''' Digits, control keys and one "." only.
    Public Sub DoubleInput(ByVal e As KeyPressEventArgs, ByVal textBox As TextBox)
        ' Control keys such as Backspace pass through. The filter sees typed keys only, not pasted
        ' text.
        If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Exit Sub
        ' A "." is refused whenever the box already holds one, even if the existing one is
        ' selected and would be replaced.
        If e.KeyChar = "."c AndAlso Not textBox.Text.Contains(".") Then Exit Sub
        e.Handled = True
    End Sub

    ''' Every control nested inside the control.
    <Extension()>
    Public Function GetAllControls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Traversal is depth-first, each control followed by its descendants; the parent itself is
        ' not included.
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(GetAllControls(c))
        Next
        Return list
    End Function

    ''' One column per header (Name = HeaderText = header, width * 8 px); checkColumns become check boxes.
    Public Sub GridHeader(ByVal grid As DataGridView, ByVal headers() As String, ByVal widths() As Integer,
                          Optional ByVal checkColumns() As String = Nothing, Optional ByVal types() As ColumnType = Nothing)
        For i As Integer = 0 To headers.Length - 1
            Dim col As DataGridViewColumn
            ' A header listed in checkColumns becomes a check-box column; matching uses the exact
            ' header text.
            If checkColumns IsNot Nothing AndAlso checkColumns.Contains(headers(i)) Then
                col = New DataGridViewCheckBoxColumn()
            Else
                col = New DataGridViewTextBoxColumn()
            End If
            col.Name = headers(i)
            col.HeaderText = headers(i)
            ' Width units are multiplied by 8, so 10 gives 80 pixels. Headers without a width keep
            ' the default.
            If widths IsNot Nothing AndAlso i < widths.Length Then col.Width = widths(i) * 8
            ' Columns are appended after any the grid already has.
            grid.Columns.Add(col)
        Next
    End Sub
#End Region

End Module
End Namespace
