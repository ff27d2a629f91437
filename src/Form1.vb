''' <summary>
''' Lists the current user's saved queries and lets them be run, built, modified or deleted,
''' dispatching to other forms according to the query id read at startup. Load reads the connection
''' file, sets the captions for the configured language, fills the list and then acts on q_id: a
''' positive id that exists for the user opens QueryRun, a missing one offers to create it, and zero
''' opens the builder. Module-wide state ties it together: the list selection writes q_id, and
''' modifq tells the build form whether it is editing (True) or creating (False). After each dialog
''' the list is reloaded from the database.
''' </summary>
Public Class Form1
    Public bld As New build
    Private cmd As String
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        End
    End Sub

    Public Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fnd_qrid As Boolean = False
        ' Element 0 of the semicolon-split command line names the connection file, so getconnect
        ' must run only after this assignment.
        path_file = GetCommandLineArgs()(0)
        getconnect()
        DefineLabels()
        ' A failure while loading the list is reported but does not stop startup, so the q_id
        ' handling below still runs.
        Try
            fillquerys()
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
        ' A negative q_id matches neither branch, so only the list is shown.
        If q_id > 0 Then
            cmd = "select * from " & database1 & ".dbo.soc_query where query_user=@query_user and query_id=" & q_id.ToString
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@query_user", Trim(user_id))
            selquery(cmd, database1)
            ' Existence is all that is checked: reading one row is enough to set the flag.
            If rd.HasRows Then
                Do While rd.Read
                    fnd_qrid = True
                    Exit Do
                Loop
            End If
            rd.Close()
            conn.Close()
            If fnd_qrid Then
                Dim frm2 As New QueryRun
                frm2.f1 = Me
                frm2.ShowDialog()
                ListView1.Select()
            Else
                Dim rt As Integer
                rt = MsgBox("Query #" & q_id.ToString & " does not exist. OK to create new one CANCEL to exit", MsgBoxStyle.OkCancel)
                If rt = MsgBoxResult.Cancel Then
                    End
                Else
                    ' Clearing modifq tells the shared build form to create a query rather than
                    ' edit q_id.
                    modifq = False
                    bld.ShowDialog()
                    fillquerys()
                    ListView1.Select()
                    If ListView1.Items.Count > 0 Then
                        ListView1.Items(ListView1.Items.Count - 1).Selected = True
                        btn_run.Focus()
                    End If
                End If
            End If
        ElseIf q_id = 0 Then
            modifq = False
            bld.ShowDialog()
            fillquerys()
            ListView1.Select()
            If ListView1.Items.Count > 0 Then
                ListView1.Items(ListView1.Items.Count - 1).Selected = True
                btn_run.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the columns as well as the rows on each call, so repeated calls never add duplicate
    ''' columns.
    ''' </summary>
    Sub fillquerys()
        Dim lvitm As ListViewItem
        ListView1.Clear()
        ' The zero-width column holds the query id, which the selection and delete handlers read
        ' from SubItems(0).
        ListView1.Columns.Add("id", 0, HorizontalAlignment.Left)
        ' lang 1 and 2 pick the first two captions, and any other value falls through to the
        ' third.
        ListView1.Columns.Add(IIf(lang = 1, "nom de la requêtte", IIf(lang = 2, "query name", "اسم البحث")), 300, HorizontalAlignment.Left)
        ListView1.Columns.Add(IIf(lang = 1, "Date de modification", IIf(lang = 2, "modify date", "تاريخ الخاق")), 270, HorizontalAlignment.Left)

        cmd = "select query_id,query_name,query_date from " & database1 & ".dbo.soc_query where query_user=@query_user"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@query_user", Trim(user_id))
        selquery(cmd, database1)
        If rd.HasRows Then
            Do While rd.Read
                lvitm = New ListViewItem(CStr(rd.GetInt32(0)))
                lvitm.SubItems.Add(rd.GetString(1))
                lvitm.SubItems.Add(CStr(rd.GetDateTime(2)))
                ListView1.Items.AddRange(New ListViewItem() {lvitm})
            Loop
        End If
        ' The reader and the shared connection are closed here because selquery leaves both open.
        rd.Close()
        conn.Close()
    End Sub

    Private Sub btn_build_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_build.Click
        ' This local instance hides the form-level bld field, so each build starts with a fresh
        ' dialog.
        Dim bld As New build
        modifq = False
        bld.ShowDialog()
        fillquerys()
        ListView1.Select()
        If ListView1.Items.Count > 0 Then
            ' The list's last item is selected, which also fires the selection handler that sets
            ' q_id and enables Run.
            ListView1.Items(ListView1.Items.Count - 1).Selected = True
            btn_run.Focus()
        End If
    End Sub

    Private Sub btn_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_run.Click
        Dim frm2 As New QueryRun
        frm2.f1 = Me
        frm2.ShowDialog()
        ListView1.Select()
    End Sub


    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim i As Integer
        ' The first selected item enables the buttons and stores its id. When nothing is selected
        ' they are disabled, but an empty list leaves them as they were because the loop never
        ' runs.
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Selected Then
                btn_run.Enabled = True
                btn_del.Enabled = True
                btn_modify.Enabled = True
                ' The hidden id text is converted to the Integer q_id implicitly, for example "12"
                ' becomes 12.
                q_id = ListView1.Items(i).SubItems(0).Text
                Exit Sub
            Else
                btn_run.Enabled = False
                btn_del.Enabled = False
                btn_modify.Enabled = False
            End If
        Next
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Try
            command.CommandType = CommandType.Text
            command.Connection = conn
            ' One batch removes the query row and its field rows, with both statements bound to
            ' the same @query_id.
            command.CommandText = "delete from  " & database1 & ".dbo.soc_query where query_id=@query_id delete from  " & database1 & ".dbo.soc_query_fields where query_id=@query_id "
            command.Parameters.Clear()
            ' With nothing selected, SelectedItems(0) throws, the Catch absorbs it, and
            ' nothing is deleted.
            command.Parameters.AddWithValue("@query_id", ListView1.SelectedItems(0).SubItems(0).Text)
            conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
            fillquerys()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    Private Sub btn_modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_modify.Click
        Try
            modifq = True
            ' With no selection this line throws and the empty Catch skips the dialog, so nothing
            ' happens.
            q_id = ListView1.SelectedItems(0).SubItems(0).Text
            bld.ShowDialog()
            fillquerys()
            ListView1.Select()
            If ListView1.Items.Count > 0 Then
                ListView1.Items(ListView1.Items.Count - 1).Selected = True
                btn_run.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Sub DefineLabels()
        ' Only languages 1 and 3 get captions here, and any other value keeps the designer texts.
        Select Case lang
            Case 1
                btn_modify.Text = "Modifier"
                btn_exit.Text = "Sortie"
                btn_build.Text = "Construire"
                btn_del.Text = "Supprimer"
                btn_run.Text = "demarrer"
                Label1.Text = "Choisir la requêtte"
            Case 3
                btn_modify.Text = "تعديل"
                btn_exit.Text = "خروج"
                btn_build.Text = "تركيب"
                btn_del.Text = "حذف"
                btn_run.Text = "اقلاع"
                Label1.Text = "اختر البحث"
        End Select

    End Sub
End Class
