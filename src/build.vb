''' <summary>
''' The query builder: the user ticks fields of the business database's tables, and the query made
''' from them is saved for user_id, as a new query (modifq False) or over the query q_id (modifq True).
''' </summary>
Public Class build
    ' The ticked fields, each as "table.field", from one table or more.
    Private fields As New List(Of String)
    Private cmd As String

    ''' <summary>
    ''' Form1 shows one instance again and again, so each showing loads the query of that moment.
    ''' </summary>
    Private Sub build_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        DefineLabels()
        fields.Clear()
        q_name.Text = ""
        q_text.Text = ""
        chk_fields.Items.Clear()
        lst_tables.Items.Clear()
        command.Parameters.Clear()
        soc_query("select TABLE_NAME from INFORMATION_SCHEMA.TABLES order by TABLE_NAME", True)
        Do While rd.Read
            lst_tables.Items.Add(rd.GetString(0))
        Loop
        rd.Close()
        socdb.Close()
        If modifq Then
            command.Parameters.AddWithValue("@query_id", q_id)
            selquery("select field_tbl,field_name from " & database1 & ".dbo.soc_query_fields where query_id=@query_id", database1)
            Do While rd.Read
                fields.Add(Trim(rd.GetString(0)) & "." & Trim(rd.GetString(1)))
            Loop
            rd.Close()
            selquery("select query_name,query_text from " & database1 & ".dbo.soc_query where query_id=@query_id", database1)
            If rd.Read Then
                q_name.Text = rd.GetString(0)
                q_text.Text = rd.GetString(1)
            End If
            rd.Close()
            conn.Close()
        End If
    End Sub

    Private Sub lst_tables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_tables.SelectedIndexChanged
        chk_fields.Items.Clear()
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@tbl", lst_tables.Text)
        soc_query("select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME=@tbl order by ORDINAL_POSITION", True)
        Do While rd.Read
            chk_fields.Items.Add(rd.GetString(0), fields.Contains(lst_tables.Text & "." & rd.GetString(0)))
        Loop
        rd.Close()
        socdb.Close()
    End Sub

    ''' <summary>
    ''' A tick that changes the fields remakes the syntax, which the user may then edit.
    ''' </summary>
    Private Sub chk_fields_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles chk_fields.ItemCheck
        Dim fld As String = lst_tables.Text & "." & chk_fields.Items(e.Index).ToString
        If (e.NewValue = CheckState.Checked) = fields.Contains(fld) Then Exit Sub
        If e.NewValue = CheckState.Checked Then fields.Add(fld) Else fields.Remove(fld)
        q_text.Text = "select " & String.Join(", ", fields) & " from " & String.Join(", ", fields.Select(Function(f) f.Split("."c)(0)).Distinct())
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        If Trim(q_name.Text) = "" Or fields.Count = 0 Then
            MsgBox(IIf(lang = 1, "Donnez un nom et cochez au moins un champ", IIf(lang = 2, "Give a name and tick at least one field", "أدخل اسم البحث واختر حقلا على الأقل")))
            Exit Sub
        End If
        command.Parameters.Clear()
        If modifq Then
            cmd = "update " & database1 & ".dbo.soc_query set query_name=@query_name,query_desc=@query_text,query_text=@query_text,query_date=@query_date where query_id=@query_id"
        Else
            selquery("select coalesce(max(query_id),0)+1 from " & database1 & ".dbo.soc_query", database1)
            rd.Read()
            q_id = rd(0)
            rd.Close()
            conn.Close()
            cmd = "insert into " & database1 & ".dbo.soc_query (query_id,query_name,query_desc,query_text,query_date,query_user) values (@query_id,@query_name,@query_text,@query_text,@query_date,@query_user)"
        End If
        command.Parameters.AddWithValue("@query_id", q_id)
        command.Parameters.AddWithValue("@query_name", Trim(q_name.Text))
        command.Parameters.AddWithValue("@query_text", Trim(q_text.Text))
        command.Parameters.AddWithValue("@query_date", Now)
        command.Parameters.AddWithValue("@query_user", Trim(user_id))
        nonquery(cmd)
        nonquery("delete from " & database1 & ".dbo.soc_query_fields where query_id=@query_id")
        For Each fld As String In fields
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@query_id", q_id)
            command.Parameters.AddWithValue("@field_tbl", fld.Split("."c)(0))
            command.Parameters.AddWithValue("@field_name", fld.Split("."c)(1))
            nonquery("insert into " & database1 & ".dbo.soc_query_fields (query_id,field_tbl,field_name) values (@query_id,@field_tbl,@field_name)")
        Next
        Me.Close()
    End Sub

    Private Sub btn_back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_back.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' lang 2 keeps the English designer texts, so only 1 and 3 override them.
    ''' </summary>
    Sub DefineLabels()
        Select Case lang
            Case 1
                Label2.Text = "Champs"
                Label3.Text = "Nom de la requette"
                Label4.Text = "Syntax de la requette"
                btn_save.Text = "Enregistrer"
                btn_back.Text = "precedant"
            Case 3
                Label1.Text = "الجداول"
                Label2.Text = "الحقول"
                Label3.Text = "اسم البحث"
                Label4.Text = "البحث"
                btn_save.Text = "حفظ"
                btn_back.Text = "السابق"
        End Select
    End Sub
End Class
