Imports PrincipaleForms = Principale.My.MyProject

' Principale's start: first run, trial, first administrator, and the branches the start rests on.
Public Class StartTests
    Private Shared Function Avvia() As Global.Principale.Principale
        Dim p = PrincipaleForms.Forms.Principale
        p.Show()
        WaitUntil(Function() False, 2)
        Return p
    End Function

    <Fact>
    Public Sub FirstStartCreatesTheAdministratorAndUnlocksTheMenus()
        FreshDatabase()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   Assert.True(Shown("Per prima cosa inserire i dati dell'Utente Amministratore"))
                   Dim u = PrincipaleForms.Forms.InsUtente
                   Assert.True(u.Visible)
                   u.TextBox1.Text = "mario"
                   u.TextBox3.Text = "segreta"
                   u.TextBox4.Text = "segreta"
                   u.Button1.PerformClick()
                   Assert.True(WaitUntil(Function() p.MerceToolStripMenuItem.Enabled))
                   Assert.Equal("mario", p.TextBox6.Text)
               End Sub)
        Assert.Equal(1L, Sql("SELECT count(*) FROM Utente WHERE Nome='mario' AND Ruolo='Amministratore' AND Attivo='SI'")(0)(0))
        Assert.Equal(-1L, Sql("SELECT Licenza FROM DatiSoftware WHERE ID=0")(0)(0))
        Assert.Equal(1L, Sql("SELECT count(*) FROM DatiHardware WHERE ID=0")(0)(0))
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
