Imports MySql.Data.MySqlClient

Public NotInheritable Class Arquivo
    ''' <summary>
    ''' Each call builds a new connection; the caller owns it and must dispose it.
    ''' </summary>
    Private Shared Function ObterConexao() As MySqlConnection
        ' A string de conexão fica em My.Settings.ConnectionString (SelreRa.exe.config)
        Return New MySqlConnection(My.Settings.ConnectionString)
    End Function

    ''' <summary>
    ''' Clears ListView1 and refills it from lives_a: column 0 of each row becomes the item text,
    ''' columns 1 to 6 its subitems.
    ''' </summary>
    Public Shared Sub CarregarLista(ListView1 As ListView)
        ' Any error ends the method silently; rows added before the failure stay in the list.
        Try
            ' Crie ou obtenha a conexão com o banco de dados
            Using conexao As MySqlConnection = ObterConexao()
                ' Abra a conexão com o banco de dados
                conexao.Open()

                ' Crie um comando SQL para buscar os dados
                Dim sql As String = "SELECT * FROM lives_a WHERE Tipo = '2 -Executar Live Programada' ORDER BY item"

                ' Crie um objeto MySqlCommand com a conexão e a string SQL
                Using comando As New MySqlCommand(sql, conexao)
                    ' Execute o comando SQL e obtenha os dados
                    Using leitor As MySqlDataReader = comando.ExecuteReader()
                        ' Limpe a ListView
                        ListView1.Items.Clear()

                        ' Itere sobre os resultados e adicione itens e subitens à ListView
                        While leitor.Read()
                            ' Crie um item na ListView
                            Dim item = ListView1.Items.Add(leitor(0))

                            ' Adicione subitens usando os dados da linha atual
                            For i As Integer = 1 To 6
                                ' SELECT * means the table needs at least seven columns, in this
                                ' order; with fewer, the first row fails.
                                item.SubItems.Add(leitor(i))
                            Next
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as CarregarLista, reading lives_b into ListView2.
    ''' </summary>
    Public Shared Sub CarregarLista2(ListView2 As ListView)
        Try
            ' Crie ou obtenha a conexão com o banco de dados
            Using conexao As MySqlConnection = ObterConexao()
                ' Abra a conexão com o banco de dados
                conexao.Open()

                ' Crie um comando SQL para buscar os dados
                Dim sql As String = "SELECT * FROM lives_b WHERE Tipo = '2 -Executar Live Programada' ORDER BY item"

                ' Crie um objeto MySqlCommand com a conexão e a string SQL
                Using comando As New MySqlCommand(sql, conexao)
                    ' Execute o comando SQL e obtenha os dados
                    Using leitor As MySqlDataReader = comando.ExecuteReader()
                        ' Limpe a ListView
                        ListView2.Items.Clear()

                        ' Itere sobre os resultados e adicione itens e subitens à ListView
                        While leitor.Read()
                            ' Crie um item na ListView
                            Dim item = ListView2.Items.Add(leitor(0))

                            ' Adicione subitens usando os dados da linha atual
                            For i As Integer = 1 To 6
                                item.SubItems.Add(leitor(i))
                            Next
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On .NET Framework ProcessStartInfo defaults to shell execute, so files and links open in
    ''' their associated program. Errors are not caught here.
    ''' </summary>
    Public Shared Sub Abrir(arquivo As String)
        Dim infoArquivo As New System.Diagnostics.ProcessStartInfo()
        infoArquivo.FileName = arquivo
        System.Diagnostics.Process.Start(infoArquivo)
    End Sub
End Class
