Partial Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "RevOrdinazione"
        Text = "Revisione Ordinazione"
        ClientSize = New Size(1000, 660)
        ComboBox1 = Campo(Me, "Anno", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}, 0, 0, 80)
        ComboBox9 = Campo(Me, "Mese", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}, 1, 0, 60)
        ComboBox7 = Campo(Me, "Numero", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}, 2, 0, 60)
        TextBox20 = Campo(Me, "Rag. sociale", New TextBox, 0, 1)
        TextBox19 = Campo(Me, "Cognome", New TextBox, 1, 1)
        TextBox21 = Campo(Me, "Nome", New TextBox, 2, 1)
        TextBox4 = Campo(Me, "Via", New TextBox, 0, 2)
        TextBox5 = Campo(Me, "N°", New TextBox, 1, 2, 60)
        TextBox7 = Campo(Me, "CAP", New TextBox, 2, 2, 60)
        TextBox3 = Campo(Me, "Città", New TextBox, 3, 2)
        TextBox22 = Campo(Me, "Provincia", New TextBox, 0, 3, 60)
        TextBox18 = Campo(Me, "Stato", New TextBox, 1, 3)
        TextBox8 = Campo(Me, "P. IVA", New TextBox, 2, 3)
        TextBox9 = Campo(Me, "C. F.", New TextBox, 3, 3)
        ComboBox4 = Campo(Me, "Pagamento", New ComboBox, 0, 4)
        TextBox15 = Campo(Me, "Spese trasp.", New TextBox, 1, 4, 60)
        TextBox16 = Campo(Me, "Spese incasso", New TextBox, 2, 4, 60)
        TextBox17 = Campo(Me, "Spese imballo", New TextBox, 3, 4, 60)
        TextBox23 = Campo(Me, "Validità / note", New TextBox, 0, 5, 380)
        ComboBox6 = Campo(Me, "Art. IVA", New ComboBox With {.Visible = False}, 2, 5)
        TextBox13 = Campo(Me, "", New TextBox With {.Visible = False}, 3, 5)
        ComboBox5 = Campo(Me, "Codice", New ComboBox, 0, 6)
        ComboBox11 = Campo(Me, "Taglia", New ComboBox, 1, 6, 80)
        ComboBox10 = Campo(Me, "Colore", New ComboBox, 2, 6)
        TextBox11 = Campo(Me, "Descrizione", New TextBox, 0, 7, 380)
        TextBox12 = Campo(Me, "Prezzo", New TextBox, 2, 7, 80)
        Button3 = Campo(Me, "", New Button With {.Visible = False}, 3, 7)
        Button5 = Campo(Me, "", New Button With {.Visible = False}, 3, 6)
        DataGridView1 = Griglia(Me, New DataGridView, 8, 980, 200, "Unità", "Q.tà", "Codice", "Descrizione", "Prezzo", "Importo", "IVA %", "Sconto", "Totale", "Prezzo", "ID Merce")
        DataGridView1.Columns(9).Visible = False
        DataGridView1.Columns(10).Visible = False
        DataGridView2 = Griglia(Me, New DataGridView, 16, 420, 120, "Imponibile", "Aliquota", "Sconto", "Totale")
        DataGridView3 = Griglia(Me, New DataGridView, 16, 220, 50, "Sconto", "Totale documento")
        DataGridView3.Left = 450
        Button6 = Campo(Me, "", New Button With {.Text = "Salva modifiche"}, 3, 16, 140)
        Button2 = Campo(Me, "", New Button With {.Text = "Stampa"}, 3, 17, 140)
        Button1 = Campo(Me, "", New Button With {.Text = "Stampante"}, 3, 18, 140)
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
    End Sub
End Class
