' Carico Merce and Modifica Merce, opened from the Merce menu.
Public Class MerceTests
    Private Shared Sub Input()
        DopoPrimoAvvio()
        Sql("INSERT INTO Magazzino (Nome) VALUES ('Centrale')")
        Sql("INSERT INTO Fornitori (RagioneSociale) VALUES ('Tessuti Srl')")
    End Sub

    Private Shared Sub Carica(f As Global.Principale.CaricoMerce, taglia As String, quantita As String, Optional colore As String = "Rosso")
        f.TextBox1.Text = "800000000012"
        f.TextBox3.Text = "Maglia"
        f.TextBox5.Text = colore
        f.TextBox6.Text = taglia
        f.TextBox4.Text = "10,00"
        f.TextBox9.Text = "25,00"
        f.TextBox13.Text = quantita
        f.ComboBox2.SelectedIndex = 0
        f.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub LoadTwoSizesThenChangeAPrice()
        Input()
        Ui.Run(Sub()
                   Dim p = Avvia()
                   p.CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   Assert.Equal("Centrale", f.ComboBox1.Text)
                   Carica(f, "M", "5")
                   Carica(f, "L", "3")
                   Assert.Equal(2, Messages.Where(Function(m) m = "La merce è stata caricata.").Count)
               End Sub)
        Dim merce = Sql("SELECT ID, Campo4, Campo7, FornitoreNome FROM Merce ORDER BY ID")
        Assert.Equal({"M", "L"}, merce.Select(Function(r) CStr(r(1))))
        Assert.Equal("Tessuti Srl", merce(0)(3))
        Assert.Equal({5L, 3L}, Sql("SELECT Quantita FROM Movimenti WHERE Tipologia='CARICO' ORDER BY ID").Select(Function(r) CLng(r(0))))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Materiale")(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Caricata merce: 800000000012%'")(0)(0))

        Ui.Run(Sub()
                   Dim p = Avvia()
                   p.ModificaMerceToolStripMenuItem.PerformClick()
                   Dim f = Forms.ModMerce
                   f.TextBox1.Text = "800000000012"
                   Assert.Equal(2, f.DataGridView1.Rows.Count)
                   Clicca(f.DataGridView1, 1)
                   Assert.Equal("L", f.TextBox6.Text)
                   Assert.Equal("25,00", f.TextBox9.Text)
                   f.TextBox9.Text = "19,90"
                   f.Button1.PerformClick()
                   f.Button3.PerformClick()
                   Assert.True(Forms.CodBarCreator.Visible)
               End Sub)
        Assert.Equal("19,90", Sql("SELECT Campo7 FROM Merce WHERE Campo4='L'")(0)(0))
        Assert.Equal("25,00", Sql("SELECT Campo7 FROM Merce WHERE Campo4='M'")(0)(0))
    End Sub

    <Fact>
    Public Sub AnEmptyColourIsRefused()
        Input()
        Ui.Run(Sub()
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   Carica(f, "M", "5")
                   Carica(f, "S", "1", " ")
               End Sub)
        Assert.True(Shown("E' necessario indicare il colore."))
        Assert.Equal(1L, Sql("SELECT count(*) FROM Merce")(0)(0))
    End Sub
End Class
