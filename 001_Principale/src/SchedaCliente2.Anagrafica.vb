Imports System.Data.OleDb

Partial Public Class SchedaCliente2
    Inherits System.Windows.Forms.Form

    'LA TESSERA FIDELITY SI REGISTRA SOLO CON IL MODULO ATTIVO (menu Prodotti del Principale)
    Private Sub ModuloFidelity()
        ' After the main form's check runs, the card field and its label follow that menu item's
        ' Enabled state.
        Principale.ModuloFidelity()
        TextBox17.Enabled = Principale.ProdottiToolStripMenuItem1.Enabled
        Label36.Enabled = Principale.ProdottiToolStripMenuItem1.Enabled
    End Sub

    'DATI ANAGRAFICI DEL CLIENTE E TESSERA
    Private Sub riempicampianagrafica()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT RagioneSociale,Cognome,Nome,Indirizzo,DataNascita,Telefono,Cellulare FROM Anagrafica WHERE ID=?", ID)
        If dr.Read() Then
            TextBox1.Text = dr(0).ToString
            TextBox2.Text = dr(1).ToString
            TextBox3.Text = dr(2).ToString
            TextBox31.Text = dr(3).ToString
            ' A null birth date leaves the picker at its current value.
            If Not IsDBNull(dr(4)) Then DateTimePicker4.Value = CDate(dr(4))
            TextBox32.Text = dr(5).ToString
            TextBox33.Text = dr(6).ToString
        End If
        dr.Close()
        ' The fidelity, appointment and sizes tables store the customer key as text, so ID is
        ' passed through CStr.
        Dim dr2 As OleDbDataReader = Leggi(objConnection, "SELECT Codice FROM TessereFidelity WHERE IDCliente=?", CStr(ID))
        If dr2.Read() Then
            ' TESSERA records whether a card already exists. TextBox17_TextChanged reads it to
            ' allow only one registration.
            TESSERA = 1
            TextBox17.Text = dr2(0).ToString
            Label36.ForeColor = Color.Black
        Else
            TESSERA = 0
            Label36.ForeColor = Color.Red
        End If
        dr2.Close()
        objConnection.Close()
    End Sub

    'CONSENSO PRIVACY: senza consenso il dato è segnalato in rosso
    Private Sub controlloprivacy()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Privacy FROM Anagrafica WHERE ID=?", ID)
        ' Only the exact text "SI" counts as consent. A missing row or any other value shows
        ' consent as not given.
        If dr.Read() AndAlso dr(0).ToString = "SI" Then
            Label21.Text = "Privacy: consenso dato"
            Label21.ForeColor = Color.Black
        Else
            Label21.Text = "Privacy: consenso NON dato"
            Label21.ForeColor = Color.Red
        End If
        dr.Close()
        objConnection.Close()
    End Sub

    'ELENCO DEGLI APPUNTAMENTI DEL CLIENTE
    Private Sub riempilistaappuntamenti()
        DataGridView4.Rows.Clear()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT ID,Data,Orario,Campo1,Fatto FROM Scadenzario WHERE Cliente=? ORDER BY Data,Orario", CStr(ID))
        While dr.Read()
            ' Column 0 keeps the appointment ID, which riempidatiappuntamento reads to load the
            ' full record.
            DataGridView4.Rows.Add(dr(0), CDate(dr(1)).ToShortDateString, dr(2) & ":00", dr(3).ToString, dr(4).ToString)
        End While
        dr.Close()
        objConnection.Close()
    End Sub

    'DATI DELL'APPUNTAMENTO SCELTO NELL'ELENCO
    Private Sub riempidatiappuntamento()
        If DataGridView4.CurrentRow Is Nothing Then Exit Sub
        ' The ID from column 0 of the current row picks the record.
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Data,Orario,Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Nota1,Nota2,Nota3,Nota4,Datainserimento,Fatto,DataFatto FROM Scadenzario WHERE ID=?", CInt(DataGridView4.CurrentRow.Cells(0).Value))
        If dr.Read() Then
            DateTimePicker2.Value = CDate(dr(0))
            ComboBox2.Text = dr(1) & ":00"
            TextBox16.Text = dr(2).ToString
            TextBox15.Text = dr(3).ToString
            TextBox14.Text = dr(4).ToString
            TextBox11.Text = dr(5).ToString
            TextBox10.Text = dr(6).ToString
            TextBox4.Text = dr(7).ToString
            ' The four note fields are joined without any separator.
            TextBox26.Text = dr(8).ToString & dr(9).ToString & dr(10).ToString & dr(11).ToString
            If Not IsDBNull(dr(12)) Then DateTimePicker3.Value = CDate(dr(12))
            ' Only "S" in Fatto counts as done.
            CheckBox1.Checked = (dr(13).ToString = "S")
            ' When no completion date is stored, today's date is shown instead.
            TextBox12.Text = If(IsDBNull(dr(14)), Today, CDate(dr(14))).ToShortDateString
        End If
        dr.Close()
        objConnection.Close()
        attivacampi()
        ' The done box and its date are visible only for appointments marked done.
        CheckBox1.Visible = CheckBox1.Checked
        TextBox12.Visible = CheckBox1.Checked
    End Sub

    Private Sub cancellacampi()
        TextBox16.Text = ""
        TextBox15.Text = ""
        TextBox14.Text = ""
        TextBox11.Text = ""
        TextBox10.Text = ""
        TextBox4.Text = ""
        TextBox26.Text = ""
        DateTimePicker2.Value = Today
        DateTimePicker3.Value = Today
        ' A cleared form defaults to today at 9:00 with the done box unchecked.
        ComboBox2.Text = "9:00"
        CheckBox1.Checked = False
    End Sub

    Private Sub disattivacampi()
        attivacampi(False)
    End Sub

    Private Sub attivacampi(Optional ByVal attivo As Boolean = True)
        ' CheckBox1 is not in this list, so enabling or disabling the fields never changes it.
        For Each c As Control In New Control() {TextBox16, TextBox15, TextBox14, TextBox11, TextBox10, TextBox4, TextBox26, DateTimePicker2, DateTimePicker3, ComboBox2}
            c.Enabled = attivo
        Next
    End Sub

    'SALVA I DATI ANAGRAFICI MODIFICATI
    Private Sub salvamodificheanagrafica()
        Esegui(objConnection, "UPDATE Anagrafica SET RagioneSociale=?,Cognome=?,Nome=?,Indirizzo=?,DataNascita=?,Telefono=?,Cellulare=? WHERE ID=?",
               TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox31.Text, DateTimePicker4.Value.Date, TextBox32.Text, TextBox33.Text, ID)
        objConnection.Close()
        MsgBox("I dati del cliente sono stati salvati.")
    End Sub

    'NUOVO APPUNTAMENTO: campi puliti e attivi, poi Salva nuovo
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        cancellacampi()
        attivacampi()
        ' Button5 and Button9 alternate: a new appointment must be saved before another can be
        ' started.
        Button9.Enabled = True
        Button5.Enabled = False
    End Sub

    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The fields are cleared only after salvanuovo has used them, and the list is then
        ' reloaded to include the new row.
        salvanuovo()
        cancellacampi()
        disattivacampi()
        riempilistaappuntamenti()
        Button9.Enabled = False
        Button5.Enabled = True
    End Sub

    'APPUNTAMENTO SCELTO NELL'ELENCO: si può modificare, duplicare, segnare fatto, eliminare
    Private Sub DataGridView4_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        riempidatiappuntamento()
        Button8.Enabled = True
        Button7.Enabled = True
        Button6.Enabled = True
        Button6.Visible = True
        Button3.Enabled = True
    End Sub

    'SALVA LE TAGLIE DEL CLIENTE (Taglie CampoA1..A10)
    Private Sub Button5s_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5s.Click
        ' A sizes row is inserted when the customer has none, so the UPDATE below always has a row
        ' to change.
        If Conta(objConnection, "SELECT count(*) FROM Taglie WHERE IDCliente=?", CStr(ID)) = 0 Then
            Esegui(objConnection, "INSERT INTO Taglie (IDCliente) VALUES (?)", CStr(ID))
        End If
        Esegui(objConnection, "UPDATE Taglie SET CampoA1=?,CampoA2=?,CampoA3=?,CampoA4=?,CampoA5=?,CampoA6=?,CampoA7=?,CampoA8=?,CampoA9=?,CampoA10=? WHERE IDCliente=?",
               TextBox18.Text, TextBox19.Text, TextBox20.Text, TextBox24.Text, TextBox25.Text, TextBox28.Text, TextBox27.Text, TextBox21.Text, TextBox22.Text, TextBox23.Text, CStr(ID))
        objConnection.Close()
        MsgBox("Le taglie sono state salvate.")
    End Sub

    'TESSERA FIDELITY: registrabile una volta, con un codice scritto
    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        ' Registration needs a non-empty code and no existing card.
        Button41.Enabled = TextBox17.Text <> "" And TESSERA = 0
    End Sub

    Private Sub Button41_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button41.Click
        salvatessera()
        Label36.ForeColor = Color.Black
        ' Setting the flag stops TextBox17 from re-enabling the button for this customer.
        TESSERA = 1
        Button41.Enabled = False
        MsgBox("La tessera è stata registrata.")
    End Sub

    'GESTIONE DELLE TESSERE
    Private Sub Label36_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label36.Click, PictureBox11.Click
        ' The card management form opens inside the main form as an MDI child.
        TessereFidelity.MdiParent = Principale
        TessereFidelity.Show()
    End Sub

    Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        PrintPreviewDialog1.ShowDialog()
    End Sub

    'STAMPA DELLA SCHEDA: anagrafica, taglie e appuntamenti
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim carattere As New Font("Arial", 10)
        ' The page text is built as a list of lines: the customer's details, then the sizes, then
        ' the appointments.
        Dim righe As New List(Of String) From {"Scheda Cliente", "", TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text, TextBox31.Text, "Tel. " & TextBox32.Text & "  Cell. " & TextBox33.Text, Label21.Text, "Tessera: " & TextBox17.Text, "", "Taglie:"}
        Dim taglie As New List(Of String)
        For Each t As TextBox In New TextBox() {TextBox18, TextBox19, TextBox20, TextBox24, TextBox25, TextBox28, TextBox27, TextBox21, TextBox22, TextBox23}
            taglie.Add(t.Text)
        Next
        ' The ten sizes print on one line, separated by two spaces, in the same order as they are
        ' saved.
        righe.Add(String.Join("  ", taglie))
        righe.Add("")
        righe.Add("Appuntamenti:")
        For Each r As DataGridViewRow In DataGridView4.Rows
            ' Each row shows the date, time, subject and done flag from grid columns 1 to 4.
            righe.Add(r.Cells(1).Value & " " & r.Cells(2).Value & "  " & r.Cells(3).Value & "  " & r.Cells(4).Value)
        Next
        For i As Integer = 0 To righe.Count - 1
            ' Lines are drawn 20 units apart starting at (50, 50), all on a single page, since
            ' HasMorePages is never set.
            e.Graphics.DrawString(righe(i), carattere, Brushes.Black, 50, 50 + i * 20)
        Next
    End Sub
End Class
