' Opens one shared MySQL connection on demand and reports whether it opened.
Imports MySql.Data.MySqlClient

Module Connection
    Public Conn As New MySqlConnection
    Dim Result As Boolean



    Function OpenDB() As Boolean
        Try
            If Conn.State = ConnectionState.Closed Then
                ' A string de conexão fica em My.Settings.ConnectionString (SelreRa.exe.config)
                Conn.ConnectionString = My.Settings.ConnectionString
                Conn.Open()
                Result = True
            End If
        Catch ex As Exception
            Result = False
        End Try
        ' If the connection was not closed, nothing runs, so this returns the previous call's
        ' result, which starts as False.
        Return Result
    End Function
End Module
