Imports MySql.Data.MySqlClient
Imports MODOEUPDTDC

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the shell for a test: a fresh test database from the shipped schema and seed, the session
''' values, the screen opened as the shell opens it, and the answers to its modal dialogs.
''' </summary>
Public Class Screen
    Implements IDisposable

    Public Const TestDb As String = "Server=127.0.0.1;Port=3306;Database=oedc_test;Uid=oedc;Pwd=oedc;SslMode=None"
    Public ReadOnly Form As OEUpdtDC
    ''' <summary>The texts of the dialogs that were answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of Func(Of Form, Boolean))
    Private WithEvents tmr As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal linkDoc As String = "", Optional ByVal access As String = "1111")
        Dim dir As String = IO.Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "db")
        Using cn As New MySqlConnection(TestDb.Replace("Database=oedc_test;", ""))
            cn.Open()
            Dim cmd As New MySqlCommand("drop database if exists oedc_test; create database oedc_test; use oedc_test; " &
                IO.File.ReadAllText(IO.Path.Combine(dir, "schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(dir, "seed.sql")), cn)
            cmd.ExecuteNonQuery()
        End Using
        dsnCompType = "MYSQL" : dsnCompStr = TestDb : sYearTag = ""
        sUserId = "TESTER" : sCompName = "Test Co." : sMenudesc = "Delivery Challan" : sAccess = access
        sFormpara = "DC" : sQuoteType = "SQ" : sLinkDoc = linkDoc : sBranCode = "1" : snoofbranches = 2 : sStockCheck = 0
        sDTDefaultFMT = "yyyy/MM/dd" : sDtQuery = "yyyy-MM-dd" : sdtqueryiso = "yyyyMMdd"
        Form = New OEUpdtDC
        Form.Show()
        Application.DoEvents()
        tmr.Start()
    End Sub

    Public Sub Exec(ByVal sql As String)
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, sql))
    End Sub

    Public Function Query(ByVal sql As String) As DataTable
        Return getdata(dsnCompType, dsnCompStr, sql)
    End Function

    ' A query's rows as "a:b|c:d".
    Public Function Rows(ByVal sql As String) As String
        Return String.Join("|", Query(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
    End Function

    Public Function Ctl(Of T As Control)(ByVal name As String) As T
        Return Form.Controls.Find(name, True)(0)
    End Function

    Public Function Text(ByVal name As String) As String
        Return Ctl(Of Control)(name).Text
    End Function

    ' The status bar's message.
    Public ReadOnly Property Message As String
        Get
            Return Ctl(Of StatusStrip)("StatusStrip1").Items("txtMessage").Text
        End Get
    End Property

    Public Function Enabled(ByVal name As String) As Boolean
        Return Ctl(Of ToolStrip)("ToolStrip").Items(name).Enabled
    End Function

    Public Sub Click(ByVal name As String)
        Assert.True(Enabled(name), name & " is disabled")
        Ctl(Of ToolStrip)("ToolStrip").Items(name).PerformClick()
        Application.DoEvents()
    End Sub

    ' A real click or key press through the X server (xdotool); then the screen's events run.
    Public Sub XInput(ByVal args As String)
        Process.Start("xdotool", args).WaitForExit()
        For i = 1 To 20
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Next
    End Sub

    Public ReadOnly Property Grid As DataGridView
        Get
            Return Ctl(Of DataGridView)("DataGridView1")
        End Get
    End Property

    ''' <summary>Types a value into a cell of the grid and leaves it, as a user does.</summary>
    Public Sub Type(ByVal row As Integer, ByVal column As String, ByVal value As String)
        Grid.CurrentCell = Grid.Rows(row).Cells(column)
        Grid.BeginEdit(True)
        Grid.EditingControl.Text = value
        Grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>The next message box is answered with the button whose text is given.</summary>
    Public Sub Reply(ByVal button As String)
        answers.Enqueue(Function(f)
                            Dim b = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = button)
                            If b Is Nothing Then Return False
                            b.PerformClick()
                            Return True
                        End Function)
    End Sub

    ''' <summary>The next lookup list is answered with the row whose column holds the value ("" closes it).</summary>
    Public Sub Pick(ByVal column As String, ByVal value As String)
        answers.Enqueue(Function(f)
                            Dim g = f.Controls.OfType(Of DataGridView).FirstOrDefault()
                            If g Is Nothing Then Return False
                            If value = "" Then f.Close() : Return True
                            Dim r = g.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(column).Value) = value)
                            g.CurrentCell = r.Cells(column)
                            f.Controls.OfType(Of Button).First().PerformClick()
                            Return True
                        End Function)
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f Is Form OrElse Not f.Visible Then Continue For
            Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Seen.Add(If(msg Is Nothing, f.Text, CStr(msg.GetValue(f))))
            If answers.Count = 0 OrElse Not answers.Peek()(f) Then f.Close() Else answers.Dequeue()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        Form.Close()
        Form.Dispose()
    End Sub
End Class
