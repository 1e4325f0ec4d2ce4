Partial Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "InventarioMagazzini"
        Text = "Inventario"
        ClientSize = New Size(980, 620)
        DateTimePicker1 = Campo(Me, "Data", New DateTimePicker, 0, 0)
        ComboBox1 = Campo(Me, "Magazzino", New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}, 1, 0)
        CheckBox17 = Campo(Me, "", New CheckBox With {.Text = "Sotto la quantità"}, 2, 0)
        NumericUpDown1 = Campo(Me, "", New NumericUpDown, 3, 0, 60)
        CheckBox18 = Campo(Me, "", New CheckBox With {.Text = "Solo in giacenza", .Width = 150}, 0, 1)
        Button1 = Campo(Me, "", New Button With {.Text = "Calcola"}, 1, 1, 100)
        Button2 = Campo(Me, "", New Button With {.Text = "Stampa"}, 2, 1, 100)
        Label15 = Campo(Me, "", New Label With {.AutoSize = True}, 3, 1)
        ' Fields printed for each article.
        CheckBox1 = Campo(Me, "", New CheckBox With {.Text = "Intestazione", .Checked = True}, 0, 2)
        CheckBox4 = Campo(Me, "", New CheckBox With {.Text = "Cod. bar", .Checked = True}, 1, 2)
        CheckBox5 = Campo(Me, "", New CheckBox With {.Text = "Cod. interno", .Checked = True}, 2, 2)
        CheckBox2 = Campo(Me, "", New CheckBox With {.Text = "Prezzo acquisto", .Checked = True}, 3, 2)
        CheckBox3 = Campo(Me, "", New CheckBox With {.Text = "Prezzo vendita", .Checked = True}, 0, 3)
        CheckBox7 = Campo(Me, "", New CheckBox With {.Text = "Cod. esterno/fornitore", .Checked = True}, 1, 3)
        CheckBox6 = Campo(Me, "", New CheckBox With {.Text = "Valore"}, 2, 3)
        CheckBox9 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 1", .Checked = True}, 3, 3)
        CheckBox10 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 2", .Checked = True}, 0, 4)
        CheckBox11 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 3", .Checked = True}, 1, 4)
        CheckBox12 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 4", .Checked = True}, 2, 4)
        CheckBox13 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 5", .Checked = True}, 3, 4)
        CheckBox14 = Campo(Me, "", New CheckBox With {.Text = "Caratteristica 6", .Checked = True}, 0, 5)
        DataGridView1 = Griglia(Me, New DataGridView With {.ReadOnly = True}, 6, 960, 420, "ID", "Q.tà", "Cod. bar", "Cod. interno", "Descrizione", "Prezzo A.", "Colore", "Taglia", "Dato 01", "Cod. esterno", "Prezzo V.", "Dato 02", "Dato 03", "Dato 04", "Note", "Fornitore")
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
    End Sub
End Class
