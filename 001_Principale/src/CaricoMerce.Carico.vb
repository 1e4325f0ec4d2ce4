Imports System.Data.OleDb

Partial Public Class CaricoMerce
    Inherits System.Windows.Forms.Form

    'IL CODICE ESTERNO DEVE APPARTENERE SOLO A QUESTO ARTICOLO (come in Modifica Merce)
    Private Sub controlloCODEST()
        ' VB's Or evaluates both sides, so the count query runs even when the box is empty. A
        ' clash is any Merce row with the same Campo6 but a different barcode, so the article's
        ' own variants never count.
        If TextBox8.Text = "" Or Conta(objConnection, "SELECT Count(*) FROM Merce WHERE Campo6=? AND CODBAR<>?", TextBox8.Text, TextBox1.Text) > 0 Then
            ' An empty code takes the base text "CODEST" before the suffix is added.
            If TextBox8.Text = "" Then TextBox8.Text = "CODEST"
            ' The suffix is the highest Merce ID plus one. For example, base "AB12" with a highest
            ' ID of 40 becomes "AB12(41)".
            Dim codestNEW As String = TextBox8.Text & "(" & Conta(objConnection, "SELECT max(ID) FROM Merce WHERE 1") + 1 & ")"
            MsgBox("Attenzione il codice esterno inserito è già associato ad un altro articolo." & vbCr & "Il codice sarà modificato in automatico in " & codestNEW, MsgBoxStyle.Exclamation)
            TextBox8.Text = codestNEW
        End If
    End Sub

    'IL CODICE INTERNO, SE DATO, DEVE APPARTENERE SOLO A QUESTO ARTICOLO
    Private Sub controlloCODINT()
        ' Unlike the external code, an empty internal code is left empty. And also evaluates both
        ' sides, so the count still runs.
        If TextBox2.Text <> "" And Conta(objConnection, "SELECT Count(*) FROM Merce WHERE CODINT=? AND CODBAR<>?", TextBox2.Text, TextBox1.Text) > 0 Then
            ' This uses the same suffix rule as the external code: text "X9" with a highest ID of
            ' 7 becomes "X9(8)".
            Dim codintNEW As String = TextBox2.Text & "(" & Conta(objConnection, "SELECT max(ID) FROM Merce WHERE 1") + 1 & ")"
            MsgBox("Attenzione il codice interno inserito è già associato ad un altro articolo." & vbCr & "Il codice sarà modificato in automatico in " & codintNEW, MsgBoxStyle.Exclamation)
            TextBox2.Text = codintNEW
        End If
    End Sub

    'NUOVA VARIANTE (codice, taglia, colore) IN MERCE; una variante già caricata riceve solo il movimento
    Private Sub caricamerce()
        ' A result of 0 means no Merce row has this code with size TextBox6 (Campo4) and colour
        ' TextBox5 (Campo3), so only then is a new row inserted.
        If IDVariante() = 0 Then
            Dim note(3) As String
            For nota As Integer = 0 To 3
                ' This splits the note into four 250-character pieces. A 600-character note gives
                ' 250, 250, 100 and "", and text past 1000 characters is dropped.
                ' riempicampidaGriglia joins the pieces back without a separator.
                note(nota) = Mid(TextBox26.Text, 250 * nota + 1, 250)
            Next
            Dim fornitore_nome As String = ComboBox2.Text
            Dim fornitore_id As Integer = -1
            ' FornitoriID is indexed by list position, so typed text that matches no item keeps ID
            ' -1 but keeps its name.
            If ComboBox2.SelectedIndex >= 0 Then fornitore_id = FornitoriID(ComboBox2.SelectedIndex)
            If fornitore_nome = "" Or fornitore_nome = "Non definito" Then fornitore_nome = "Non definito"
            ' The 22 values follow the column list one for one. TextBox3 to TextBox12 map to
            ' Campo1 to Campo10, and the check boxes are stored as 1 or 0.
            Esegui(objConnection, "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Campo7,Campo8,Campo9,Campo10,Nota1,Nota2,Nota3,Nota4,FornitoreNome,FornitoreID,Collezione,Moda,DataModa,Sconto) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)",
                   TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox12.Text,
                   note(0), note(1), note(2), note(3), fornitore_nome, fornitore_id, If(CheckBox3.Checked, 1, 0), If(CheckBox2.Checked, 1, 0), DateTimePicker2.Value.Date, CInt(NumericUpDown1.Value))
        End If
        ' The log row is written whether or not a new variant was inserted. The time has no zero
        ' padding, so 9:05 is written as "9:5".
        Esegui(objConnection, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", Today, Now.Hour & ":" & Now.Minute, "Caricata merce: " & TextBox1.Text & "  Q.tà " & TextBox13.Text & "  Data " & DateTimePicker1.Value, Principale.TextBox6.Text)
        ' ModuloROL is set by ControllaROL. The remote sync also needs a network ID in IDRete.
        If ModuloROL = 1 And IDRete <> "" Then sincronizza()
    End Sub

    'NOME, CODICI E PREZZI DELLA VARIANTE IN MATERIALE
    Private Sub caricaMateriale()
        ' This relies on the variant's Merce row already existing. Before caricamerce inserts it,
        ' IDVariante returns 0.
        Dim merce As Integer = IDVariante()
        ' At most one Materiale row is written per variant. An existing row is left as it is, even
        ' if its prices differ.
        If Conta(objConnection, "SELECT count(*) FROM Materiale WHERE Merce=?", merce) = 0 Then
            ' Empty sale (TextBox9) or purchase (TextBox4) prices are stored as the text "0,00".
            Esegui(objConnection, "INSERT INTO Materiale (Merce,Nome,CodInterno,PrezzoV,PrezzoA,CodEsterno) VALUES (?,?,?,?,?,?)", merce, TextBox3.Text, TextBox2.Text, If(TextBox9.Text = "", "0,00", TextBox9.Text), If(TextBox4.Text = "", "0,00", TextBox4.Text), TextBox8.Text)
        End If
    End Sub

    'MOVIMENTO DI CARICO NEL MAGAZZINO SCELTO
    Private Sub movimento()
        Dim magazzino As Integer = Conta(objConnection, "SELECT ID FROM Magazzino WHERE Nome=?", ComboBox1.Text)
        ' Both warehouse columns get the same ID, and GiacenzaMerce counts CARICO rows through
        ' Magazzino2. An empty quantity is stored as 0, and non-numeric text makes CInt throw.
        Esegui(objConnection, "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (?,?,'CARICO',?,?,?)", IDVariante(), DateTimePicker1.Value.Date, CInt(If(TextBox13.Text = "", "0", TextBox13.Text)), magazzino, magazzino)
        Esegui(objConnection, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", Today, Now.Hour & ":" & Now.Minute, "Movimento CARICO merce: " & TextBox1.Text & "  Q.tà " & TextBox13.Text & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text, Principale.TextBox6.Text)
    End Sub

    'GIACENZA STATICA (Table20) DELLA VARIANTE NEL MAGAZZINO
    Private Sub CALCOLASTATICO()
        Dim merce As Integer = IDVariante()
        Dim magazzino As Integer = Conta(objConnection, "SELECT ID FROM Magazzino WHERE Nome=?", ComboBox1.Text)
        ' Stock is loads minus unloads, plus moves in, minus moves out. For example, 10 − 3 + 2 −
        ' 4 gives 5.
        Dim giacenza As Integer = GiacenzaMerce(objConnection, TextBox1.Text, TextBox2.Text, TextBox6.Text, TextBox5.Text, ComboBox1.Text)
        ' Deleting before inserting keeps one Table20 row per variant and warehouse pair when the
        ' stock is recalculated.
        Esegui(objConnection, "DELETE FROM Table20 WHERE CODICE=? AND CampoN2=?", merce, magazzino)
        Esegui(objConnection, "INSERT INTO Table20 (CODICE,CampoN1,CampoN2) VALUES (?,?,?)", merce, giacenza, magazzino)
    End Sub

    Private Sub calcolagiacenza()
        ' This shows the same figure CALCOLASTATICO stores, for the warehouse chosen in ComboBox1.
        TextBox14.Text = GiacenzaMerce(objConnection, TextBox1.Text, TextBox2.Text, TextBox6.Text, TextBox5.Text, ComboBox1.Text)
    End Sub

    'IL CODICE SCRITTO O CERCATO ("..."): LE SUE VARIANTI NELLA GRIGLIA E IL SECONDO PASSO
    Private Sub cercacodice()
        ' The search is skipped while fields are being filled from a row, so writing TextBox1 does
        ' not rebuild the grid midway.
        If CaricoDaMerce = 1 Then Exit Sub
        Varianti(objConnection, DataGridView1, TextBox1.Text, TextBox2.Text)
        ' The second step opens only when a barcode or an internal code is given. The grid is
        ' refreshed either way.
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then attivasecondostep()
        provabottone()
        calcolagiacenza()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' This runs on every change to the barcode, including each keystroke.
        cercacodice()
    End Sub

    'IL CODICE INTERNO FINITO DI SCRIVERE (lasciando la casella): L'ARTICOLO CHE LO HA E LE SUE VARIANTI
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        If TextBox2.Text = "" Then Exit Sub
        ' The flag stays 1 while riempicampi2 runs, so TextBox1's TextChanged does not search for
        ' each field. The single search follows below.
        If Conta(objConnection, "SELECT count(*) FROM Merce WHERE CODINT=?", TextBox2.Text) > 0 Then CaricoDaMerce = 1 : riempicampi2() : CaricoDaMerce = 0
        cercacodice()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' A quantity change only re-checks the button and does not query the stock.
        provabottone()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' This runs the same search as typing a barcode.
        cercacodice()
    End Sub

    Private Function IDVariante() As Integer
        ' Argument order is barcode, internal code, size, colour, matching Giacenza.IDVariante's
        ' parameters.
        Return Giacenza.IDVariante(objConnection, TextBox1.Text, TextBox2.Text, TextBox6.Text, TextBox5.Text)
    End Function
End Class
