Partial Class CaricoMerce
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "CaricoMerce"
        Text = "Carico Merce"
        ClientSize = New Size(760, 520)
        RadioButton1 = Campo(Me, "", New RadioButton With {.Text = "Codice a barre"}, 0, 0)
        RadioButton2 = Campo(Me, "", New RadioButton With {.Text = "Codice interno"}, 1, 0)
        TextBox1 = Campo(Me, "Codice a barre", New TextBox, 0, 1)
        TextBox2 = Campo(Me, "Codice interno", New TextBox, 1, 1)
        Button4 = Campo(Me, "", New Button With {.Text = "..."}, 2, 1, 30)
        TextBox3 = Campo(Me, "Descrizione", New TextBox, 0, 2, 380)
        TextBox5 = Campo(Me, "Colore", New TextBox, 0, 3)
        TextBox6 = Campo(Me, "Taglia", New TextBox, 1, 3)
        Label4 = New Label With {.Text = "Prezzo acquisto", .AutoSize = True, .Location = New Point(10, 124)}
        Controls.Add(Label4)
        TextBox4 = Campo(Me, "", New TextBox With {.Text = "0,00"}, 0, 4)
        TextBox4.Left = 115
        TextBox9 = Campo(Me, "Prezzo vendita", New TextBox With {.Text = "0,00"}, 1, 4)
        TextBox8 = Campo(Me, "Codice esterno", New TextBox, 0, 5)
        TextBox7 = Campo(Me, "Dato 01", New TextBox, 1, 5)
        TextBox10 = Campo(Me, "Dato 02", New TextBox, 2, 5)
        TextBox11 = Campo(Me, "Dato 03", New TextBox, 0, 6)
        TextBox12 = Campo(Me, "Dato 04", New TextBox, 1, 6)
        ComboBox3 = Campo(Me, "", New ComboBox, 2, 6)
        ComboBox3.Items.Add("")
        ComboBox2 = Campo(Me, "Fornitore", New ComboBox, 0, 7)
        NumericUpDown1 = Campo(Me, "Sconto %", New NumericUpDown, 1, 7, 60)
        CheckBox2 = Campo(Me, "", New CheckBox With {.Text = "Moda"}, 2, 7)
        DateTimePicker2 = Campo(Me, "Data moda", New DateTimePicker, 0, 8)
        CheckBox3 = Campo(Me, "", New CheckBox With {.Text = "Collezione"}, 1, 8)
        ComboBox1 = Campo(Me, "Magazzino", New ComboBox, 0, 9)
        DateTimePicker1 = Campo(Me, "Data carico", New DateTimePicker, 1, 9)
        TextBox13 = Campo(Me, "Quantità", New TextBox, 0, 10, 60)
        TextBox14 = Campo(Me, "Giacenza", New TextBox With {.ReadOnly = True}, 1, 10, 60)
        TextBox26 = Campo(Me, "Note", New TextBox With {.Multiline = True, .Height = 50}, 0, 11, 380)
        Button1 = Campo(Me, "", New Button With {.Text = "Carica"}, 0, 13, 100)
        Button2 = Campo(Me, "", New Button With {.Text = "Cancella"}, 1, 13, 100)
        Label33 = Campo(Me, "", New Label With {.AutoSize = True}, 2, 13)
        TextBox16 = New TextBox With {.Visible = False}
        TextBox17 = New TextBox With {.Visible = False}
        DataGridView1 = Griglia(Me, New DataGridView, 14, 380, 90, "ID", "Taglia", "Colore")
    End Sub
End Class
