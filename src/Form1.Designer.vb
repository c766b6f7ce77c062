<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'ListView1 (lives_a) e ListView2 (lives_b), com as sete colunas das tabelas
        '
        For Each lista As ListView In {Me.ListView1, Me.ListView2}
            lista.View = System.Windows.Forms.View.Details
            lista.FullRowSelect = True
            lista.Size = New System.Drawing.Size(760, 220)
            For Each coluna As String In {"Item", "Tipo", "Título", "Link", "Data", "Hora", "Status"}
                lista.Columns.Add(coluna, 100)
            Next
        Next
        Me.ListView1.Location = New System.Drawing.Point(12, 12)
        Me.ListView2.Location = New System.Drawing.Point(12, 244)
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(784, 476)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ListView2)
        Me.Name = "Form1"
        Me.Text = "Lives programadas"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
End Class
