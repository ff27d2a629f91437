' Holds the connection settings, shared ADO.NET objects and query ids that every form uses, and
' loads them from a file. getconnect must run first: it fills the two connection strings that
' selquery, soc_query and nonquery open. conn serves database1 and socdb serves database. Readers
' are left in the shared rd, so callers close rd and the connection themselves.
Imports System.Data.SqlClient
Module Module1
    Public server, username, password, database As String
    Public server1, username1, password1, database1, path_file, user_id As String
    Public ds As New DataSet
    Public conn As New SqlConnection
    Public socdb As New SqlConnection
    Public command As New SqlCommand
    Public rd As SqlDataReader
    Public da As SqlDataAdapter
    Public q_id As Integer
    Public modifq, rmall As Boolean
    Public lang As Integer
    Sub getconnect()
        ' Only the last non-blank line of the file is kept. It must hold at least eleven
        ' semicolon-separated fields, or the indexing below throws.
        Dim sr As New System.IO.StreamReader(path_file)
        Dim conntxt As String = ""
        Dim lst As String
        Dim strngs() As String
        Do
            lst = sr.ReadLine
            If Not lst Is Nothing Then
                If Not lst.Trim = "" Then
                    conntxt = lst.Trim
                End If
            End If
        Loop Until lst Is Nothing
        sr.Close()
        strngs = conntxt.Split(";"c)
        ' Fields 0–3 feed socdb and fields 4–7 feed conn. For example, "...;2;u1;5" yields lang 2,
        ' user_id "u1" and q_id 5 through implicit conversion.
        server = strngs(0)
        username = strngs(1)
        password = strngs(2)
        database = strngs(3)

        server1 = strngs(4)
        username1 = strngs(5)
        password1 = strngs(6)
        database1 = strngs(7)
        lang = strngs(8)
        user_id = strngs(9)
        q_id = strngs(10)

        conn.ConnectionString = "Server = '" & server1 & "';uid='" & username1 & "';pwd='" & password1 & "';database='" & database1 & "'"
        socdb.ConnectionString = "Server = '" & server & "';uid='" & username & "';pwd='" & password & "';database='" & database & "'"

    End Sub
    Sub selquery(ByVal query As String, ByVal db As String)
        command.CommandType = CommandType.Text
        command.CommandText = query
        ' If both database names are equal, the database1 case wins and conn is used. A name
        ' matching neither leaves the previous connection on the command.
        Select Case db
            Case database1
                command.Connection = conn
                ' Closing first lets an already open conn be reopened without an exception.
                conn.Close()
                conn.Open()
            Case database
                command.Connection = socdb
                socdb.Open()
        End Select
        ' Any parameters set by the caller on the shared command are used, and rd stays open for
        ' the caller to read and close.
        rd = command.ExecuteReader()
    End Sub
    Sub soc_query(ByVal query As String, ByVal tp As Boolean, Optional ByVal fromtab As String = "")
        command.CommandType = CommandType.Text
        command.CommandText = query
        command.Connection = socdb
        Try
            socdb.Open()
        Catch ex As Exception
            socdb.Close()
            socdb.Open()
        End Try
        Select Case tp
            Case True
                rd = command.ExecuteReader()
            Case False
                ' The adapter builds its own command from the text, so parameters on the shared
                ' command are not applied here. Results go into the ds table named by fromtab.
                da = New SqlDataAdapter(query, socdb)
                da.Fill(ds, fromtab)

        End Select

    End Sub
    Sub nonquery(ByVal query As String)
        command.CommandType = CommandType.Text
        command.CommandText = query
        command.Connection = conn
        ' The open happens before the Try, so an open failure propagates without reaching the
        ' Finally. Once open, conn is closed even when execution fails.
        conn.Open()
        Try
            command.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
    Function GetCommandLineArgs() As String()
        Dim cmd As String = Interaction.Command()
        ' Splitting an empty command line yields one empty element, so element 0 always exists.
        Dim args() As String = cmd.Split(";"c)
        Return args
    End Function
End Module
