' Ordinazioni > Nuova Ordinazione and Revisione Ordinazione.
Public Class OrdinazioniTests
    Private Shared Sub Input()
        DopoPrimoAvvio()
        ' One supplier, located in Prato, so index 0 of the supplier combo fills the city box with
        ' Prato.
        Sql("INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,CF,Città,Via,N,CAP,Stato,Piva,Provincia) VALUES ('Tessuti Srl','Rossi','Mario','RSS','Prato','Roma','5','59100','Italia','999','PO')")
        ' Campo6 holds the codes EXT1 and EXT2 that Riga picks. Campo2 holds the unit prices 10,00
        ' and 12,50.
        Sql("INSERT INTO Merce (CODBAR,Campo1,Campo2,Campo3,Campo4,Campo6) VALUES ('1','Maglia','10,00','Rosso','M','EXT1'),('2','Gonna','12,50','Blu','S','EXT2')")
        Sql("INSERT INTO Misura (Nome) VALUES ('pz')")
        Sql("INSERT INTO Pagamento (Nome) VALUES ('Bonifico'),('Contanti')")
        Sql("INSERT INTO DatiOrdinazione (Nome,Via,N,CAP,Citta,Provincia,Piva,CF,Reg,Logo) VALUES ('Boutique Srl','Corso','1','00100','Roma','RM','123','BTQ','','')")
    End Sub

    ''' <summary>
    ''' Adds one order line with unit pz and VAT 22, using the article chosen by its code, size and
    ''' colour, plus the given quantity and discount.
    ''' </summary>
    Private Shared Sub Riga(f As Global.Principale.InsOrdinazione, codice As String, taglia As String, colore As String, quantita As String, Optional sconto As String = "0")
        f.ComboBox2.Text = "pz"
        f.TextBox10.Text = quantita
        f.ComboBox5.SelectedItem = codice
        f.ComboBox7.SelectedItem = taglia
        f.ComboBox8.SelectedItem = colore
        f.ComboBox3.Text = "22"
        f.TextBox14.Text = sconto
        f.Button5.PerformClick()
    End Sub

    <Fact>
    Public Sub IssueTwoOrdersThenReviseOne()
        Input()
        Dim pagine = 0
        Ui.Run(Sub()
                   Avvia().NuovaOrdinazioneToolStripMenuItem.PerformClick()
                   Dim f = Forms.InsOrdinazione
                   AddHandler f.PrintDocument1.PrintPage, Sub() pagine += 1
                   ' The first order number is 1 and the date box shows today.
                   Assert.Equal("1", f.TextBox1.Text)
                   Assert.Equal(Today.ToShortDateString, f.TextBox2.Text)
                   ' Issuing with no supplier and no lines is refused with a message.
                   f.Button2.PerformClick()
                   Assert.True(Shown("Dati insufficienti per emettere l'Ordinazione"))
                   For ordine = 1 To 2
                       f.ComboBox1.SelectedIndex = 0
                       Assert.Equal("Prato", f.TextBox3.Text)
                       f.ComboBox4.SelectedItem = "Bonifico"
                       ' CheckBox2 is checked only for the second order.
                       f.CheckBox2.Checked = (ordine = 2)
                       Riga(f, "EXT1", "M", "Rosso", "2")
                       Assert.Equal("Maglia", f.TextBox11.Text)
                       Riga(f, "EXT2", "S", "Blu", "1")
                       ' 2 x 10,00 + 1 x 12,50 = 32,50, and adding 22% VAT gives 39,65.
                       Assert.Equal(39.65, CDbl(f.DataGridView3.Rows(0).Cells(1).Value), 2)
                       f.Button2.PerformClick()
                   Next
                   ' After two issued orders, the next number is 3 and the line grid has been
                   ' emptied.
                   Assert.Equal("3", f.TextBox1.Text)
                   Assert.Equal(0, f.DataGridView1.Rows.Count)
                   ' A discount below one unit comes off the line's amount: (2 x 10,00 - 0,50) + 22%.
                   Riga(f, "EXT1", "M", "Rosso", "2", "0,50")
                   ' (20,00 - 0,50) x 1,22 = 23,79.
                   Assert.Equal(23.79, CDbl(f.DataGridView1.Rows(0).Cells(8).Value), 2)
                   ' A line that can't be made (no discount) is not left in the grid.
                   Riga(f, "EXT2", "S", "Blu", "1", "")
                   ' The line with an empty discount is not added, so only the first line remains.
                   Assert.Equal(1, f.DataGridView1.Rows.Count)
               End Sub)
        Assert.True(Shown("Ordinazione emessa"))
        ' The second order's preview, opened in the same window, shows its page too.
        Assert.Equal({"Anteprima", "Anteprima"}, Messages.Where(Function(m) m.Contains("pagina") Or m = "Anteprima"))
        ' One page is counted per order, because the handler was attached once to the same form
        ' for both previews.
        Assert.Equal(2, pagine)
        Assert.Equal({1L, 2L}, Sql("SELECT Numero FROM Ordinazioni ORDER BY Numero").Select(Function(r) CLng(r(0))))
        ' Each of the two orders stores its two lines, which gives 4.
        Assert.Equal(4L, Sql("SELECT count(*) FROM ContenutoOrdinazione")(0)(0))
        Assert.Equal({"Tessuti Srl", "Tessuti Srl"}, Sql("SELECT RagSociale FROM ClienteOrdinazione").Select(Function(r) CStr(r(0))))
        Assert.Equal(2L, Sql("SELECT count(*) FROM IntestazioneOrdinazione WHERE Nome='Boutique Srl'")(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM IvaOrdinazioni")(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Table01")(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM MerceOrdinata")(0)(0))
        Assert.Equal(1L, Sql("SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Emessa Ordinazione N°2%'")(0)(0))
        ' The unit price comes from the article's Campo2, 12,50, not from a computed amount.
        Assert.Equal(12.5, CDbl(Sql("SELECT PrezzoUni FROM ContenutoOrdinazione WHERE Descrizione LIKE 'Gonna%'")(0)(0)))

        Ui.Run(Sub()
                   Avvia().ModificaOrdinazioneToolStripMenuItem.PerformClick()
                   Dim f = Forms.RevOrdinazione
                   f.ComboBox1.SelectedIndex = 0
                   f.ComboBox9.SelectedIndex = 0
                   ' The revision form finds order 1 through its combos and loads its supplier,
                   ' payment and two lines.
                   f.ComboBox7.SelectedItem = "1"
                   Assert.Equal("Tessuti Srl", f.TextBox20.Text)
                   Assert.Equal("Bonifico", f.ComboBox4.Text)
                   Assert.Equal(2, f.DataGridView1.Rows.Count)
                   ' The loaded lines give back the same total as when the order was issued.
                   Assert.Equal(39.65, CDbl(f.DataGridView3.Rows(0).Cells(1).Value), 2)
                   f.ComboBox4.Text = "Contanti"
                   f.TextBox23.Text = "Consegna entro maggio"
                   f.Button6.PerformClick()
                   AddHandler f.PrintDocument1.PrintPage, Sub() pagine += 1
                   ' The counter is reset after the issuing run so that only this revision's
                   ' preview pages are counted.
                   pagine = 0
                   f.Button2.PerformClick()
               End Sub)
        Assert.True(Shown("Ordinazione modificata"))
        Assert.False(Shown("Unexpected error"))
        Assert.Equal(1, pagine)
        Assert.Equal({"Contanti", "Consegna entro maggio"}, Sql("SELECT Pagamento,Validita FROM Ordinazioni WHERE Numero=1")(0).Select(Function(v) CStr(v)))
        Assert.Equal("Bonifico", Sql("SELECT Pagamento FROM Ordinazioni WHERE Numero=2")(0)(0))
        ' Saving the revision does not duplicate the order's lines: the count stays at 4.
        Assert.Equal(4L, Sql("SELECT count(*) FROM ContenutoOrdinazione")(0)(0))
    End Sub
End Class
