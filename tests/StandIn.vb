Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Xunit

''' <summary>
''' Starts the SQL Server stand-in (stubs/) once for all the tests, on a free port with a new folder.
''' </summary>
Public Class StandIn
    Implements IDisposable
    Public Shared Root, Server As String
    Private ReadOnly proc As Process

    Public Sub New()
        Root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Root, "stubs"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        Loop
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Server = "127.0.0.1," & port
        proc = Process.Start("dotnet", String.Format("""{0}"" {1} ""{2}""", Path.Combine(Root, "stubs/bin/Debug/net10.0/SqlServerStandIn.dll"), port, Path.Combine(Path.GetTempPath(), "qb" & Guid.NewGuid().ToString("N"))))
        For i = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill()
    End Sub
End Class

<CollectionDefinition("stand-in")>
Public Class StandInCollection
    Implements ICollectionFixture(Of StandIn)
End Class

Module Helpers
    Private count As Integer
    Private failure As Exception

    ''' <summary>
    ''' Writes a settings file naming new databases, with an older line and a blank line before the
    ''' one that counts, and reads it as the program does. database1 gets the schema, database a
    ''' customers table.
    ''' </summary>
    Function Settings(ByVal lng As Integer, ByVal qid As Integer) As String
        count += 1
        path_file = Path.Combine(Path.GetTempPath(), "qb" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(path_file, "old;line" & vbLf & vbLf & String.Format("{0};sa;pw;biz{1};{0};sa;pw;saved{1};{2};u1;{3}", StandIn.Server, count, lng, qid) & vbLf)
        conn.Close()
        socdb.Close()
        getconnect()
        Sql(conn, File.ReadAllText(Path.Combine(StandIn.Root, "src/schema.sql")))
        Sql(socdb, "create table customers (id int, name nvarchar(50), since datetime)")
        Sql(socdb, "insert into customers values (@p0,@p1,@p2)", 1, "Ali", New Date(2020, 1, 5))
        Sql(socdb, "insert into customers values (@p0,@p1,@p2)", 2, "Marie", New Date(2021, 3, 10))
        Return path_file
    End Function

    Function Sql(ByVal db As SqlConnection, ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using own As New SqlConnection(db.ConnectionString)
            own.Open()
            Dim cmd As New SqlCommand(text, own)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A saved query of user, on the field customers.id.
    ''' </summary>
    Sub SaveQuery(ByVal id As Integer, ByVal name As String, ByVal text As String, ByVal user As String)
        Sql(conn, "insert into soc_query values (@p0,@p1,@p2,@p2,@p3,@p4)", id, name, text, New Date(2026, 12, 1, 10, 0, 0), user)
        Sql(conn, "insert into soc_query_fields values (@p0,'customers','id')", id)
    End Sub

    ''' <summary>
    ''' A main window as the program shows it, with its list filled, but for the start-up.
    ''' </summary>
    Function MainWindow() As Form1
        Dim f As New Form1
        Dim handle = f.ListView1.Handle
        f.fillquerys()
        Return f
    End Function

    Function ListNames(ByVal f As Form1) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>
    ''' Clicks a button of frm through its own handler, as the program joins them; act runs on the
    ''' builder once the click shows it as a dialog.
    ''' </summary>
    Sub Press(ByVal frm As Form, ByVal handler As String, Optional ByVal act As Action(Of build) = Nothing)
        failure = Nothing
        Dim t = If(act Is Nothing, Nothing, Later(Sub() act(Application.OpenForms.OfType(Of build)().First())))
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
        t?.Stop()
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>
    ''' Runs act from the message loop of the dialog that is about to show; should it fail, the
    ''' dialogs close so that the test ends.
    ''' </summary>
    Function Later(ByVal act As Action) As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Try
                                   act()
                               Catch ex As Exception
                                   failure = ex
                                   For Each frm In Application.OpenForms.Cast(Of Form).ToList()
                                       frm.Close()
                                   Next
                               End Try
                           End Sub
        t.Start()
        Return t
    End Function
End Module
