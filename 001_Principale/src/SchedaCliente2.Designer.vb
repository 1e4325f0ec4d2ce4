Partial Class SchedaCliente2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Name = "SchedaCliente2"
        Text = "Scheda Cliente"
        ClientSize = New Size(1010, 700)
        ' Registry data, privacy and loyalty card.
        TextBox1 = Campo(Me, "Rag. sociale", New TextBox, 0, 0)
        TextBox2 = Campo(Me, "Cognome", New TextBox, 1, 0)
        TextBox3 = Campo(Me, "Nome", New TextBox, 2, 0)
        TextBox31 = Campo(Me, "Indirizzo", New TextBox, 0, 1)
        DateTimePicker4 = Campo(Me, "Nato il", New DateTimePicker, 1, 1)
        TextBox32 = Campo(Me, "Telefono", New TextBox, 2, 1)
        TextBox33 = Campo(Me, "Cellulare", New TextBox, 3, 1)
        Label21 = Campo(Me, "", New Label With {.AutoSize = True}, 0, 2)
        Label36 = Campo(Me, "", New Label With {.Text = "Tessera Fidelity", .AutoSize = True}, 1, 2)
        TextBox17 = Campo(Me, "", New TextBox, 2, 2)
        Button41 = Campo(Me, "", New Button With {.Text = "Registra tessera", .Enabled = False}, 3, 2, 120)
        PictureBox11 = Campo(Me, "", New PictureBox With {.Height = 20, .BackColor = Color.Gold}, 3, 3, 20)
        PictureBox11.Left = 620
        Button2 = Campo(Me, "", New Button With {.Text = "Salva dati cliente"}, 0, 3, 150)
        Button10 = Campo(Me, "", New Button With {.Text = "Stampa scheda"}, 1, 3, 150)
        ' Sizes (Taglie CampoA1..A10).
        Dim taglie() As TextBox = {New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox}
        For i As Integer = 0 To 9
            Campo(Me, "Taglia " & (i + 1), taglie(i), i Mod 4, 4 + i \ 4, 60)
        Next
        TextBox18 = taglie(0) : TextBox19 = taglie(1) : TextBox20 = taglie(2) : TextBox24 = taglie(3) : TextBox25 = taglie(4)
        TextBox28 = taglie(5) : TextBox27 = taglie(6) : TextBox21 = taglie(7) : TextBox22 = taglie(8) : TextBox23 = taglie(9)
        Button5s = Campo(Me, "", New Button With {.Text = "Salva taglie"}, 2, 6, 120)
        ' Appointments (Scadenzario).
        DataGridView4 = Griglia(Me, New DataGridView With {.ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}, 7, 500, 160, "ID", "Data", "Ora", "Oggetto", "Fatto")
        DateTimePicker2 = Campo(Me, "Data", New DateTimePicker, 2, 7)
        DateTimePicker2.Left = 620
        ComboBox2 = Campo(Me, "Ora", New ComboBox, 2, 8, 70)
        ComboBox2.Left = 620
        DateTimePicker3 = Campo(Me, "Inserito il", New DateTimePicker, 2, 9)
        DateTimePicker3.Left = 620
        CheckBox1 = Campo(Me, "", New CheckBox With {.Text = "Fatto il", .Visible = False}, 2, 10, 80)
        CheckBox1.Left = 520
        TextBox12 = Campo(Me, "", New TextBox With {.Visible = False}, 2, 10, 90)
        TextBox12.Left = 620
        TextBox16 = Campo(Me, "Oggetto", New TextBox, 0, 13)
        TextBox15 = Campo(Me, "Dettaglio", New TextBox, 1, 13)
        TextBox14 = Campo(Me, "Luogo", New TextBox, 2, 13)
        TextBox11 = Campo(Me, "Dato 4", New TextBox, 0, 14)
        TextBox10 = Campo(Me, "Dato 5", New TextBox, 1, 14)
        TextBox4 = Campo(Me, "Dato 6", New TextBox, 2, 14)
        TextBox26 = Campo(Me, "Note", New TextBox With {.Multiline = True, .Height = 50, .MaxLength = 1000}, 0, 15, 630)
        Button5 = Campo(Me, "", New Button With {.Text = "Nuovo"}, 0, 17, 90)
        Button9 = Campo(Me, "", New Button With {.Text = "Salva nuovo", .Enabled = False}, 0, 17, 90)
        Button9.Left = 120
        Button8 = Campo(Me, "", New Button With {.Text = "Modifica", .Enabled = False}, 1, 17, 90)
        Button8.Left = 230
        Button7 = Campo(Me, "", New Button With {.Text = "Duplica", .Enabled = False}, 1, 17, 90)
        Button7.Left = 340
        Button6 = Campo(Me, "", New Button With {.Text = "Fatto", .Enabled = False}, 2, 17, 90)
        Button6.Left = 450
        Button3 = Campo(Me, "", New Button With {.Text = "Elimina", .Enabled = False}, 2, 17, 90)
        Button3.Left = 560
        Button1 = Campo(Me, "", New Button With {.Text = "Pulisci"}, 3, 17, 90)
        Button1.Left = 670
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
        PrintPreviewDialog1 = New PrintPreviewDialog With {.Document = PrintDocument1}
    End Sub
End Class
