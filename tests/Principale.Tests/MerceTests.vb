' Carico Merce and Modifica Merce, opened from the Merce menu.
Public Class MerceTests
    ''' <summary>
    ''' Fornitori gets exactly one supplier, so index 0 of the supplier list used by Carica is
    ''' Tessuti Srl.
    ''' </summary>
    Private Shared Sub Input()
        DopoPrimoAvvio()
        Sql("INSERT INTO Magazzino (Nome) VALUES ('Centrale')")
        Sql("INSERT INTO Fornitori (RagioneSociale) VALUES ('Tessuti Srl')")
    End Sub

    ''' <summary>
    ''' Fills an article with the given size, quantity, colour and barcode, using purchase price
    ''' 10,00 and selling price 25,00, then saves it. The default barcode has 12 digits.
    ''' </summary>
    Private Shared Sub Carica(f As Global.Principale.CaricoMerce, taglia As String, quantita As String, Optional colore As String = "Rosso", Optional codice As String = "800000000012")
        f.TextBox1.Text = codice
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
                   ' The same barcode is loaded in sizes M and L, which must give two separate
                   ' Merce rows.
                   Carica(f, "M", "5")
                   Carica(f, "L", "3")
                   Assert.Equal(2, Messages.Where(Function(m) m = "La merce è stata caricata.").Count)
               End Sub)
        Dim merce = Sql("SELECT ID, Campo4, Campo7, FornitoreNome FROM Merce ORDER BY ID")
        ' Campo4 holds the size and the rows come in load order.
        Assert.Equal({"M", "L"}, merce.Select(Function(r) CStr(r(1))))
        Assert.Equal("Tessuti Srl", merce(0)(3))
        ' Each load writes its own CARICO movement with its quantity: 5 and then 3.
        Assert.Equal({5L, 3L}, Sql("SELECT Quantita FROM Movimenti WHERE Tipologia='CARICO' ORDER BY ID").Select(Function(r) CLng(r(0))))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Materiale")(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Caricata merce: 800000000012%'")(0)(0))

        Ui.Run(Sub()
                   Dim p = Avvia()
                   p.ModificaMerceToolStripMenuItem.PerformClick()
                   Dim f = Forms.ModMerce
                   f.TextBox1.Text = "800000000012"
                   ' Typing the barcode lists both variants without a click.
                   Assert.Equal(2, f.DataGridView1.Rows.Count)
                   ' Row 1 is the L variant, loaded second.
                   Clicca(f.DataGridView1, 1)
                   Assert.Equal("L", f.TextBox6.Text)
                   Assert.Equal("25,00", f.TextBox9.Text)
                   f.TextBox9.Text = "19,90"
                   f.Button1.PerformClick()
                   ' For this 12-digit code the print button opens the UPC barcode form.
                   f.Button3.PerformClick()
                   Assert.True(Forms.CodBarCreatorUPC.Visible)
               End Sub)
        ' The new price is saved only on the L row. The M row keeps 25,00, which shows the update
        ' is limited to the clicked variant.
        Assert.Equal("19,90", Sql("SELECT Campo7 FROM Merce WHERE Campo4='L'")(0)(0))
        Assert.Equal("25,00", Sql("SELECT Campo7 FROM Merce WHERE Campo4='M'")(0)(0))
    End Sub

    ' Carico Merce by internal code: two such articles of the same size and colour keep their own
    ' rows and stock; typing a code again fills the fields and loads onto that article.
    <Fact>
    Public Sub LoadByInternalCodeOntoTheRightArticle()
        Input()
        Ui.Run(Sub()
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   ' Two articles share colour Blu and size M and differ only by internal code.
                   ' Each load writes 2 pieces.
                   For Each codice In {"INT1", "INT2"}
                       f.RadioButton2.Checked = True
                       f.TextBox2.Text = codice
                       f.TextBox3.Text = "Giacca " & codice
                       f.TextBox5.Text = "Blu"
                       f.TextBox6.Text = "M"
                       f.TextBox4.Text = "10,00"
                       f.TextBox9.Text = "30,00"
                       f.TextBox13.Text = "2"
                       f.Button1.PerformClick()
                   Next
                   f.RadioButton2.Checked = True
                   f.TextBox2.Text = "INT1"
                   ' Moving focus away from the code box triggers the lookup of INT1 and fills the
                   ' description.
                   f.ActiveControl = f.TextBox3
                   Assert.Equal("Giacca INT1", f.TextBox3.Text)
                   Assert.True(f.TextBox3.Enabled)
                   ' Only the article with INT1 is listed, even though INT2 matches it on size and
                   ' colour.
                   Assert.Equal(1, f.DataGridView1.Rows.Count)
                   f.TextBox13.Text = "4"
                   Assert.True(f.Button1.Enabled)
                   f.Button1.PerformClick()
               End Sub)
        Dim merce = Sql("SELECT ID, CODINT FROM Merce ORDER BY ID")
        Assert.Equal({"INT1", "INT2"}, merce.Select(Function(r) CStr(r(1))))
        ' INT1 ends with 2 from its first load plus 4 from the second, which makes 6. INT2 keeps
        ' only its own 2.
        Assert.Equal(6L, Sql("SELECT sum(Quantita) FROM Movimenti WHERE Merce=?", merce(0)(0))(0)(0))
        Assert.Equal(2L, Sql("SELECT sum(Quantita) FROM Movimenti WHERE Merce=?", merce(1)(0))(0)(0))
        Assert.Equal(2L, Sql("SELECT count(*) FROM Materiale")(0)(0))
    End Sub

    ' Carico Merce of an existing article by its barcode: its variant chosen in the grid.
    ' Modifica Merce of an article without barcode, after another one: its own values are saved
    ' once; the quantity is not repeated by the next save.
    <Fact>
    Public Sub ChooseAVariantOfAnExistingArticleThenModifyOneWithoutBarcode()
        Input()
        Ui.Run(Sub()
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   ' This barcode has 13 digits, which makes it an EAN-13 article, unlike the
                   ' 12-digit default.
                   Carica(f, "M", "5", codice:="8000000000012")
                   Carica(f, "L", "3", codice:="8000000000012")
                   ' RadioButton2 switches to internal code mode, so SENZA is stored without a
                   ' barcode.
                   f.RadioButton2.Checked = True
                   f.TextBox2.Text = "SENZA"
                   f.TextBox3.Text = "Sciarpa"
                   f.TextBox5.Text = "Verde"
                   f.TextBox6.Text = "U"
                   f.TextBox13.Text = "1"
                   f.Button1.PerformClick()
                   f.RadioButton1.Checked = True
                   f.TextBox1.Text = "8000000000012"
                   Assert.Equal(2, f.DataGridView1.Rows.Count)
                   ' Row 0 is M, the first loaded variant. Loading 7 onto it brings M to 5+7=12
                   ' before the edit below.
                   Clicca(f.DataGridView1, 0)
                   Assert.Equal("M", f.TextBox6.Text)
                   f.TextBox13.Text = "7"
                   f.Button1.PerformClick()

                   Forms.Principale.ModificaMerceToolStripMenuItem.PerformClick()
                   Dim m = Forms.ModMerce
                   m.TextBox1.Text = "8000000000012"
                   Clicca(m.DataGridView1, 0)
                   ' For a 13-digit barcode the print button reads EAN-13.
                   Assert.Equal("Stampa EAN-13", m.Button3.Text)
                   m.TextBox1.Text = "SENZA"
                   ' The article without barcode is chosen after another one was shown. Its own
                   ' description and size must replace the ones left on screen.
                   Clicca(m.DataGridView1, 0)
                   Assert.Equal({"Sciarpa", "U"}, {m.TextBox3.Text, m.TextBox6.Text})
                   m.TextBox9.Text = "15,00"
                   m.Button1.PerformClick()
                   m.TextBox1.Text = "8000000000012"
                   ' After saving SENZA, the M variant is chosen again and given quantity 2.
                   Clicca(m.DataGridView1, 0)
                   m.TextBox13.Text = "2"
                   m.Button1.PerformClick()
                   ' The second save must not add the quantity again, so M ends at 5+7+2=14, not
                   ' 16.
                   m.Button1.PerformClick()
               End Sub)
        Assert.False(Shown("Unexpected error"))
        Assert.Equal(3L, Sql("SELECT count(*) FROM Merce")(0)(0))
        ' LIMIT 2 covers the two barcode variants in ID order: M with 14 and L with 3.
        Assert.Equal({14L, 3L}, Sql("SELECT sum(Quantita) FROM Movimenti GROUP BY Merce ORDER BY Merce LIMIT 2").Select(Function(r) CLng(r(0))))
        Assert.Equal({"Sciarpa", "15,00"}, Sql("SELECT Campo1,Campo7 FROM Merce WHERE CODINT='SENZA'")(0).Select(Function(v) CStr(v)))
        ' The 15,00 typed for SENZA must not reach the M row, which keeps 25,00.
        Assert.Equal("25,00", Sql("SELECT Campo7 FROM Merce WHERE Campo4='M'")(0)(0))
    End Sub

    ' Carico Merce by the barcode of an article with an internal code: the variant clicked in the
    ' grid is the one loaded. A new internal code is looked up once typed, not at each keystroke.
    ' An empty quantity is loaded as 0.
    <Fact>
    Public Sub TheClickedVariantANewCodeTypedThroughAnExistingOneAndAnEmptyQuantity()
        Input()
        Ui.Run(Sub()
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   ' Both sizes share barcode 800000000012 and internal code MAG-01, with 5 pieces
                   ' each.
                   For Each taglia In {"M", "L"}
                       f.TextBox2.Text = "MAG-01"
                       Carica(f, taglia, "5")
                   Next
                   f.TextBox1.Text = "800000000012"
                   ' Row 1 is L, so the 4 pieces go onto L, which reaches 9.
                   Clicca(f.DataGridView1, 1)
                   Assert.Equal("L", f.TextBox6.Text)
                   f.TextBox13.Text = "4"
                   f.Button1.PerformClick()

                   f.TextBox1.Text = "800000000098"
                   f.ActiveControl = f.TextBox2
                   ' Typing MAG-012 one character at a time passes through MAG-01, an existing
                   ' code. Because the lookup runs only when focus leaves the box, that
                   ' intermediate value must not fill the form.
                   For i = 1 To "MAG-012".Length
                       f.TextBox2.Text = "MAG-012".Substring(0, i)
                   Next
                   f.ActiveControl = f.TextBox3
                   ' The new barcode is still in place, which shows MAG-01's data was not loaded
                   ' over it.
                   Assert.Equal("800000000098", f.TextBox1.Text)
                   ' An empty quantity still saves the S article, with a movement of 0.
                   Carica(f, "S", "", codice:="800000000098")
               End Sub)
        Assert.False(Shown("Unexpected error"))
        ' Sums per article in ID order: M 5, L 5+4=9, S 0.
        Assert.Equal({"M 5", "L 9", "S 0"}, Sql("SELECT Campo4, sum(Quantita) FROM Merce JOIN Movimenti ON Merce.ID=Movimenti.Merce GROUP BY Merce.ID ORDER BY Merce.ID").Select(Function(r) r(0) & " " & r(1)))
        Assert.Equal({"800000000012", "800000000012", "800000000098"}, Sql("SELECT CODBAR FROM Merce ORDER BY ID").Select(Function(r) CStr(r(0))))
    End Sub

    ' Modifica Merce: a chosen variant of an EAN-13 article is saved with no quantity given.
    <Fact>
    Public Sub ModifyAPriceWithNoQuantity()
        Input()
        ' Two EAN-13 articles. One has a supplier absent from Fornitori ("Non definito"); the
        ' other has the listed supplier Tessuti Srl.
        Sql("INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo3,Campo4,Campo7,FornitoreNome) VALUES ('8000000000098','','Giacca','Nero','M','29,00','Non definito'),('8000000000111','','Gonna','Blu','S','15,00','Tessuti Srl')")
        Ui.Run(Sub()
                   Avvia().ModificaMerceToolStripMenuItem.PerformClick()
                   Dim f = Forms.ModMerce
                   f.TextBox1.Text = "8000000000111"
                   Clicca(f.DataGridView1, 0)
                   Assert.Equal("Tessuti Srl", f.ComboBox2.Text)
                   f.TextBox1.Text = "8000000000098"
                   ' Typing another code disables saving until a variant is clicked, so nothing is
                   ' saved onto the previous article.
                   Assert.False(f.Button1.Enabled)
                   Clicca(f.DataGridView1, 0)
                   ' A supplier that is not in the list shows as stored, not as the one before.
                   Assert.Equal("Non definito", f.ComboBox2.Text)
                   f.TextBox9.Text = "27,00"
                   ' No supplier given: saved as "Non definito".
                   f.ComboBox2.Text = ""
                   f.Button1.PerformClick()
               End Sub)
        Assert.True(Shown("La merce è stata modificata."))
        Assert.Equal({"27,00", "Non definito"}, Sql("SELECT Campo7,FornitoreNome FROM Merce WHERE CODBAR='8000000000098'")(0).Select(Function(v) CStr(v)))
    End Sub

    ' No warehouse, and the user adds none: nothing can be loaded, and the form still clears.
    <Fact>
    Public Sub WithoutAWarehouseNothingIsLoaded()
        DopoPrimoAvvio()
        Ui.Run(Sub()
                   ' The No answer declines adding a warehouse when the form asks for one.
                   Ui.Answer = MsgBoxResult.No
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   ' Switching to internal code mode and back exercises both input modes without
                   ' any warehouse.
                   f.RadioButton2.Checked = True
                   f.RadioButton1.Checked = True
                   f.TextBox1.Text = "800000000012"
                   f.TextBox13.Text = "5"
                   ' Even with a barcode and a quantity, the save button stays disabled with no
                   ' warehouse.
                   Assert.False(f.Button1.Enabled)
                   f.Button2.PerformClick()
               End Sub)
        Assert.True(Shown("bisogna inserire almeno un magazzino"))
    End Sub

    <Fact>
    Public Sub AnEmptyColourIsRefused()
        Input()
        Ui.Run(Sub()
                   Avvia().CaricoToolStripMenuItem.PerformClick()
                   Dim f = Forms.CaricoMerce
                   Carica(f, "M", "5")
                   ' A colour made of a single space counts as empty, so only the first load is
                   ' saved.
                   Carica(f, "S", "1", " ")
               End Sub)
        Assert.True(Shown("E' necessario indicare il colore."))
        Assert.Equal(1L, Sql("SELECT count(*) FROM Merce")(0)(0))
    End Sub
End Class
