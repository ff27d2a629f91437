''' <summary>
''' Shows one saved query's name, SQL text and result rows in a grid. On load it reads the query
''' record for the shared id q_id, then collects the distinct table names from that query's field
''' list. It passes the text and those names to soc_query, whose rows are shown from the shared
''' DataSet ds. The form relies on module-level state set elsewhere (q_id, database1, lang, rd,
''' conn, socdb, ds), so q_id must be set before the form opens.
''' </summary>
Public Class QueryRun

    Public f1 As Form1 = New Form1
    Private Sub btn_back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_back.Click
        Me.Close()
    End Sub

    Private Sub QueryRun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim query_id, req As String
        Dim tbl_name As String = ""
        DefineLabels()
        btn_back.Focus()

        Try
            query_id = q_id
            ' Doubling single quotes keeps the id inside the quoted SQL literal, e.g. O'Neil
            ' becomes O''Neil.
            req = "select query_name,query_desc,query_text from " & database1 & ".dbo.soc_query where query_id='" & Replace(Trim(query_id), "'", "''") & "'"
            selquery(req, database1)
            If rd.HasRows Then
                ' If several rows match, the last row's values stay in the text boxes.
                Do While rd.Read
                    q_name.Text = rd.GetString(0)
                    q_text.Text = rd.GetString(2)
                Loop
            End If
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
            ' A failed header read closes the form before any result query runs.
            Me.Close()
            Exit Sub
        End Try

        Try
            req = "select distinct field_tbl from  " & database1 & ".dbo.soc_query_fields where query_id='" & Replace(Trim(query_id), "'", "''") & "'"
            selquery(req, database1)
            If rd.HasRows Then
                Do While rd.Read
                    ' Each name gets a leading space, so tables A and B give " A B". The grid
                    ' binds to a table of exactly that name in ds.
                    tbl_name = tbl_name & " " & Trim(rd.GetString(0))
                Loop
            End If
            conn.Close()

            ' Run the query to retrieve its data, into a new ds so that each run shows its own rows once
            ds = New DataSet
            soc_query(Trim(q_text.Text), False, tbl_name)
            Me.DataGridView1.DataSource = ds
            Me.DataGridView1.DataMember = tbl_name
            ds.Dispose()
            socdb.Close()
            rd.Close()
            conn.Close()
        Catch ex As Exception
            socdb.Close()
            rd.Close()
            conn.Close()
            MsgBox(ex.Message)
            Me.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Only lang values 1 and 3 change texts; any other value keeps the designer texts.
    ''' </summary>
    Sub DefineLabels()
        Select Case lang
            Case 1
                Me.btn_back.Text = "precedant"
                Me.Label1.Text = "Nom de la requette"
                Me.Label2.Text = "Syntax de la requette"
                Me.btn_exit.Text = "Sortir"
            Case 3
                Me.btn_back.Text = "ÇáÓÇÈÞ"
                Me.Label1.Text = "ÇÓã ÇáÈÍË"
                Me.Label1.SetBounds(70, 15, 450, 15)
                Me.Label2.Text = "ÇáÈÍË"
                Me.Label2.SetBounds(70, 42, 450, 45)
                Me.btn_exit.Text = "خروج"
        End Select
    End Sub

    ''' <summary>
    ''' End stops the whole application, whereas btn_back closes only this form.
    ''' </summary>
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        End
    End Sub
End Class
