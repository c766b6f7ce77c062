Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Abra a conexão compartilhada e avise o usuário quando o banco não responde
        If Not OpenDB() Then
            MsgBox("Não foi possível conectar ao banco de dados.", MsgBoxStyle.Exclamation)
        End If

        Arquivo.CarregarLista(ListView1)
        Arquivo.CarregarLista2(ListView2)
    End Sub

    Private Sub ListView_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick, ListView2.DoubleClick
        ' Abra o Link (coluna 3) do item clicado
        Arquivo.Abrir(sender.SelectedItems(0).SubItems(3).Text)
    End Sub
End Class
