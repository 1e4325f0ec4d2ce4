Partial Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button5 As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "InsOrdinazione"
        Text = "Nuova Ordinazione"
        ClientSize = New Size(1000, 700)
        TextBox1 = Campo(Me, "Numero", New TextBox With {.ReadOnly = True}, 0, 0, 60)
        TextBox2 = Campo(Me, "Data", New TextBox, 1, 0)
        CheckBox4 = Campo(Me, "", New CheckBox With {.Text = "Confermata"}, 2, 0)
        CheckBox2 = Campo(Me, "", New CheckBox With {.Text = "Registra merce ordinata", .Width = 180}, 3, 0)
        ComboBox1 = Campo(Me, "Fornitore", New ComboBox, 0, 1, 380)
        RadioButton1 = Campo(Me, "", New RadioButton With {.Text = "Intestazione: ragione sociale", .Checked = True}, 2, 1, 220)
        TextBox20 = Campo(Me, "Rag. sociale", New TextBox, 0, 2)
        TextBox19 = Campo(Me, "Cognome", New TextBox, 1, 2)
        TextBox21 = Campo(Me, "Nome", New TextBox, 2, 2)
        TextBox6 = Campo(Me, "Cod. fornitore", New TextBox With {.ReadOnly = True}, 3, 2, 60)
        TextBox4 = Campo(Me, "Via", New TextBox, 0, 3)
        TextBox5 = Campo(Me, "N°", New TextBox, 1, 3, 60)
        TextBox7 = Campo(Me, "CAP", New TextBox, 2, 3, 60)
        TextBox3 = Campo(Me, "Città", New TextBox, 3, 3)
        TextBox22 = Campo(Me, "Provincia", New TextBox, 0, 4, 60)
        TextBox18 = Campo(Me, "Stato", New TextBox, 1, 4)
        TextBox8 = Campo(Me, "P. IVA", New TextBox, 2, 4)
        TextBox9 = Campo(Me, "C. F.", New TextBox, 3, 4)
        ComboBox4 = Campo(Me, "Pagamento", New ComboBox, 0, 5)
        TextBox15 = Campo(Me, "Spese trasp.", New TextBox With {.Text = "0,00"}, 1, 5, 60)
        TextBox16 = Campo(Me, "Spese incasso", New TextBox With {.Text = "0,00"}, 2, 5, 60)
        TextBox17 = Campo(Me, "Spese imballo", New TextBox With {.Text = "0,00"}, 3, 5, 60)
        TextBox23 = Campo(Me, "Validità / note", New TextBox, 0, 6, 380)
        ComboBox6 = Campo(Me, "Art. IVA", New ComboBox With {.Visible = False}, 2, 6)
        TextBox13 = Campo(Me, "", New TextBox With {.Visible = False}, 3, 6)
        ComboBox2 = Campo(Me, "Unità", New ComboBox, 0, 7, 60)
        TextBox10 = Campo(Me, "Quantità", New TextBox, 1, 7, 60)
        ComboBox5 = Campo(Me, "Codice", New ComboBox, 2, 7)
        ComboBox7 = Campo(Me, "Taglia", New ComboBox, 3, 7, 80)
        ComboBox8 = Campo(Me, "Colore", New ComboBox, 0, 8)
        TextBox11 = Campo(Me, "Descrizione", New TextBox, 1, 8, 380)
        TextBox12 = Campo(Me, "Prezzo", New TextBox With {.Text = "0,00"}, 0, 9, 80)
        ComboBox3 = Campo(Me, "Aliquota IVA", New ComboBox, 1, 9, 60)
        TextBox14 = Campo(Me, "Sconto", New TextBox With {.Text = "0"}, 2, 9, 60)
        Button5 = Campo(Me, "", New Button With {.Text = "Inserisci riga"}, 3, 9, 120)
        Button10 = Campo(Me, "", New Button With {.Visible = False}, 3, 10)
        DataGridView1 = Griglia(Me, New DataGridView, 10, 980, 200, "Unità", "Q.tà", "Codice", "Descrizione", "Prezzo", "Importo", "IVA %", "Sconto", "Totale", "Prezzo", "ID Merce")
        DataGridView1.Columns(9).Visible = False
        DataGridView1.Columns(10).Visible = False
        DataGridView2 = Griglia(Me, New DataGridView, 18, 420, 120, "Imponibile", "Aliquota", "Sconto", "Totale")
        DataGridView3 = Griglia(Me, New DataGridView, 18, 220, 50, "Sconto", "Totale documento")
        DataGridView3.Left = 450
        Button2 = Campo(Me, "", New Button With {.Text = "Emetti Ordinazione"}, 3, 18, 150)
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
    End Sub
End Class
