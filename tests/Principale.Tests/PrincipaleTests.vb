' The main window's own jobs, each from its menu.
Public Class PrincipaleTests
    <Fact>
    Public Sub MenusOpenTheirFormsBehindTheChecks()
        DopoPrimoAvvio()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   ' About open (its reader left open) does not hold up the checks of the next menus.
                   p.ToolStripMenuItem56.PerformClick()
                   Dim inizio = Now
                   p.ElencoUtentiToolStripMenuItem.PerformClick()
                   p.OpzioniStrategieToolStripMenuItem.PerformClick()
                   p.ToolStripMenuItem6.PerformClick()
                   Assert.True(Now < inizio.AddSeconds(10))
                   Assert.True(Forms.ElencoUtenti.Visible)
                   Assert.True(Forms.OpzioniStrategie.Visible)
                   Assert.True(Forms.Vendita.Visible)
                   Assert.True(Forms.About.Visible)
                   ' The trial message in About states 60 days remaining.
                   Assert.Equal("La versione DEMO si bloccherà tra 60 giorni.", Forms.About.TextBox3.Text)
               End Sub)
        ' A changed hardware code makes controlli() refuse: the form does not open.
        Ui.Run(Sub()
                   Dim p = Avvia()
                   ' Both stored hardware codes are changed to the same value. The check still
                   ' refuses, so the form stays closed and the database problem message appears.
                   Sql("UPDATE DatiHardware SET CodiceHD='123'")
                   Sql("UPDATE DatiSoftware SET CodiceHD='123'")
                   p.ElencoUtentiToolStripMenuItem.PerformClick()
                   Assert.False(Forms.ElencoUtenti.Visible)
               End Sub)
        Assert.True(Shown("Problema al DataBase!"))
        ' The database file gone: the check says so, and no later check opens it.
        Ui.Run(Sub()
                   Dim p = Avvia()
                   ' The pattern Database.mdb* also removes any files next to the database whose
                   ' names start with it.
                   For Each f In IO.Directory.GetFiles(Folder, "Database.mdb*")
                       IO.File.Delete(f)
                   Next
                   p.ElencoUtentiToolStripMenuItem.PerformClick()
                   Assert.False(Forms.ElencoUtenti.Visible)
               End Sub)
        ' Once the database is gone, only the error message is expected, and ElencoUtenti stays
        ' closed.
        Assert.True(Shown("ERRORE 5059"))
    End Sub

    <Fact>
    Public Sub ExitCopiesTheMonthlyBackupAndDisconnectLogs()
        DopoPrimoAvvio()
        ' Year and month are joined without padding, so month 3 gives a name ending in 3.mdb. Any
        ' copy left from an earlier run is removed first so it cannot satisfy the check.
        Dim backup = IO.Path.Combine(Folder, "AutoBackup", Today.Year & Today.Month & ".mdb")
        If IO.File.Exists(backup) Then IO.File.Delete(backup)
        Ui.Run(Sub()
                   Dim p = Avvia()
                   ' What is saved in the session, with About's reader open, is in the backup.
                   p.ToolStripMenuItem56.PerformClick()
                   p.ToolStripMenuItem5.PerformClick()
                   ' Saving in DatiMerce writes the row of Table04 that the backup must contain.
                   Forms.DatiMerce.Button1.PerformClick()
                   p.ToolStripMenuItem48.PerformClick()
                   ' After this menu item the Merce menu is disabled.
                   Assert.False(p.MerceToolStripMenuItem.Enabled)
                   p.ExitToolStripMenuItem.PerformClick()
                   Assert.True(p.IsDisposed)
               End Sub)
        ' The backup is opened as a SQLite file even though it has the .mdb extension, and it must
        ' already hold the row saved in this session.
        Using copia As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & backup & ";Version=3")
            copia.Open()
            Assert.Equal(1L, New Mono.Data.Sqlite.SqliteCommand("SELECT count(*) FROM Table04", copia).ExecuteScalar())
        End Using
        ' Exiting writes a disconnect entry to Operazioni.
        Assert.True(Sql("SELECT count(*) FROM Operazioni WHERE Testo LIKE '%disconnesso%' OR Testo LIKE '%Disconnes%'")(0)(0) > 0)
    End Sub

    <Fact>
    Public Sub OptionsBackgroundGoodsLabelsAndUsers()
        DopoPrimoAvvio()
        ' A row saved once and deleted: the counter of Table04 is past 1.
        Sql("INSERT INTO Table04 (CampoA1) VALUES ('x')")
        Sql("DELETE FROM Table04")
        Ui.Run(Sub()
                   Dim p = Avvia()
                   p.PredefinitoToolStripMenuItem.PerformClick()
                   p.ToolStripMenuItem5.PerformClick()
                   Dim d = Forms.DatiMerce
                   ' The condition is never true, so the call simply waits out its full limit of 1
                   ' before saving.
                   WaitUntil(Function() False, 1)
                   d.Button1.PerformClick()
                   p.ToolStripMenuItem49.PerformClick()
                   Dim u = Forms.InsUtente
                   u.ComboBox1.SelectedItem = "Dipendente"
                   u.TextBox1.Text = "mario"
                   u.TextBox3.Text = "a"
                   u.TextBox4.Text = "a"
                   ' The name mario is refused as already taken.
                   u.Button1.PerformClick()
                   Assert.True(Shown("Il nome mario è già stato usato."))
                   u.TextBox1.Text = "anna"
                   u.TextBox4.Text = "b"
                   ' The password and its confirmation differ (a and b), so the form shows the
                   ' warning and Utente keeps its single row.
                   u.Button1.PerformClick()
                   Assert.Equal("Controllare la Password", u.TextBox8.Text)
                   p.ToolStripMenuItem55.PerformClick()
                   p.AssistenzaRemotaToolStripMenuItem.PerformClick()
                   p.OpzioniDiStampaToolStripMenuItem.PerformClick()
                   ' The print options show the default printer's name.
                   Assert.Equal(New Printing.PrinterSettings().PrinterName, p.TextBox8.Text)
                   p.ClockToolStripMenuItem.PerformClick()
                   ' The clock text is awaited until it shows the " : " separators, then it must
                   ' match hh : mm : ss.
                   WaitUntil(Function() p.ClockToolStripMenuItem.Text.Contains(" : "), 3)
                   Assert.Matches("^\d\d : \d\d : \d\d$", p.ClockToolStripMenuItem.Text)
               End Sub)
        Assert.Equal("SfondoBase", Sql("SELECT CampoA1 FROM Table19 WHERE CODICE='Sfondo'")(0)(0))
        Assert.Equal(1L, Sql("SELECT count(*) FROM Table04 WHERE ID=1")(0)(0))
        Assert.Equal(1L, Sql("SELECT count(*) FROM Utente")(0)(0))
        Assert.True(Shown("Manuale non disponibile!"))
        Assert.True(Shown("Il supporto per l'assistenza remota non è stato installato."))
    End Sub

    <Fact>
    Public Sub AlarmsDueNowAndTheSmsModuleFlag()
        DopoPrimoAvvio()
        Sql("DELETE FROM Allarme")
        ' The alarm is set for the next minute of today, so it falls due while the program is
        ' running.
        Sql("INSERT INTO Allarme (ID,Data1,Ora1,Min1,Descrizione,OK) VALUES (9,?,?,?,'Chiamare il fornitore',1)", Today.ToString("yyyy-MM-dd HH:mm:ss"), Now.AddMinutes(1).Hour, Now.AddMinutes(1).Minute)
        ' Yesterday's alarm late in the day fell due while the program was closed.
        Sql("INSERT INTO Allarme (ID,Data1,Ora1,Min1,Descrizione,OK) VALUES (8,?,23,59,'Ieri sera',1)", Today.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss"))
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(p.Timer2.Enabled)
                   ' The wait of up to 75 covers the rest of the current minute plus the next one.
                   Assert.True(WaitUntil(Function() Shown("Chiamare il fornitore"), 75))
                   ' The SMS menu is enabled only when TextBoxSMS holds 1.
                   p.TextBoxSMS.Text = "1"
                   Assert.True(p.SMSToolStripMenuItem.Enabled)
                   p.TextBoxSMS.Text = "0"
                   Assert.False(p.SMSToolStripMenuItem.Enabled)
                   p.NumerazioniDateToolStripMenuItem.PerformClick()
               End Sub)
        Assert.True(Shown("DDT: nessuno"))
        ' Yesterday's 23:59 alarm is reported as fallen due while the program was closed.
        Assert.True(Shown("scaduti mentre il software non era attivo"))
    End Sub

    <Fact>
    Public Sub TheUnlockItemRefusesAWrongCode()
        DopoPrimoAvvio()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(p.ToolStripMenuItem57.Enabled)
                   ' A wrong unlock code leaves the item enabled and the license at -1.
                   p.ToolStripMenuItem57.PerformClick()
                   Assert.True(p.ToolStripMenuItem57.Enabled)
               End Sub)
        Assert.True(Shown("Codice Errato!"))
        Assert.Equal(-1L, Sql("SELECT Licenza FROM DatiSoftware")(0)(0))
    End Sub

    <Fact>
    Public Sub VatRatesAreSetAndModulesStayLockedInTheTrial()
        DopoPrimoAvvio()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   For Each v In {"0", "5", "10", "21"}
                       ' The four queued inputs answer the four rate prompts in order, and the
                       ' rates land in IVA1 to IVA4.
                       Inputs.Enqueue(v)
                   Next
                   p.AliquoteIvaToolStripMenuItem.PerformClick()
                   Assert.Equal({"0", "5", "10", "21"}, {p.IVA1.Text, p.IVA2.Text, p.IVA3.Text, p.IVA4.Text})
                   ' This 20-digit code does not activate any module, so no JAZZ row is written to
                   ' Table19.
                   Inputs.Enqueue("12345678901234567890")
                   p.AttivazioneModuliToolStripMenuItem.PerformClick()
                   Assert.True(p.MerceToolStripMenuItem.Enabled)
               End Sub)
        Assert.Equal({5L, 21L}, Sql("SELECT IVA2,IVA4 FROM OpzioniIva WHERE ID=0")(0).Select(Function(v) CLng(v)))
        Assert.Equal(0L, Sql("SELECT count(*) FROM Table19 WHERE CODICE='JAZZ'")(0)(0))
    End Sub

    <Fact>
    Public Sub AClientWorksOnTheServersDatabaseWhenItIsThere()
        DopoPrimoAvvio()
        Dim server = IO.Path.Combine(Folder, "Server", "Database.mdb")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(server))
        IO.File.Copy(IO.Path.Combine(Folder, "Database.mdb"), server, True)
        ' The path as the Server/Client menu stores it in Table19 'NET'.
        Sql("INSERT INTO Table19 (CODICE,note1) VALUES ('NET',?)", New String(server.Select(Function(c) ChrW(AscW(c) + 3)).ToArray()))
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(Shown("Client Collegato."))
                   ' With the server's file present, the client connects and shows the server
                   ' path.
                   Assert.Equal(server, p.TextBox5.Text)
               End Sub)
        IO.File.Delete(server)
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(Shown("Impossibile trovare il Database del Server remoto."))
                   ' With the server's file gone, the program falls back to the local database:
                   ' Folder without its trailing slash, plus \Database.mdb.
                   Assert.Equal(Folder.TrimEnd("/"c) & "\Database.mdb", p.TextBox5.Text)
               End Sub)
    End Sub
End Class
