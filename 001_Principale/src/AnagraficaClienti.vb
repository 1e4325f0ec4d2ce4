Imports System.Data.OleDb

Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Friend WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents Button1 As New Button With {.Text = "Apri Scheda", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Anagrafica Clienti"
        Size = New Size(500, 400)
        DataGridView1.Columns.Add("ID", "ID")
        DataGridView1.Columns.Add("Cognome", "Cognome")
        DataGridView1.Columns.Add("Nome", "Nome")
        Controls.Add(DataGridView1)
        Controls.Add(Button1)
        ' A binding context of its own: the card's opening, which makes the main window's, does not
        ' rebind the list and move its current row back to the first before the card reads it.
        BindingContext = New BindingContext
    End Sub

    'ELENCO CLIENTI
    Private Sub AnagraficaClienti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reader As OleDbDataReader = Leggi(objConnection, "SELECT ID, Cognome, Nome FROM Anagrafica ORDER BY Cognome, Nome")
        While reader.Read()
            DataGridView1.Rows.Add(reader(0), reader(1).ToString, reader(2).ToString)
        End While
        reader.Close()
        objConnection.Close()
    End Sub

    'APRE LA SCHEDA DEL CLIENTE SCELTO
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        SchedaCliente2.MdiParent = Principale
        SchedaCliente2.Show()
    End Sub
End Class
