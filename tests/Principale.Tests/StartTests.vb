
' Principale's start: first run, trial, first administrator, and the branches the start rests on.
Public Class StartTests

    <Fact>
    Public Sub FirstStartCreatesTheAdministratorAndUnlocksTheMenus()
        ' An empty database with no users, so this start is a first start.
        FreshDatabase()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(Shown("Per prima cosa inserire i dati dell'Utente Amministratore"))
                   Dim u = Forms.InsUtente
                   Assert.True(u.Visible)
                   u.TextBox1.Text = "mario"
                   u.TextBox3.Text = "segreta"
                   ' Both password boxes get the same text before saving.
                   u.TextBox4.Text = "segreta"
                   u.Button1.PerformClick()
                   ' Menus come on only after the administrator is saved, so the test pumps the UI
                   ' until that happens.
                   Assert.True(WaitUntil(Function() p.MerceToolStripMenuItem.Enabled))
                   Assert.Equal("mario", p.TextBox6.Text)
               End Sub)
        Assert.Equal(1L, Sql("SELECT count(*) FROM Utente WHERE Nome='mario' AND Ruolo='Amministratore' AND Attivo='SI'")(0)(0))
        ' After the first start DatiSoftware row 0 holds -1 in Licenza, the same value the
        ' expired-trial test finds unchanged.
        Assert.Equal(-1L, Sql("SELECT Licenza FROM DatiSoftware WHERE ID=0")(0)(0))
        Assert.Equal(1L, Sql("SELECT count(*) FROM DatiHardware WHERE ID=0")(0)(0))
        ' The doubled quote in the LIKE pattern matches the apostrophe in the logged text.
        Assert.True(Sql("SELECT count(*) FROM Operazioni WHERE Testo LIKE 'L''Utente Amministratore%'")(0)(0) > 0)
        ' The second start finds the administrator: menus on at once, trial running.
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.False(Shown("Per prima cosa"))
                   Assert.True(p.MerceToolStripMenuItem.Enabled)
                   Assert.Equal("1", p.TextBoxDEMO.Text)
               End Sub)
    End Sub
End Class

''' <summary>
''' Tests of the start's other branches, each beginning from a fresh database or from one already
''' started once.
''' </summary>
Public Class StartBranchTests


    <Fact>
    Public Sub WithoutTheDatabaseFileOnlyImportIsOffered()
        FreshDatabase()
        ' The pattern also removes the WAL companion files that Sql's Journal Mode=WAL connections
        ' leave beside Database.mdb.
        For Each f In IO.Directory.GetFiles(Folder, "Database.mdb*")
            IO.File.Delete(f)
        Next
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(Shown("Nessun Database rilevato"))
                   Assert.False(p.EsportaToolStripMenuItem.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub AChangedHardwareCodeIsRefused()
        DopoPrimoAvvio()
        Sql("UPDATE DatiHardware SET CodiceHD='123'")
        ' Both tables get the same code, so they still agree with each other, yet the start shows
        ' the hardware message.
        Sql("UPDATE DatiSoftware SET CodiceHD='123'")
        Ui.Run(Sub()
                   Avvia()
                   Assert.True(Shown("Rilevata incompatibilità Hardware"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTrialOverWithoutACodeClosesTheProgram()
        DopoPrimoAvvio()
        ' Setting the install date 61 days back brings the start to the activation-code request.
        Sql("UPDATE DatiSoftware SET DataInstall=?", Today.AddDays(-61).ToString("yyyy-MM-dd HH:mm:ss"))
        Sql("DELETE FROM Operazioni")
        Ui.Run(Sub()
                   ' Answering No to the start's questions leaves the program closed, with Licenza
                   ' still at -1.
                   Ui.Answer = MsgBoxResult.No
                   Dim p = Avvia()
                   Assert.True(Shown("Richiesto codice di attivazione valido"))
                   Assert.True(Shown("Per ottenere il codice di accesso"))
                   Assert.True(p.IsDisposed)
               End Sub)
        Assert.Equal(-1L, Sql("SELECT Licenza FROM DatiSoftware")(0)(0))
    End Sub

    ' Several active users: the chosen one logs in with the password; a wrong one is refused.
    <Fact>
    Public Sub MoreThanOneActiveUserAsksWhoIsWorking()
        DopoPrimoAvvio()
        ' A second active user 'anna' with password 'y'. 'x' is mario's password, so using it for
        ' anna must be refused.
        Sql("INSERT INTO Utente (Nome,Cognome,[Password],Ruolo,Attivo) VALUES ('anna','-','y','Dipendente','SI')")
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Dim s = Forms.SelUtente
                   Assert.True(s.Visible)
                   ' The menus stay off until a chosen user has logged in.
                   Assert.False(p.MerceToolStripMenuItem.Enabled)
                   s.ComboBox1.SelectedItem = "anna"
                   s.TextBox1.Text = "x"
                   s.Button1.PerformClick()
                   Assert.True(Shown("Password errata."))
                   Assert.False(p.MerceToolStripMenuItem.Enabled)
                   s.TextBox1.Text = "y"
                   s.Button1.PerformClick()
                   Assert.False(s.Visible)
                   Assert.True(p.MerceToolStripMenuItem.Enabled)
                   ' TextBox6 shows the user's name and TextBox1 the role.
                   Assert.Equal({"anna", "Dipendente"}, {p.TextBox6.Text, p.TextBox1.Text})
               End Sub)
        ' Only one start entry is logged for anna, despite the refused attempt before it.
        Assert.Equal(1L, Sql("SELECT count(*) FROM Operazioni WHERE Utente='anna' AND Testo LIKE '%avviato il Software'")(0)(0))
        ' mario made inactive: anna, the one active user left, is the one who works.
        Sql("UPDATE Utente SET Attivo='NO' WHERE Nome='mario'")
        ' With one active user left, the start logs anna in without the selection form.
        Ui.Run(Sub() Assert.Equal("anna", Avvia().TextBox6.Text))
    End Sub

    ' A custom background chosen before (Table19 'Sfondo', Sfondo.png) shows at the start.
    <Fact>
    Public Sub TheCustomBackgroundShowsAtTheStart()
        DopoPrimoAvvio()
        ' Any previous 'Sfondo' row is removed, so the inserted one is the only one.
        Sql("DELETE FROM Table19 WHERE CODICE='Sfondo'")
        Sql("INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoPersonalizzato','png')")
        ' An unusual 40×30 size lets the background image be recognised by its size alone.
        Using b As New Bitmap(40, 30)
            b.Save(IO.Path.Combine(Folder, "Sfondo.png"), Imaging.ImageFormat.Png)
        End Using
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.Equal(New Size(40, 30), p.BackgroundImage.Size)
               End Sub)
        Assert.False(Shown("Unexpected error"))
    End Sub

    <Fact>
    Public Sub TodaysBirthdaysAreShown()
        DopoPrimoAvvio()
        ' Anna Rossi was born today thirty years ago and must be shown. Luca Verdi's birthday
        ' falls tomorrow and must not be shown.
        Sql("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Anna',?)", Today.AddYears(-30).ToString("yyyy-MM-dd HH:mm:ss"))
        Sql("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Verdi','Luca',?)", Today.AddDays(1).AddYears(-30).ToString("yyyy-MM-dd HH:mm:ss"))
        ' A customer whose birth date is not known comes first.
        Sql("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Bianchi','Sara')")
        Ui.Run(Sub()
                   Avvia()
                   Assert.True(Shown("Rossi Anna"))
                   Assert.False(Shown("Verdi Luca"))
               End Sub)
    End Sub
End Class
