Imports System.Data.OleDb
Imports System.IO

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub ConnessioneInternet()
        Dim code As Integer
        ' The return value says whether any connection exists, and code receives the connection
        ' flags that the callers test.
        Connessione = InternetGetConnectedState(code, 0)
        StatoInternet = code
    End Sub

    ''' <summary>
    ''' Once a session, with Ricerca On Line on, tries the MySQL server named by the ROL values;
    ''' when it does not answer, the network items stay off.
    ''' </summary>
    Private Sub controlloMySql()
        If controlloMySqlN = 1 Or RicercaOnLineToolStripMenuItem.Enabled = False Then Exit Sub
        controlloMySqlN = 1
        Dim MyConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDominioMySql.Text & ";Database=" & TextBoxDataBaseMySql.Text & ";User=" & TextBoxUserMySql.Text & ";Password=" & TextBoxPassMySql.Text & ";Connect Timeout=10;")
        Try
            MyConnection.Open()
            MyConnection.Close()
            CercaNellaReteToolStripMenuItem.Enabled = True
            SincronizzaReteToolStripMenuItem.Enabled = True
        Catch ex As Exception
            CercaNellaReteToolStripMenuItem.Enabled = False
            SincronizzaReteToolStripMenuItem.Enabled = False
        End Try
    End Sub

    'DOWNLOAD DEI FILE DEL PROGRAMMA SMS (indirizzo nel file di configurazione)
    Private Sub downloadSMS1()
        Scarica(SMS001, "Sms_Pub.exe")
    End Sub

    Private Sub downloadSMS2()
        Scarica(SMS002, "Sms_Pub.exe.config")
    End Sub

    Private Sub downloadSMS3()
        Scarica(SMS003, "Dati_SMS.mdb")
    End Sub

    ''' <summary>
    ''' The module checks of an unlocked copy. As in the sibling Modulo routines, the all-zero
    ''' unlock value switches a module on; no scheme for the module codes is known here, so any
    ''' other value leaves the module off.
    ''' </summary>
    Private Sub ModuloMultiAccount(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ElencoUtentiToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloAnagrafica(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ClientiToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloScadenzario(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        ScadenzarioToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloMerceMagazzino(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        MerceToolStripMenuItem.Enabled = (Sblocco = "0000000000")
        MagazzinoToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloOrdinazioniPreventivi(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        OrdinazioniToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    Private Sub ModuloContabilità(ByVal codice As String, ByVal CodiceHD As String, ByVal Sblocco As String)
        DDTToolStripMenuItem.Enabled = (Sblocco = "0000000000")
        PrimaNotaToolStripMenuItem.Enabled = (Sblocco = "0000000000")
    End Sub

    'AGGIORNAMENTO DEL SOFTWARE: il programma di aggiornamento (scaricato se manca), poi LorviTia
    Private Sub AggiornamentoSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiornamentoSoftwareToolStripMenuItem.Click
        AggiornamentoPerAggiornamenti()
        ' While LorviTia.exe is being downloaded, AutoAGG waits for the download to end.
        If Not BackgroundWorker2.IsBusy Then AutoAGG()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        AutoAGG()
    End Sub

    'ALIQUOTE IVA (OpzioniIva): le quattro aliquote, poi ricaricate
    Private Sub AliquoteIvaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AliquoteIvaToolStripMenuItem.Click
        If controlli() = 0 Then
            Dim aliquote() As TextBox = {IVA1, IVA2, IVA3, IVA4}
            Dim valori(3) As Integer
            For i As Integer = 0 To 3
                Dim risposta As String = InputBox("Aliquota IVA " & (i + 1) & " (%)", "Aliquote Iva", aliquote(i).Text)
                If Not IsNumeric(risposta) Then Exit Sub
                valori(i) = CInt(risposta)
            Next
            Esegui(objConnection, "UPDATE OpzioniIva SET IVA1=?,IVA2=?,IVA3=?,IVA4=? WHERE ID=0", valori(0), valori(1), valori(2), valori(3))
            objConnection.Close()
            ImpostaIva()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    'ALLARMI: il loro elenco, poi il controllo dell'icona e del Timer2
    Private Sub AllarmToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllarmToolStripMenuItem.Click
        Allarm.MdiParent = Me
        Allarm.Show()
        ControlloAllarm()
    End Sub

    'UN ALLARME DI OGGI GIUNTO ALLA SUA ORA (una volta per minuto)
    Private UltimoAllarme As String = ""

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim minuto As String = Now.ToString("yyyyMMddHHmm")
        If minuto = UltimoAllarme Then Exit Sub
        UltimoAllarme = minuto
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        conn.Open()
        Dim dr As OleDbDataReader = Leggi(conn, "SELECT Descrizione FROM Allarme WHERE OK=1 AND Data1=? AND Ora1=? AND Min1=?", Today, Now.Hour, Now.Minute)
        Dim avvisi As New List(Of String)
        While dr.Read()
            avvisi.Add(dr(0).ToString)
        End While
        dr.Close()
        conn.Close()
        If avvisi.Count > 0 Then
            MsgBox("ALLARME!" & vbCr & String.Join(vbCr, avvisi), MsgBoxStyle.Exclamation)
            Allarm.MdiParent = Me
            Allarm.Show()
        End If
    End Sub

    'ATTIVAZIONE MODULI: il codice dei moduli passa ad AttivazioneModulare (solo su copia sbloccata)
    Private Sub AttivazioneModuliToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttivazioneModuliToolStripMenuItem.Click
        Dim codice As String = InputBox("Codice di attivazione dei moduli", "Attivazione Moduli")
        If codice = "" Then Exit Sub
        TextModuli.Text = codice
        TextModuliN.Text = "1"
        AttivazioneModulare()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        AttivazioneModulare()
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        controlloMODULI()
    End Sub

    ' The Ricerca On Line server, from the ROL values of Table19 (ModuloRicercaOnLine).
    Friend Function ConnessioneRete() As MySql.Data.MySqlClient.MySqlConnection
        Return New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDominioMySql.Text & ";Database=" & TextBoxDataBaseMySql.Text & ";User=" & TextBoxUserMySql.Text & ";Password=" & TextBoxPassMySql.Text & ";")
    End Function

    'RICERCA ON LINE: un articolo (codice a barre) nei negozi della rete
    Private Sub CercaNellaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CercaNellaReteToolStripMenuItem.Click
        Dim codbar As String = InputBox("Codice a barre dell'articolo", "Cerca nella Rete")
        If codbar = "" Then Exit Sub
        Try
            Dim conn = ConnessioneRete()
            conn.Open()
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT `NomeLocale`,`Qt`,`Desc` FROM `TAB" & TextBoxROL.Text & "` WHERE `CodBar`=@CodBar", conn)
            cmd.Parameters.AddWithValue("@CodBar", codbar)
            Dim dr = cmd.ExecuteReader()
            Dim risultati As New List(Of String)
            While dr.Read()
                risultati.Add(dr(0).ToString & ": " & dr(1).ToString & " pz  " & dr(2).ToString)
            End While
            dr.Close()
            conn.Close()
            If risultati.Count = 0 Then
                MsgBox("Articolo " & codbar & " non presente nella rete.", MsgBoxStyle.Information)
            Else
                MsgBox("Articolo " & codbar & vbCr & String.Join(vbCr, risultati), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Rete non raggiungibile." & vbCr & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'SINCRONIZZA RETE: la giacenza di ogni articolo (codice a barre) di questo negozio nella rete
    Private Sub SincronizzaReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SincronizzaReteToolStripMenuItem.Click
        Dim articoli As New Dictionary(Of String, Object())
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Merce.CODBAR, Merce.Campo1, Movimenti.Tipologia, Movimenti.Quantita, Movimenti.Magazzino1, Movimenti.Magazzino2 FROM Movimenti INNER JOIN Merce ON Merce.ID=Movimenti.Merce")
        While dr.Read()
            Dim codbar As String = dr(0).ToString
            If Not articoli.ContainsKey(codbar) Then articoli(codbar) = {0, dr(1).ToString}
            ' Moves between this shop's warehouses leave its stock as it is.
            Select Case dr(2).ToString
                Case "CARICO" : articoli(codbar)(0) += CInt(dr(3))
                Case "SCARICO" : articoli(codbar)(0) -= CInt(dr(3))
            End Select
        End While
        dr.Close()
        objConnection.Close()
        Try
            Dim conn = ConnessioneRete()
            conn.Open()
            For Each a In articoli
                Dim elimina As New MySql.Data.MySqlClient.MySqlCommand("DELETE FROM `TAB" & TextBoxROL.Text & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale", conn)
                elimina.Parameters.AddWithValue("@CodBar", a.Key)
                elimina.Parameters.AddWithValue("@NomeLocale", TextBoxLocal.Text)
                elimina.ExecuteNonQuery()
                Dim inserisci As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO `TAB" & TextBoxROL.Text & "` (`Qt`,`CodBar`,`Desc`,`NomeLocale`,`Data`) VALUES (@Qt,@CodBar,@Desc,@NomeLocale,@Data)", conn)
                inserisci.Parameters.AddWithValue("@Qt", a.Value(0))
                inserisci.Parameters.AddWithValue("@CodBar", a.Key)
                inserisci.Parameters.AddWithValue("@Desc", a.Value(1))
                inserisci.Parameters.AddWithValue("@NomeLocale", TextBoxLocal.Text)
                inserisci.Parameters.AddWithValue("@Data", Today)
                inserisci.ExecuteNonQuery()
            Next
            conn.Close()
            MsgBox("Sincronizzati " & articoli.Count & " articoli.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Rete non raggiungibile." & vbCr & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'NUMERAZIONI/DATE: ultimo numero e data dell'anno per ogni tipo di documento
    Private Sub NumerazioniDateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumerazioniDateToolStripMenuItem.Click
        If controlli() = 0 Then
            Dim testo As String = "Anno " & Today.Year & vbCr
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            For Each documento In {"Fatture", "FattureR", "Preventivi", "RicevuteFiscali", "DDT", "Ordinazioni"}
                Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Numero,Giorno,Mese FROM " & documento & " WHERE Anno=? ORDER BY Numero DESC", Today.Year)
                If dr.Read() Then
                    testo &= vbCr & documento & ": N° " & dr(0) & " del " & dr(1) & "/" & dr(2) & "/" & Today.Year
                Else
                    testo &= vbCr & documento & ": nessuno"
                End If
                dr.Close()
            Next
            objConnection.Close()
            MsgBox(testo, MsgBoxStyle.Information, "Numerazioni/Date")
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    'INVIO SMS: i file del programma SMS (scaricati se mancano), poi il programma
    Private Sub SMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSToolStripMenuItem.Click
        If ControllaFileSMS() = True And File.Exists(Application.StartupPath & "\Sms_Pub.exe") Then
            Process.Start(Path.Combine(Application.StartupPath, "Sms_Pub.exe"))
        Else
            MsgBox("Impossibile trovare il file Sms_Pub.exe", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub TextBoxSMS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSMS.TextChanged
        SMSToolStripMenuItem.Enabled = (TextBoxSMS.Text = "1")
    End Sub

    'UN FILE DEL PROGRAMMA SCARICATO ACCANTO ALL'ESEGUIBILE (indirizzo nel file di configurazione)
    ' Downloaded beside it first, so that a failed download leaves the file that was there.
    Private Sub Scarica(ByVal client As System.Net.WebClient, ByVal nome As String)
        Dim destinazione As String = Application.StartupPath & "\" & nome
        client.DownloadFile(Configuration.ConfigurationManager.AppSettings("IndirizzoDownload") & nome, destinazione & ".download")
        If File.Exists(destinazione) Then File.Delete(destinazione)
        File.Move(destinazione & ".download", destinazione)
    End Sub

    'LorviTia.exe: Vagg.txt segnala un nuovo programma di aggiornamento (1), oppure manca (2)
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork, BackgroundWorker2.DoWork
        Scarica(New System.Net.WebClient, "LorviTia.exe")
    End Sub

    'METEO: la pagina del meteo nel WebBrowser1, letta da WebBrowser1_DocumentCompleted
    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim indirizzo As String = Configuration.ConfigurationManager.AppSettings("IndirizzoMeteo")
        If indirizzo <> "" Then Invoke(Sub() WebBrowser1.Navigate(indirizzo))
    End Sub

    Private Sub BackgroundWorker4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        downloadSMS1()
    End Sub

    Private Sub BackgroundWorker5_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        downloadSMS2()
    End Sub

    Private Sub BackgroundWorker6_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork
        downloadSMS3()
    End Sub
End Class
