' Checks at startup whether the stored validity code still holds and which users may work, then
' turns the main menus on or off to match. controlloRinnovo reads the install date, the hardware
' code and the newest Statistica code, maps the code back to digits, rebuilds an expiry date and a
' checksum, and compares them. ControlloUtenti counts active users and then asks for an
' administrator, starts the single user through AvviaUtente, or locks the menus and opens
' SelUtente. AvviaUtente and the logout handler log a row in Operazioni, in the database whose
' path is in TextBox5. sblocco compares the stored unlock code with an encoded hardware code, and
' the menu handlers run controlli() and reset ReFunControlli to 0.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Mail
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets Rinnovo and the menu state from the newest validity code. It opens its own local
    ''' connection to Database.mdb in the startup folder, not the shared objConnection field used by
    ''' the other methods.
    ''' </summary>
    Public Sub controlloRinnovo()
        '***Dichiarazione delle variabili***
        Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim comando As String
        Dim cmdsaveCodice As OleDbCommand
        Dim cmdsavePROD As OleDbCommand
        Dim cmdDataInstall As OleDbCommand
        Dim dataScadPRD, dataInstall As Date
        Dim dr, drDataInstall As OleDbDataReader
        Dim data, mese, codicevalidità, numpc, prod, codiceRiordinato, giorni As String
        Dim formula As String
        Dim codiceHD1, codiceHD2 As Integer
        ' codiceRiordinato and formula are built by appending, so they must start empty; codiceHD1
        ' starts at the Integer default of 0 and becomes a running sum.
        formula = ""
        codicevalidità = ""
        mese = ""
        data = ""
        codiceRiordinato = ""

        '***Codice***
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'verifica codice DATA INSTALL
        comando = "SELECT DataInstall FROM DatiSoftware"
        cmdDataInstall = New OleDbCommand(comando, objConnection)
        drDataInstall = cmdDataInstall.ExecuteReader
        drDataInstall.Read()
        dataInstall = CDate(drDataInstall.Item(0))
        drDataInstall.Close()
        ' Installs dated before 1 January 2013 skip the whole check, so Rinnovo and the menus keep
        ' whatever state they already had.
        If dataInstall < CDate("01/01/2013") Then
            Exit Sub
        End If

        'verifica codice HD 
        comando = "SELECT CodiceHD FROM DatiHardware"
        cmdsavePROD = New OleDbCommand(comando, objConnection)
        Dim drCodiceHD As OleDbDataReader = cmdsavePROD.ExecuteReader
        drCodiceHD.Read()
        ' Only the first DatiHardware row is read. Its characters at index 1 and 3 are compared
        ' later, so the value needs at least four characters.
        numpc = drCodiceHD.Item(0)
        drCodiceHD.Close()

        'Controllo esistenza codici
        comando = "SELECT count(*) FROM Statistica"
        cmdsaveCodice = New OleDbCommand(comando, objConnection)
        dr = cmdsaveCodice.ExecuteReader
        dr.Read()
        ' giorni holds the Statistica row count. A count of 0 takes the final Else branch, which
        ' asks for a code.
        giorni = dr.Item(0)
        dr.Close()
        If giorni > 0 Then

            'DECODIFICA
            comando = "SELECT Valore1 FROM Statistica Order by ID DESC"
            Dim codice As String
            ' Because of ORDER BY ID DESC, the single Read returns the highest ID, so the newest
            ' code wins. Valore1 needs at least 24 characters: 0–19 hold the validity part and
            ' 20–23 the hardware part.
            Dim cmdsavePROD1 As OleDbCommand = New OleDbCommand(comando, objConnection)
            Dim drPROD1 As OleDbDataReader = cmdsavePROD1.ExecuteReader
            drPROD1.Read()
            prod = drPROD1.Item(0)
            drPROD1.Close()

            'prendo giorni x decodificare
            codice = prod.Chars(20).ToString + prod.Chars(21).ToString + prod.Chars(22).ToString + prod.Chars(23).ToString
            ' Maps each codice1 symbol back to a digit or a dash, one Replace after another in
            ' this order. The later check passes only if the result equals the two characters
            ' numpc(3) followed by numpc(1).
            codice = Replace(codice, codice1A, "0")
            codice = Replace(codice, codice1B, "1")
            codice = Replace(codice, codice1C, "2")
            codice = Replace(codice, codice1D, "3")
            codice = Replace(codice, codice1E, "4")
            codice = Replace(codice, codice1F, "5")
            codice = Replace(codice, codice1G, "6")
            codice = Replace(codice, codice1H, "7")
            codice = Replace(codice, codice1I, "8")
            codice = Replace(codice, codice1L, "9")
            codice = Replace(codice, codice1M, "-")
            'prendo codice validita
            prod = prod.Substring(0, 20)
            ' The first 20 characters go through the same mapping as the hardware part, so date
            ' digits, checksum digits and hardware digits all use one alphabet.
            prod = Replace(prod, codice1A, "0")
            prod = Replace(prod, codice1B, "1")
            prod = Replace(prod, codice1C, "2")
            prod = Replace(prod, codice1D, "3")
            prod = Replace(prod, codice1E, "4")
            prod = Replace(prod, codice1F, "5")
            prod = Replace(prod, codice1G, "6")
            prod = Replace(prod, codice1H, "7")
            prod = Replace(prod, codice1I, "8")
            prod = Replace(prod, codice1L, "9")
            prod = Replace(prod, codice1M, "-")
            ' Shuffles mapped positions 1,6,7,4,2,5,3,8 into an eight-digit day-month-year string.
            ' For example, a mapped prefix "7123605001" gives "15062030".
            codiceRiordinato = codiceRiordinato + prod.Chars(1).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(6).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(7).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(4).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(2).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(5).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(3).ToString
            codiceRiordinato = codiceRiordinato + prod.Chars(8).ToString
            For i = 0 To 7
                ' Adds up the eight digits, so every one of them must be a digit or the conversion
                ' fails. In the example, 1+5+0+6+2+0+3+0 = 17.
                codiceHD1 = codiceHD1 + Int(codiceRiordinato.Chars(i).ToString)
            Next
            data = codiceRiordinato.Chars(0).ToString + codiceRiordinato.Chars(1).ToString
            mese = codiceRiordinato.Chars(2).ToString + codiceRiordinato.Chars(3).ToString
            codicevalidità = codiceRiordinato.Chars(4).ToString + codiceRiordinato.Chars(5).ToString + codiceRiordinato.Chars(6).ToString + codiceRiordinato.Chars(7).ToString
            ' CDate reads "dd/mm/yyyy" with the current culture. In a day-first culture the
            ' example becomes 15 June 2030.
            dataScadPRD = CDate(data + "/" + mese + "/" + codicevalidità)

            ' The checksum is mapped character 9 followed by character 0. In the example that is
            ' "1" then "7", which gives 17 and matches the sum. The sum of eight digits is at most
            ' 72, so two digits are enough.
            formula = formula + prod.Chars(9).ToString + prod.Chars(0).ToString
            codiceHD2 = Int(formula)

            ' All three tests must hold: the checksum matches, the expiry is strictly after today,
            ' and the hardware part matches this PC. If the expiry is today, the product is
            ' already blocked.
            If codiceHD1 = codiceHD2 And dataScadPRD > Date.Today And codice = numpc.Chars(3).ToString + numpc.Chars(1).ToString Then                                                              'controllo codice + data 
                Rinnovo = True
                '***Abilitazione dei Menu in base alla data inserita***
                ClientiToolStripMenuItem.Enabled = True
                MerceToolStripMenuItem.Enabled = True
                MagazzinoToolStripMenuItem.Enabled = True
                OrdinazioniToolStripMenuItem.Enabled = True
                FatturazioneToolStripMenuItem1.Enabled = True
                ToolStripMenuItem46.Enabled = True
                DatiInterniToolStripMenuItem.Enabled = True
                InserisciCodiceValiditàToolStripMenuItem.Visible = True
                ' Warns when fewer than 15 days remain. With an expiry ten days away the message
                ' shows 10, and on the last day before expiry it shows 1.
                If DateDiff(DateInterval.Day, Date.Today.Date, dataScadPRD.Date) < 15 Then
                    MsgBox("Attenzione!!! Questo prodotto si bloccherà tra " & DateDiff(DateInterval.Day, Date.Today.Date, dataScadPRD.Date).ToString + " giorni", MsgBoxStyle.Information)
                End If
            Else
                ' A bad or expired code locks the work menus but leaves ToolStripMenuItem54
                ' enabled and the code-entry item visible, so a new code can still be entered.
                Rinnovo = False
                MsgBox("Codice di Validità scaduto.", MsgBoxStyle.Information)
                ClientiToolStripMenuItem.Enabled = False
                MerceToolStripMenuItem.Enabled = False
                MagazzinoToolStripMenuItem.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                ToolStripMenuItem46.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = True
                InserisciCodiceValiditàToolStripMenuItem.Visible = True
            End If
        Else
            ' No stored code at all: the same lock as an expired code, but with a prompt to enter
            ' one.
            Rinnovo = False
            MsgBox("Inserire codice di Validità.", MsgBoxStyle.Information)
            ClientiToolStripMenuItem.Enabled = False
            MerceToolStripMenuItem.Enabled = False
            MagazzinoToolStripMenuItem.Enabled = False
            OrdinazioniToolStripMenuItem.Enabled = False
            FatturazioneToolStripMenuItem1.Enabled = False
            ToolStripMenuItem46.Enabled = False
            DatiInterniToolStripMenuItem.Enabled = False
            ToolStripMenuItem54.Enabled = True
            InserisciCodiceValiditàToolStripMenuItem.Visible = True
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Decides who starts the session from the number of users with Attivo='SI', using the shared
    ''' objConnection field.
    ''' </summary>
    Friend Sub ControlloUtenti()
        Dim cmdSaveUtente As New OleDbCommand
        Dim cmdControlloUtente As OleDbCommand
        Dim drControlloUtente As OleDbDataReader
        Dim NumUtentiAttivi As Integer
        Dim comando As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmdSaveUtente.Connection = objConnection
        comando = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        cmdControlloUtente = New OleDbCommand(comando, objConnection)
        drControlloUtente = cmdControlloUtente.ExecuteReader
        drControlloUtente.Read()
        NumUtentiAttivi = drControlloUtente(0)
        drControlloUtente.Close()

        ' With no active user, InsUtente opens as an MDI child so an administrator can be created,
        ' and Primoaccesso is set to 1. Any other count sets PRIMO to 0.
        If NumUtentiAttivi = 0 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            MsgBox("Per prima cosa inserire i dati dell'Utente Amministratore")
            InsUtente.MdiParent = Me
            InsUtente.Show()
            Primoaccesso = 1

        Else : PRIMO = 0
        End If

        ' With exactly one active user, the session starts at once with the role "Amministratore"
        ' and no selection form.
        If NumUtentiAttivi = 1 Then
            Dim NomeUtente As String
            Dim cmdNomeUtente As OleDbCommand
            Dim drNomeUtente As OleDbDataReader

            ' The name of the one active user.
            comando = "SELECT Nome FROM Utente WHERE Attivo='SI'"
            cmdNomeUtente = New OleDbCommand(comando, objConnection)
            drNomeUtente = cmdNomeUtente.ExecuteReader
            drNomeUtente.Read()
            NomeUtente = drNomeUtente(0)
            drNomeUtente.Close()
            AvviaUtente(NomeUtente, "Amministratore")

            ' NumUtentiAttivi is reused here to hold the count of users with Attivo='NO'. If any
            ' exist, ToolStripMenuItem52 is enabled.
            comando = "SELECT count(*) FROM Utente WHERE Attivo='NO'"
            Dim cmdUtenteDisattivato As OleDbCommand
            Dim drUtenteDisattivato As OleDbDataReader
            cmdUtenteDisattivato = New OleDbCommand(comando, objConnection)
            drUtenteDisattivato = cmdUtenteDisattivato.ExecuteReader
            drUtenteDisattivato.Read()
            NumUtentiAttivi = drUtenteDisattivato(0)
            drUtenteDisattivato.Close()
            If NumUtentiAttivi > 0 Then
                ToolStripMenuItem52.Enabled = True
            End If
        Else
            ' With several active users, everything except ToolStripMenuItem46 and
            ' ToolStripMenuItem47 is locked until SelUtente picks a user.
            If NumUtentiAttivi > 1 Then
                '***Disabilitazione dei Menu in base all'utente inserito***
                ToolStripMenuItem46.Enabled = True
                ToolStripMenuItem48.Enabled = False
                ToolStripMenuItem49.Enabled = False
                ToolStripMenuItem50.Enabled = False
                ToolStripMenuItem51.Enabled = False
                ToolStripMenuItem52.Enabled = False
                ToolStripMenuItem53.Enabled = False
                ToolStripMenuItem57.Enabled = False
                ElencoUtentiToolStripMenuItem.Enabled = False
                ToolStripMenuItem47.Enabled = True
                ClientiToolStripMenuItem.Enabled = False
                MerceToolStripMenuItem.Enabled = False
                MagazzinoToolStripMenuItem.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = False
                SelUtente.MdiParent = Me
                SelUtente.Show()
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' The user who starts the software, the only active one (ControlloUtenti) or the one chosen
    ''' in SelUtente: every menu on, name and role shown, the start logged in Operazioni.
    ''' </summary>
    Friend Sub AvviaUtente(ByVal NomeUtente As String, ByVal Ruolo As String)
        ' Turns on every menu that ControlloUtenti or the logout handler may have disabled, and
        ' disables ToolStripMenuItem47. Later code reads TextBox1 for the role and TextBox6 for
        ' the name.
        Dim comando As String
        '***Abilitazione dei Menu in base all'utente inserito***
        ClientiToolStripMenuItem.Enabled = True
        MerceToolStripMenuItem.Enabled = True
        MagazzinoToolStripMenuItem.Enabled = True
        OrdinazioniToolStripMenuItem.Enabled = True
        FatturazioneToolStripMenuItem1.Enabled = True
        DatiInterniToolStripMenuItem.Enabled = True
        ToolStripMenuItem54.Enabled = True
        ToolStripMenuItem46.Enabled = True

        ToolStripMenuItem48.Enabled = True
        ToolStripMenuItem49.Enabled = True
        ToolStripMenuItem50.Enabled = True
        ToolStripMenuItem51.Enabled = True
        ToolStripMenuItem52.Enabled = True
        ToolStripMenuItem53.Enabled = True
        ToolStripMenuItem57.Enabled = True
        ElencoUtentiToolStripMenuItem.Enabled = True
        ToolStripMenuItem47.Enabled = False
        TextBox1.Text = Ruolo
        TextBox6.Text = NomeUtente

        'Inserimento Operazione Utente Amministratore
        Dim cnndatabase As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        ' The log goes through a separate connection built from the path in TextBox5, not through
        ' objConnection.
        If cnndatabase.State = ConnectionState.Closed Then
            cnndatabase.Open()
        End If
        Dim cmdSaveOperazioni As OleDbCommand
        Dim da1 As OleDbDataAdapter
        Dim testo As String = TextBox6.Text
        ' Doubles any single quote so the name can sit inside the SQL string literal. A name like
        ' "D'Amico" is stored as written.
        testo = testo.Replace("'", "''")

        ' Data uses the culture's date text. Ora is hour and minute with no zero padding, so 9:05
        ' is stored as "9:5". The message text is fixed whatever Ruolo is passed.
        comando = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente Amministratore ha avviato il Software','" & testo & "');"

        cmdSaveOperazioni = New OleDbCommand(comando, cnndatabase)
        da1 = cmdSaveOperazioni.ExecuteScalar

        If cnndatabase.State = ConnectionState.Open Then cnndatabase.Close()
    End Sub

    ''' <summary>
    ''' Warns that the PC clock may be wrong when the newest logged operation is dated after today.
    ''' </summary>
    Private Sub controllodataPC()
        Dim numinsDATA As Object
        Dim ultimadata As Date
        Dim ID As Integer
        Dim cmdControlloDATA As OleDbCommand
        Dim drControlloDATA As OleDbDataReader
        Dim comando As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando = "SELECT count(*) FROM Operazioni"
        cmdControlloDATA = New OleDbCommand(comando, objConnection)
        drControlloDATA = cmdControlloDATA.ExecuteReader
        drControlloDATA.Read()
        numinsDATA = drControlloDATA(0)
        drControlloDATA.Close()
        ' numinsDATA is an Object, so this comparison with 0 is late-bound.
        If numinsDATA > 0 Then
            ' Sorting by Data descending means the first row holds the latest logged date.
            comando = "SELECT Data,ID FROM Operazioni ORDER BY Data DESC"
            cmdControlloDATA = New OleDbCommand(comando, objConnection)
            drControlloDATA = cmdControlloDATA.ExecuteReader
            drControlloDATA.Read()
            ultimadata = drControlloDATA(0)
            ID = drControlloDATA(1)
            drControlloDATA.Close()
            If ultimadata > Date.Today Then
                MsgBox("ATTENZIONE!!!" & vbCr & "La data impostata sul computer in uso potrebbe non essere corretta." & vbCr & Date.Today & vbCr & "Si prega di controllare al fine di evitare errori.", vbExclamation)
            End If
        Else
            ' With an empty Operazioni table there is nothing to compare, and ReFunControlli is
            ' set to 1 instead.
            ReFunControlli = 1
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' controlli() returning 0 means the database checks passed. ReFunControlli is reset to 0
    ''' afterwards either way.
    ''' </summary>
    Private Sub EsportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If controlli() = 0 Then
            Backup.MdiParent = Me
            Backup.Show()
        Else
            MsgBox("Problema al DataBase!", vbExclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ImportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When IMPORT1 is not 0, ImportDB opens without running controlli().
        If IMPORT1 = 0 Then
            If controlli() = 0 Then
                ImportDB.MdiParent = Me
                ImportDB.Show()
            Else
                MsgBox("Problema al DataBase!", vbExclamation)
            End If
            ReFunControlli = 0
        Else
            ImportDB.MdiParent = Me
            ImportDB.Show()
        End If
    End Sub

    Private Sub ToolStripMenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem57.Click
        sblocco()
    End Sub

    ''' <summary>
    ''' Shows InsSbloccoDEMO and closes it straight away, then compares DatiSoftware.Sblocco with
    ''' the encoded hardware code.
    ''' </summary>
    Private Sub sblocco()
        InsSbloccoDEMO.MdiParent = Me
        InsSbloccoDEMO.Show()
        InsSbloccoDEMO.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmdSblocco As OleDbCommand
        Dim drSblocco As OleDbDataReader
        Dim cmdHD As OleDbCommand
        Dim drHD As OleDbDataReader

        Dim codice, HD, codiceHD, comando As String
        'Sblocco
        comando = "SELECT Sblocco FROM DatiSoftware"
        cmdSblocco = New OleDbCommand(comando, objConnection)
        drSblocco = cmdSblocco.ExecuteReader
        drSblocco.Read()
        codice = drSblocco.Item(0)
        drSblocco.Close()
        'Codice HD
        comando = "SELECT CodiceHD FROM DatiHardware"
        cmdHD = New OleDbCommand(comando, objConnection)
        drHD = cmdHD.ExecuteReader
        drHD.Read()
        HD = drHD.Item(0)
        drHD.Close()
        ' Encodes the hardware code digit by digit with the codice0 symbols, the opposite
        ' direction of the codice1 mapping in controlloRinnovo.
        codiceHD = HD
        codiceHD = Replace(codiceHD, "0", codice0A)
        codiceHD = Replace(codiceHD, "1", codice0B)
        codiceHD = Replace(codiceHD, "2", codice0C)
        codiceHD = Replace(codiceHD, "3", codice0D)
        codiceHD = Replace(codiceHD, "4", codice0E)
        codiceHD = Replace(codiceHD, "5", codice0F)
        codiceHD = Replace(codiceHD, "6", codice0G)
        codiceHD = Replace(codiceHD, "7", codice0H)
        codiceHD = Replace(codiceHD, "8", codice0I)
        codiceHD = Replace(codiceHD, "9", codice0L)
        codiceHD = Replace(codiceHD, "-", codice0M)
        ' An empty stored code ends the method quietly, with no message and no call to
        ' controllaSECliente.
        If codice = "" Then
            codice = "000000000"
            objConnection.Close()
            Exit Sub
        Else
            ' On a mismatch, shows the supplier phone number from numtel, closes the connection
            ' and still runs controllaSECliente.
            If codiceHD <> codice Then
                MsgBox("Codice Errato!")
                MsgBox("Per ottenere il codice di accesso," & vbCr & _
                "contattare il fornitore" & vbCr & _
                "al numero telefonico : " & numtel)
                objConnection.Close()
                controllaSECliente()
                Exit Sub
            Else
                MsgBox("Codice Corretto." & vbCr & "Demo sbloccata!")
                Dim cmdSbloccoDemo As OleDbCommand
                Dim drSbloccoDemo As OleDbDataAdapter
                ' Writes the same code back to Sblocco and sets Licenza to -2 on row ID 0 only,
                ' then disables ToolStripMenuItem57 so the unlock can't be repeated.
                comando = "UPDATE DatiSoftware SET Sblocco=? , Licenza=-2 WHERE ID=0"
                cmdSbloccoDemo = New OleDbCommand(comando, objConnection)
                cmdSbloccoDemo.Parameters.AddWithValue("?", codice)
                drSbloccoDemo = cmdSbloccoDemo.ExecuteScalar
                ToolStripMenuItem57.Enabled = False
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        ' Reached only after a correct code, because the empty and wrong-code paths exit earlier.
        controllaSECliente()

    End Sub

    ''' <summary>
    ''' Opens the operations archive only when controlli() reports 0.
    ''' </summary>
    Private Sub ToolStripMenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem53.Click
        If controlli() = 0 Then
            ArchivioOperazioni.MdiParent = Me
            ArchivioOperazioni.Show()
        Else
            MsgBox("Problema al DataBase!", vbExclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Lets the user pick a user again in SelUtente, which is only possible while
    ''' ToolStripMenuItem47 is enabled.
    ''' </summary>
    Private Sub ToolStripMenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem47.Click
        If controlli() = 0 Then
            SelUtente.MdiParent = Me
            SelUtente.Show()
        Else
            MsgBox("Problema al DataBase!", vbExclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' After a Yes, restores the locked state that ControlloUtenti sets for several users. TextBox1
    ''' is cleared, but TextBox6 keeps the name because the log line below needs it.
    ''' </summary>
    Private Sub ToolStripMenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem48.Click
        If MsgBox("Si desidera disconnettere l'UTENTE attualmente in uso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ToolStripMenuItem48.Enabled = False
            ToolStripMenuItem49.Enabled = False
            ToolStripMenuItem50.Enabled = False
            ToolStripMenuItem51.Enabled = False
            ToolStripMenuItem52.Enabled = False
            ToolStripMenuItem53.Enabled = False
            ToolStripMenuItem57.Enabled = False
            ElencoUtentiToolStripMenuItem.Enabled = False
            ToolStripMenuItem47.Enabled = True
            ToolStripMenuItem46.Enabled = True
            ClientiToolStripMenuItem.Enabled = False
            MerceToolStripMenuItem.Enabled = False
            MagazzinoToolStripMenuItem.Enabled = False
            OrdinazioniToolStripMenuItem.Enabled = False
            FatturazioneToolStripMenuItem1.Enabled = False
            DatiInterniToolStripMenuItem.Enabled = False
            ToolStripMenuItem54.Enabled = False
            TextBox1.Text = ""
            '*****

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Logs the logout in the TextBox5 database with the same quoting and time format as
            ' AvviaUtente.
            Dim cnndatabase As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            If cnndatabase.State = ConnectionState.Closed Then
                cnndatabase.Open()
            End If
            Dim cmdSaveOperazioni As OleDbCommand
            Dim da1 As OleDbDataAdapter
            Dim command1 As Object
            Dim testo As String = TextBox6.Text
            testo = testo.Replace("'", "''")

            command1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente con username: " & testo & " si è disconnesso','" & testo & "');"

            cmdSaveOperazioni = New OleDbCommand(command1, cnndatabase)
            da1 = cmdSaveOperazioni.ExecuteScalar

            If cnndatabase.State = ConnectionState.Open Then cnndatabase.Close()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens InsUtente to add a user after controlli() passes.
    ''' </summary>
    Private Sub ToolStripMenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem49.Click
        If controlli() = 0 Then
            InsUtente.MdiParent = Me
            InsUtente.Show()
        Else
            MsgBox("Problema al DataBase!", vbExclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Opens ModificaUtente after controlli() passes, and resets ReFunControlli either way.
    ''' </summary>
    Private Sub ToolStripMenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem50.Click
        If controlli() = 0 Then
            ModificaUtente.MdiParent = Me
            ModificaUtente.Show()
        Else
            MsgBox("Problema al DataBase!", vbExclamation)
        End If
        ReFunControlli = 0
    End Sub

End Class
