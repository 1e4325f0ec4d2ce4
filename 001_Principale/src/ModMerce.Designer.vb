Partial Class ModMerce
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "ModMerce"
        Text = "Modifica Merce"
        ClientSize = New Size(760, 560)
        TextBox1 = Campo(Me, "Codice a barre", New TextBox, 0, 0)
        TextBox15 = Campo(Me, "ID", New TextBox With {.ReadOnly = True}, 1, 0, 60)
        DataGridView1 = Griglia(Me, New DataGridView With {.ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}, 1, 380, 90, "ID", "Taglia", "Colore")
        TextBox2 = Campo(Me, "Codice interno", New TextBox, 0, 5)
        TextBox8 = Campo(Me, "Codice esterno", New TextBox, 1, 5)
        TextBox3 = Campo(Me, "Descrizione", New TextBox, 0, 6, 380)
        TextBox5 = Campo(Me, "Colore", New TextBox, 0, 7)
        TextBox6 = Campo(Me, "Taglia", New TextBox, 1, 7)
        TextBox4 = Campo(Me, "Prezzo acquisto", New TextBox, 0, 8)
        TextBox9 = Campo(Me, "Prezzo vendita", New TextBox, 1, 8)
        TextBox7 = Campo(Me, "Dato 01", New TextBox, 0, 9)
        TextBox10 = Campo(Me, "Dato 02", New TextBox, 1, 9)
        TextBox11 = Campo(Me, "Dato 03", New TextBox, 0, 10)
        TextBox12 = Campo(Me, "Dato 04", New TextBox, 1, 10)
        ComboBox2 = Campo(Me, "Fornitore", New ComboBox, 0, 11)
        NumericUpDown1 = Campo(Me, "Sconto %", New NumericUpDown, 1, 11, 60)
        RadioButton7 = New RadioButton With {.Text = "Uomo", .Checked = True, .Width = 70}
        RadioButton4 = New RadioButton With {.Text = "Autunno/Inverno", .Left = 130, .Width = 120}
        Dim sesso = Campo(Me, "Sesso", New Panel With {.Height = 24}, 0, 12, 140)
        sesso.Controls.AddRange(New Control() {RadioButton7, New RadioButton With {.Text = "Donna", .Left = 70, .Width = 70}})
        Dim stagione = Campo(Me, "Stagione", New Panel With {.Height = 24}, 1, 12, 260)
        stagione.Controls.AddRange(New Control() {New RadioButton With {.Text = "Primavera/Estate", .Checked = True, .Width = 130}, RadioButton4})
        CheckBox2 = Campo(Me, "", New CheckBox With {.Text = "Moda"}, 0, 13)
        CheckBox3 = Campo(Me, "", New CheckBox With {.Text = "Collezione"}, 1, 13)
        DateTimePicker2 = Campo(Me, "Data moda", New DateTimePicker, 2, 13)
        ComboBox1 = Campo(Me, "Magazzino", New ComboBox, 0, 14)
        DateTimePicker1 = Campo(Me, "Data carico", New DateTimePicker, 1, 14)
        TextBox13 = Campo(Me, "Quantità", New TextBox With {.Text = "0"}, 0, 15, 60)
        TextBox14 = Campo(Me, "Giacenza", New TextBox With {.ReadOnly = True}, 1, 15, 60)
        TextBox26 = Campo(Me, "Note", New TextBox With {.Multiline = True, .Height = 50}, 0, 16, 380)
        Button1 = Campo(Me, "", New Button With {.Text = "Salva"}, 0, 18, 100)
        Button3 = Campo(Me, "", New Button With {.Text = "Stampa EAN-13"}, 1, 18, 120)
        TextBox16 = New TextBox With {.Visible = False}
        TextBox17 = New TextBox With {.Visible = False}
    End Sub
End Class
