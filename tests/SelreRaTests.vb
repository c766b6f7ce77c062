' Os testes usam o MariaDB local (db/start.sh) e mudam My.Settings e Connection.Conn: rodam um de cada vez.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a fresh instance for each test, so the constructor seeds the rows before every test
''' and Dispose removes them afterwards.
''' </summary>
Public Class SelreRaTests
    Implements IDisposable

    Const Local = "server=127.0.0.1;user id=YOUR_DB_USER;Password=YOUR_DB_PASSWORD;database=weblurk_db;sslMode=Required"
    ''' <summary>
    ''' Adding port 1 to the local string makes connection attempts fail, which drives the tests for
    ''' the no-database paths.
    ''' </summary>
    Const PortaFechada = Local & ";port=1"
    Const Programada = "2 -Executar Live Programada"
    ''' <summary>
    ''' This script goes into the fourth column of each seeded row. When it runs, it creates
    ''' "&lt;script&gt;.ok" next to itself, and the double-click test waits for that marker file.
    ''' </summary>
    ReadOnly script As String = Path.Combine(Path.GetTempPath(), "selrera-live.sh")

    Public Sub New()
        SelreRa.My.Settings("ConnectionString") = Local
        ' The script uses LF line endings so sh can run it, and chmod then makes it executable.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch ""$0.ok""" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        File.Delete(script & ".ok")
        ' Dispose runs first to close the shared connection and delete any rows 9001–9004 left
        ' behind by an earlier run that failed.
        Dispose()
        ' The rows are inserted out of order (9002 before 9001), and one has a different type, so
        ' the list test checks both sorting and filtering.
        Inserir("lives_a", 9002, Programada, "A2")
        Inserir("lives_a", 9001, Programada, "A1")
        Inserir("lives_a", 9003, "1 -Outro", "A3")
        Inserir("lives_b", 9004, Programada, "B1")
    End Sub

    Private Sub Inserir(tabela As String, item As Integer, tipo As String, titulo As String)
        ' The item, type, title and script are bound as @p0..@p3, while the date, time and status
        ' are fixed literals.
        Executar("INSERT INTO " & tabela & " VALUES (@p0, @p1, @p2, @p3, '2026-12-20', '20:00', 'Agendada')", item, tipo, titulo, script)
    End Sub

    Private Shared Sub Executar(sql As String, ParamArray valores() As Object)
        Using conexao As New MySqlConnection(Local)
            conexao.Open()
            Using comando As New MySqlCommand(sql, conexao)
                ' Parameter names follow the array position, so valores(0) binds to @p0.
                For i = 0 To valores.Length - 1
                    comando.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                comando.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SelreRa.Connection.Conn.Close()
        Executar("DELETE FROM lives_a WHERE item BETWEEN 9001 AND 9004")
        Executar("DELETE FROM lives_b WHERE item BETWEEN 9001 AND 9004")
    End Sub

    Private Shared Function Textos(lista As ListView) As String()
        ' Each row becomes its first three subitems joined by "|", for example "9001|2 -Executar
        ' Live Programada|A1".
        Return lista.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).Take(3))).ToArray()
    End Function

    <Fact>
    Public Sub ListasMostramAsLivesProgramadasDeCadaTabelaEmOrdem()
        Using lista1 As New ListView, lista2 As New ListView
            SelreRa.Arquivo.CarregarLista(lista1)
            SelreRa.Arquivo.CarregarLista2(lista2)

            Assert.Equal({"9001|" & Programada & "|A1", "9002|" & Programada & "|A2"}, Textos(lista1))
            Assert.Equal(7, lista1.Items(0).SubItems.Count)
            Assert.Equal({"9004|" & Programada & "|B1"}, Textos(lista2))
        End Using
    End Sub

    <Fact>
    Public Sub ListaSemBancoGuardaOQueTinhaSemErro()
        ' The constructor of the next test restores the local connection string.
        SelreRa.My.Settings("ConnectionString") = PortaFechada
        Using lista As New ListView
            lista.Items.Add("antes")
            SelreRa.Arquivo.CarregarLista(lista)
            Assert.Equal({"antes"}, Textos(lista))
        End Using
    End Sub

    <Fact>
    Public Sub Form1MostraAsDuasListas()
        Using form As New SelreRa.Form1
            form.Show()
            Assert.Equal(2, form.ListView1.Items.Count)
            Assert.Equal(1, form.ListView2.Items.Count)
            Assert.Equal(ConnectionState.Open, SelreRa.Connection.Conn.State)
        End Using
    End Sub

    <Fact>
    Public Sub DuploCliqueAbreOLinkDaLive()
        Using form As New SelreRa.Form1
            form.Show()
            form.ListView2.Items(0).Selected = True
            ' OnDoubleClick is protected, so reflection calls it to raise DoubleClick on
            ' ListView2. Form1 handles that event by opening the text in column 3.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.ListView2, {EventArgs.Empty})
            ' The script runs in another process, so the test checks every 100 ms for up to 10
            ' seconds.
            Dim limite = Now.AddSeconds(10)
            Do Until File.Exists(script & ".ok") OrElse Now > limite
                Threading.Thread.Sleep(100)
            Loop
            Assert.True(File.Exists(script & ".ok"))
        End Using
    End Sub

    <Fact>
    Public Sub AbrirArquivoInexistenteLancaErro()
        Assert.ThrowsAny(Of Exception)(Sub() SelreRa.Arquivo.Abrir(script & ".nao-existe"))
    End Sub

    <Fact>
    Public Sub OpenDBAbreComBancoLocalEFalhaComPortaFechada()
        Assert.True(SelreRa.Connection.OpenDB())
        ' The connection is closed before switching to the closed port, so the second OpenDB call
        ' starts from a closed connection.
        SelreRa.Connection.Conn.Close()
        SelreRa.My.Settings("ConnectionString") = PortaFechada
        Assert.False(SelreRa.Connection.OpenDB())
    End Sub
End Class
