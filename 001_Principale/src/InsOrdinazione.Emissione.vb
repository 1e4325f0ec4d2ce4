Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Issues an order from the form's data. Button2_Click checks the inputs, sets Immediata and
    ''' calls emettifattura, which inserts the Ordinazioni row and reads its ID back. That ID keys
    ''' the header, VAT, supplier, line, note and log rows that follow, and, when CheckBox2 is
    ''' ticked, the MerceOrdinata rows written by controllaMerceOrdinata. All methods share
    ''' objConnection and open or close it themselves. CLIENTE is indexed by ComboBox1.SelectedIndex
    ''' to give the chosen supplier's ID.
    ''' </summary>
    Private CLIENTE() As Integer 'per contenere cliente da inserire
    ''' <summary>
    ''' Button2_Click sets this to 1 when ComboBox1 has no selection and to 0 otherwise.
    ''' emettifattura reads it to choose supplier ID 0 and to pick the heading type, then resets it
    ''' to 0.
    ''' </summary>
    Dim Immediata As Integer 'In caso di inserimento rapido

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Returns True only when no error was raised. On Error jumps to GestioneErrore, and the normal
    ''' path also falls through to that label with Err.Number 0.
    ''' </summary>
    Private Function emettifattura() As Boolean
        On Error GoTo GestioneErrore
        Dim anno As Integer
        Dim aliquota As Double
        Dim cap, cf, citta As String
        Dim cmdID, cmdConta, cmdIntestazione, cmdNota, cmdIva, cmdContaFornitore As OleDbCommand
        Dim cognome, confermato As String
        Dim data As Date
        Dim drConta, drID As OleDbDataReader
        Dim daNota As OleDbDataAdapter
        Dim giorno, idOrdinazione As Integer
        Dim drMax As OleDbDataReader
        Dim logo As String
        Dim mese As Integer
        Dim civico As String
        Dim nome As String = ""
        Dim drFornitore As OleDbDataReader
        Dim conta As Object
        Dim idFattura As Integer
        Dim nota As String
        Dim comando, cmdOperazione As OleDbCommand
        Dim daOperazione As OleDbDataAdapter
        Dim piva, ragSociale, reg As String
        Dim cmdMax As OleDbCommand
        Dim daIntestazione, daIva As OleDbDataAdapter
        Dim sql, stato, utente, idCliente As String
        Dim via As String = ""
        civico = ""
        cap = ""
        citta = ""
        stato = ""
        piva = ""
        cf = ""
        reg = ""
        logo = ""
        comando = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection
        numerofattura()
        ' The connection is checked again after numerofattura, so that call may leave it closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' idFattura first holds the typed number. It is replaced with the new row's ID once that
        ' row exists, and every child row below uses the ID.
        idFattura = CInt(TextBox1.Text)
        data = CDate(TextBox2.Text)
        giorno = data.Day
        mese = data.Month
        anno = data.Year
        confermato = "NO"
        If CheckBox4.Checked Then
            confermato = "SI"
        End If
        Dim cmdDati As OleDbCommand
        Dim drDati As OleDbDataReader
        Dim cmdFornitore, cmdCliente As OleDbCommand
        Dim drCliente As OleDbDataReader
        Dim intestazione, provincia As Object
        Dim daCliente As OleDbDataAdapter
        Dim cmdCliente2 As OleDbCommand
        Dim daCliente2 As OleDbDataAdapter
        Dim intestazione2 As Object
        Dim iva As String
        Dim codice, descrizione As String
        Dim riga, idMerce As Integer
        Dim prezzo, prez3, quantita, sconto, un, testo, validita As String
        ' The number and date parts are joined in directly. OleDb binds by position, so the six
        ' values passed to Esegui must follow the order Pagamento, ST, SIN, SIM, ARTIVA, Validita.
        sql = "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata) VALUES (" & TextBox1.Text & "," & giorno & "," & mese & "," & anno & ",?,?,?,?,?,?,'" & confermato & "',0)"
        Esegui(objConnection, sql, ComboBox4.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text, ComboBox6.Text, TextBox23.Text)
        ' The new row is found by Numero and Anno. If several rows match, the first one the reader
        ' returns is used.
        sql = "SELECT ID FROM Ordinazioni WHERE Numero=" & TextBox1.Text & " AND Anno=" & anno & ""
        cmdID = New OleDbCommand(sql, objConnection)
        drID = cmdID.ExecuteReader
        drID.Read()
        idFattura = drID(0)
        drID.Close()
        sql = "SELECT count(*) FROM DatiOrdinazione"
        cmdConta = New OleDbCommand(sql, objConnection)
        drConta = cmdConta.ExecuteReader
        drConta.Read()
        conta = drConta(0)
        drConta.Close()
        ' Company data is copied only when DatiOrdinazione holds exactly one row. With no rows or
        ' several rows, the header is inserted with the empty strings set at the start.
        If conta = 1 Then
            sql = "SELECT * FROM DatiOrdinazione"
            cmdDati = New OleDbCommand(sql, objConnection)
            drDati = cmdDati.ExecuteReader
            drDati.Read()
            nome = drDati(1).ToString
            via = drDati(2).ToString
            civico = drDati(3).ToString
            cap = drDati(4).ToString
            citta = drDati(5).ToString
            stato = drDati(6).ToString
            piva = drDati(7).ToString
            cf = drDati(8).ToString
            reg = drDati(9).ToString
            logo = drDati(10).ToString
            ' Quotes are doubled because each value is placed inside a SQL string literal, so
            ' "O'Neil" becomes "O''Neil".
            nome = nome.Replace("'", "''")
            via = via.Replace("'", "''")
            civico = civico.Replace("'", "''")
            cap = cap.Replace("'", "''")
            citta = citta.Replace("'", "''")
            stato = stato.Replace("'", "''")
            piva = piva.Replace("'", "''")
            cf = cf.Replace("'", "''")
            reg = reg.Replace("'", "''")
            logo = logo.Replace("'", "''")
            drDati.Close()
        End If
        sql = "INSERT INTO IntestazioneOrdinazione (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & idFattura & ",'" & nome & "','" & via & "','" & civico & "','" & cap & "','" & citta & "','" & stato & "','" & piva & "','" & cf & "','" & reg & "','" & logo & "')"
        cmdIntestazione = New OleDbCommand(sql, objConnection)
        daIntestazione = cmdIntestazione.ExecuteScalar
        ' The four rates are taken from Principale's text boxes and inserted unquoted, so each
        ' must read as a numeric literal to the database.
        sql = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & idFattura & "," & My.Forms.Principale.IVA1.Text & "," & My.Forms.Principale.IVA2.Text & "," & My.Forms.Principale.IVA3.Text & "," & My.Forms.Principale.IVA4.Text & ")"
        cmdIva = New OleDbCommand(sql, objConnection)
        daIva = cmdIva.ExecuteScalar
        idCliente = ""
        ' A chosen supplier gives its ID from CLIENTE. Quick entry uses 0, which the count below
        ' does not find as long as no Fornitori row has ID 0.
        If Immediata = 0 Then
            idCliente = CLIENTE(ComboBox1.SelectedIndex)
        Else
            idCliente = 0
        End If
        sql = "SELECT count(*) FROM Fornitori WHERE ID=" & idCliente & ""
        cmdContaFornitore = New OleDbCommand(sql, objConnection)
        drFornitore = cmdContaFornitore.ExecuteReader
        drFornitore.Read()
        ' Exactly one matching row means the supplier is copied from Fornitori by fixed column
        ' positions. Otherwise the typed fields are used.
        If drFornitore(0) = 1 Then
            sql = "SELECT * FROM Fornitori WHERE ID=" & idCliente & ""
            cmdFornitore = New OleDbCommand(sql, objConnection)
            drCliente = cmdFornitore.ExecuteReader
            drCliente.Read()
            ragSociale = drCliente(1).ToString
            cognome = drCliente(2).ToString
            nome = drCliente(3).ToString
            via = drCliente(8).ToString
            civico = drCliente(9).ToString
            cap = drCliente(10).ToString
            citta = drCliente(7).ToString
            piva = drCliente(17).ToString
            cf = drCliente(4).ToString
            provincia = drCliente(31).ToString
            stato = drCliente(11).ToString
            nome = nome.Replace("'", "''")
            ragSociale = ragSociale.Replace("'", "''")
            cognome = cognome.Replace("'", "''")
            via = via.Replace("'", "''")
            civico = civico.Replace("'", "''")
            cap = cap.Replace("'", "''")
            citta = citta.Replace("'", "''")
            piva = piva.Replace("'", "''")
            cf = cf.Replace("'", "''")
            provincia = provincia.Replace("'", "''")
            stato = stato.Replace("'", "''")
            drCliente.Close()
            intestazione = ""
            ' "R" when RadioButton1 is checked, or in quick entry when TextBox20 is filled. For
            ' example, a quick entry with TextBox20 filled and RadioButton1 unchecked still gives
            ' "R". Otherwise the value is "CN".
            If RadioButton1.Checked Then
                intestazione = "R"
            Else
                intestazione = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then
                    intestazione = "R"
                End If
            End If
            sql = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & idFattura & ",'" & ragSociale & "','" & cognome & "','" & nome & "','" & via & "','" & civico & "','" & cap & "','" & citta & "','" & piva & "','" & cf & "','" & stato & "','" & provincia & "','" & intestazione & "')"
            cmdCliente = New OleDbCommand(sql, objConnection)
            daCliente = cmdCliente.ExecuteScalar
        Else
            ' The warning appears only when a selected supplier's ID is no longer found. Quick
            ' entry with ID 0 uses the typed fields without a message.
            If idCliente <> 0 Then
                MsgBox("I Dati del Fornitore sono stati rimossi dal DataBase!" & vbCr & "L'Ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            End If
            ' The text boxes are doubled in place so their .Text can go straight into the SQL
            ' string, and the change is undone after the insert.
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")
            intestazione2 = ""
            ' Here only RadioButton1 decides. Unlike the branch above, quick entry with TextBox20
            ' filled does not force "R".
            If RadioButton1.Checked Then
                intestazione2 = "R"
            Else
                intestazione2 = "CN"
            End If
            sql = "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & idFattura & ",'" & TextBox20.Text & "','" & TextBox19.Text & "','" & TextBox21.Text & "','" & TextBox4.Text & "','" & TextBox5.Text & "','" & TextBox7.Text & "','" & TextBox3.Text & "','" & TextBox8.Text & "','" & TextBox9.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & intestazione2 & "')"
            cmdCliente2 = New OleDbCommand(sql, objConnection)
            daCliente2 = cmdCliente2.ExecuteScalar
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")
        End If
        ' Inserts one ContenutoOrdinazione row per grid line. Cell 6 holds the rate, and cell 10
        ' holds the goods ID found when the line was added.
        For riga = 0 To DataGridView1.RowCount - 1
            descrizione = DataGridView1.Rows(riga).Cells(3).Value
            un = DataGridView1.Rows(riga).Cells(0).Value
            quantita = DataGridView1.Rows(riga).Cells(1).Value
            codice = DataGridView1.Rows(riga).Cells(2).Value
            prezzo = DataGridView1.Rows(riga).Cells(4).Value
            prez3 = DataGridView1.Rows(riga).Cells(9).Value
            iva = DataGridView1.Rows(riga).Cells(6).Value
            sconto = DataGridView1.Rows(riga).Cells(7).Value
            idMerce = DataGridView1.Rows(riga).Cells(10).Value
            ' The rate becomes a fraction, so 22 gives 0,22. It is joined as text in the current
            ' culture's format, for example "0,22" under an Italian locale.
            aliquota = DataGridView1.Rows(riga).Cells(6).Value / 100
            sql = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce) VALUES (" & idFattura & ",?,?,?,?,'" & aliquota & "',?,?,?," & idMerce & ")"
            ' These seven values fill the ? placeholders in column order: Descrizione, Un,
            ' Quantità, PrezzoUni, Sconto, CODICE, Prez3.
            Esegui(objConnection, sql, descrizione, un, quantita, prezzo, sconto, codice, prez3)
        Next
        ' The highest Ordinazioni ID is taken as this order's ID for the note and for the
        ' MerceOrdinata rows.
        sql = "SELECT max(ID) FROM Ordinazioni"
        cmdMax = New OleDbCommand(sql, objConnection)
        drMax = cmdMax.ExecuteReader
        drMax.Read()
        idOrdinazione = drMax(0)
        drMax.Close()
        nota = TextBox23.Text
        nota = nota.ToString.Replace("'", "''")
        ' The note from TextBox23 is stored as text against that ID.
        sql = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & idOrdinazione & "','" & nota & "')"
        cmdNota = New OleDbCommand(sql, objConnection)
        daNota = cmdNota.ExecuteScalar
        If ComboBox6.Visible Then
            validita = ""
            testo = ""
            validita = ComboBox6.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("'", "''")
            TextBox13.Text = TextBox13.Text.Replace("’", "''")
            testo = TextBox13.Text
            TextBox13.Text = TextBox13.Text.Replace("''", "'")
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        utente = My.Forms.Principale.TextBox6.Text
        utente = utente.Replace("'", "''")
        ' Logs the emission with an unpadded hour:minute time, the order number and date from the
        ' form, and the user name taken from Principale.TextBox6.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Emessa Ordinazione N°" & TextBox1.Text & " del " & TextBox2.Text & "','" & utente & "');"
        cmdOperazione = New OleDbCommand(sql, objConnection)
        daOperazione = cmdOperazione.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        drFornitore.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Reset after a run with no error. Button2_Click sets the value again before every
        ' emission.
        Immediata = 0
        ' Runs after the connection has been closed; controllaMerceOrdinata opens it again itself.
        If CheckBox2.Checked Then
            controllaMerceOrdinata(idOrdinazione)
        End If
' Both the normal path and the error path reach this label, and the return value is taken from
' Err.Number.
GestioneErrore:
        emettifattura = (Err.Number = 0)
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Function

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through only digits, backspace (8) and comma (44), so decimals must be typed with a
        ' comma and a period is refused.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder on click so typing starts from empty. Any other value is
        ' left as it is.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub InsOrdinazione_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Quick entry is set when no supplier is selected. And binds tighter than Or, so the check
        ' needs at least one grid row, a payment in ComboBox4, and either TextBox20 or both
        ' TextBox19 and TextBox21. For example, TextBox19 filled with TextBox20 and TextBox21
        ' empty is refused.
        Immediata = If(ComboBox1.SelectedIndex < 0, 1, 0)
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            ' Printing, clearing and refreshing run only when emettifattura returned True. On
            ' failure the entered data stays on the form.
            If Not emettifattura() Then Exit Sub
            MsgBox("Ordinazione emessa", MsgBoxStyle.OkOnly)
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere l'Ordinazione!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Writes one MerceOrdinata row per grid line that has a goods ID. The order date comes from
    ''' TextBox2, and both the delivery and the expected dates are 30 days later.
    ''' </summary>
    Private Sub controllaMerceOrdinata(ByVal IDOrd As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim anno, annoPrev As Integer
        Dim dataConsegna As String
        Dim data As Date = CDate(TextBox2.Text)
        Dim dataPrev As Date
        Dim dataOrd, dataPrevista As String
        Dim giorno As Integer = data.Day
        Dim giornoPrev As Integer
        Dim mese As Integer = data.Month
        anno = data.Year
        Dim mesePrev, riga As Integer
        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim sql As Object
        ' Dates are built as unpadded day/month/year text. An order on the 20th of a 31-day month
        ' gives the 19th of the following month.
        dataOrd = giorno & "/" & mese & "/" & anno
        dataPrev = data.AddDays(30)
        giornoPrev = dataPrev.Day
        mesePrev = dataPrev.Month
        annoPrev = dataPrev.Year
        dataConsegna = giornoPrev & "/" & mesePrev & "/" & annoPrev
        dataPrevista = giornoPrev & "/" & mesePrev & "/" & annoPrev
        For riga = 0 To DataGridView1.Rows.Count - 1
            ' Lines whose goods ID is 0 had no matching Merce row when added, so they get no
            ' tracking record.
            If DataGridView1(10, riga).Value = 0 Then
                Continue For
            End If
            ' The goods ID from cell 10 and the quantity from cell 1 are joined unquoted.
            ' Consegnata starts as 'NO'.
            sql = "INSERT INTO MerceOrdinata (IDOrdinazione,DataOrdinazione,DataConsegna,DataPrevista,IDMerce,Qta,Consegnata) VALUES (" & IDOrd & ",'" & dataOrd & "','" & dataConsegna & "','" & dataPrevista & "'," & DataGridView1(10, riga).Value & "," & DataGridView1(1, riga).Value & ",'NO')"
            cmd = New OleDbCommand(sql, objConnection)
            da = cmd.ExecuteScalar
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
