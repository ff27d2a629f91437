Imports System.Data.SqlClient
Imports Xunit

<Collection("stand-in")>
Public Class StartTests
    <Fact>
    Sub SettingsFileGivesConnectionsLangUserAndQId()
        Settings(3, 7)
        Assert.Equal({3, 7}, {lang, q_id})
        Assert.Equal("u1", user_id)
        Assert.Contains("Server = '" & StandIn.Server & "'", socdb.ConnectionString)
        Assert.Contains("database='" & database & "'", socdb.ConnectionString)
        Assert.Contains("database='" & database1 & "'", conn.ConnectionString)
        Assert.StartsWith("saved", database1)
    End Sub

    ''' <summary>
    ''' The program started as a user starts it: q_id of user_id's query runs it, 0 opens the
    ''' builder, below 0 shows the list, and an unknown q_id asks, where Cancel ends the program.
    ''' </summary>
    <Theory>
    <InlineData(1, "Run Query")>
    <InlineData(0, "Build Query")>
    <InlineData(-1, "Query Builder")>
    <InlineData(9, "queryBuilder")>
    Sub StartUpBranchesOnQId(ByVal qid As Integer, ByVal window As String)
        Dim file = Settings(2, qid)
        SaveQuery(1, "All customers", "select * from customers", "u1")
        Dim exe = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "queryBuilder.exe") & """ " & file)
        Try
            Dim shown As String() = {}
            For i = 1 To 60
                Threading.Thread.Sleep(500)
                shown = Windows().Intersect({"Run Query", "Build Query", "Query Builder", "queryBuilder"}).ToArray()
                If shown.Length > 0 Then Exit For
            Next
            Assert.Equal({window}, shown)
            If qid = 9 Then
                Process.Start("xdotool", "search --maxdepth 1 --onlyvisible --name ^queryBuilder$ key --window %1 Escape").WaitForExit()
                Assert.True(exe.WaitForExit(10000))
            End If
        Finally
            If Not exe.HasExited Then exe.Kill()
        End Try
    End Sub

    Private Function Windows() As String()
        Dim xdo As New ProcessStartInfo("xdotool", "search --maxdepth 1 --onlyvisible --name . getwindowname %@") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(xdo)
            Return p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).ToArray()
        End Using
    End Function
End Class

<Collection("stand-in")>
Public Class MainWindowTests
    <Fact>
    Sub ListShowsTheUsersQueriesWithNameAndDate()
        Settings(2, -1)
        SaveQuery(1, "Mine", "select * from customers", "u1")
        SaveQuery(2, "Theirs", "select * from customers", "u2")
        Dim f = MainWindow()
        Assert.Equal(1, f.ListView1.Items.Count)
        Assert.Equal({"1", "Mine", CStr(New Date(2026, 12, 1, 10, 0, 0))}, f.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Sub

    <Fact>
    Sub RunShowsTheRowsOnceAlsoWhenRunTwice()
        Settings(2, -1)
        SaveQuery(1, "All customers", "select * from customers", "u1")
        q_id = 1
        For run = 1 To 2
            Using frm As New QueryRun
                frm.Show()
                Assert.Equal("All customers", frm.q_name.Text)
                Assert.Equal({"Ali", "Marie"}, frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
            End Using
        Next
    End Sub

    <Fact>
    Sub WrongSqlRaisesTheErrorThatRunShows()
        Settings(2, -1)
        Dim ex = Assert.Throws(Of SqlException)(Sub() soc_query("select nothing from nowhere", False, " customers"))
        Assert.Contains("syntax error", ex.Message)
    End Sub

    <Fact>
    Sub DeleteRemovesTheQueryAndItsFields()
        Settings(2, -1)
        SaveQuery(1, "Keep", "select * from customers", "u1")
        SaveQuery(2, "Drop", "select * from customers", "u1")
        Dim f = MainWindow()
        f.ListView1.Items(1).Selected = True
        Press(f, "btn_del_Click")
        Assert.Equal({"Keep"}, ListNames(f))
        Assert.Equal({0, 0, 1}, {Sql(conn, "select count(*) from soc_query where query_id=2"), Sql(conn, "select count(*) from soc_query_fields where query_id=2"), Sql(conn, "select count(*) from soc_query_fields")})
    End Sub

    <Fact>
    Sub Lang1GivesFrenchLabelsOnEveryScreen()
        lang = 1
        Dim f As New Form1, r As New QueryRun, b As New build
        f.DefineLabels()
        r.DefineLabels()
        b.DefineLabels()
        Assert.Equal({"Construire", "Sortir", "Enregistrer"}, {f.btn_build.Text, r.btn_exit.Text, b.btn_save.Text})
    End Sub
End Class

<Collection("stand-in")>
Public Class BuilderTests
    <Fact>
    Sub BuildQuerySavesANewQueryWithItsFields()
        Settings(2, -1)
        Dim f = MainWindow()
        Press(f, "btn_build_Click", Sub(b)
                                        b.lst_tables.SelectedItem = "customers"
                                        b.chk_fields.SetItemChecked(0, True)
                                        b.chk_fields.SetItemChecked(1, True)
                                        b.q_name.Text = "Names"
                                        b.btn_save.PerformClick()
                                    End Sub)
        Assert.Equal({"Names"}, ListNames(f))
        Assert.True(f.ListView1.Items(0).Selected)
        Assert.Equal("select customers.id, customers.name from customers", Sql(conn, "select query_text from soc_query where query_id=@p0 and query_user='u1'", q_id))
        Assert.Equal(2, Sql(conn, "select count(*) from soc_query_fields where query_id=@p0", q_id))
    End Sub

    <Fact>
    Sub ModifyShowsTheSelectedQueryAndSavesItsChanges()
        Settings(2, -1)
        SaveQuery(1, "First", "select customers.id from customers", "u1")
        SaveQuery(2, "Second", "select customers.id from customers", "u1")
        Dim f = MainWindow(), shown As New List(Of String)
        For i = 0 To 1
            Dim name = "Changed" & i
            f.ListView1.Items(i).Selected = True
            Press(f, "btn_modify_Click", Sub(b)
                                             b.lst_tables.SelectedItem = "customers"
                                             shown.Add(b.q_name.Text & " " & b.chk_fields.GetItemChecked(0))
                                             b.chk_fields.SetItemChecked(1, True)
                                             b.q_name.Text = name
                                             Assert.Throws(Of SqlException)(Sub() nonquery("insert into " & database1 & ".dbo.soc_query (query_id) values (9)"))
                                             b.btn_save.PerformClick()
                                         End Sub)
        Next
        Assert.Equal({"First True", "Second True"}, shown)
        Assert.Equal({"Changed0", "Changed1"}, ListNames(f))
        Assert.Equal("select customers.id, customers.name from customers", Sql(conn, "select query_text from soc_query where query_id=2"))
        Assert.Equal(2, Sql(conn, "select count(*) from soc_query_fields where query_id=2"))
    End Sub

    <Fact>
    Sub SaveWithNoNameSavesNothing()
        Settings(2, -1)
        Dim f = MainWindow()
        Press(f, "btn_build_Click", Sub(b)
                                        b.lst_tables.SelectedItem = "customers"
                                        b.chk_fields.SetItemChecked(0, True)
                                        Later(Sub() Application.OpenForms.Cast(Of Form).Last().Close())
                                        b.btn_save.PerformClick()
                                        b.btn_back.PerformClick()
                                    End Sub)
        Assert.Empty(ListNames(f))
        Assert.Equal(0, Sql(conn, "select count(*) from soc_query_fields"))
    End Sub
End Class
