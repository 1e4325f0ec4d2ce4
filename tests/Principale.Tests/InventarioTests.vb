' Magazzino > Inventario: stock per warehouse and for all from the Movimenti loads, unloads and moves.
Public Class InventarioTests
    ''' <summary>
    ''' Formats a day offset from today at midnight, so every movement falls at the start of its day
    ''' and each date-based listing below either includes or excludes it as a whole day.
    ''' </summary>
    Private Shared Function Giorno(giorni As Integer) As String
        Return Today.AddDays(giorni).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' Two warehouses and three articles, with movements from day -10 to day -1. Today's stock:
    ''' Maglia has 10 loaded, 3 unloaded and 2 moved from Centrale to Negozio, which leaves 5 in
    ''' Centrale and 2 in Negozio. Gonna has 4 loaded in Negozio. Sciarpa has 1 loaded and 1
    ''' unloaded in Centrale, which leaves 0.
    ''' </summary>
    Private Shared Sub Input()
        DopoPrimoAvvio()
        Sql("INSERT INTO Magazzino (ID,Nome) VALUES (1,'Centrale'),(2,'Negozio')")
        Sql("INSERT INTO DatiFatture (Nome,Via,N,CAP,Citta,Provincia,Piva) VALUES ('Boutique Srl','Roma','1','00100','Roma','RM','01234567890')")
        Sql("INSERT INTO Merce (ID,CODBAR,Campo1,Campo2) VALUES (1,'111','Maglia','10,00'),(2,'222','Gonna','20,00'),(3,'333','Sciarpa','5,00')")
        Sql("INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES " &
            "(1,?,'CARICO',10,1,1),(1,?,'SCARICO',3,1,1),(1,?,'SPOSTAMENTO',2,1,2),(2,?,'CARICO',4,2,2),(3,?,'CARICO',1,1,1),(3,?,'SCARICO',1,1,1)",
            Giorno(-10), Giorno(-5), Giorno(-2), Giorno(-1), Giorno(-10), Giorno(-9))
    End Sub

    ' Articles (description) and quantities listed for a warehouse and a date.
    Private Shared Function Lista(f As Global.Principale.InventarioMagazzini, magazzino As String, giorni As Integer) As String
        ' Warehouse and date are set before the search button is pressed; the grid is refilled
        ' from these two values.
        f.ComboBox1.Text = magazzino
        f.DateTimePicker1.Value = Today.AddDays(giorni)
        f.Button1.PerformClick()
        ' Each row is rendered as "description=quantity", taken from cells 4 and 1, in grid order.
        ' The assertions therefore check both the content and the order of the rows.
        Return String.Join(" ", f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(4).Value & "=" & r.Cells(1).Value))
    End Function

    <Fact>
    Public Sub StockPerWarehouseAndForAllThenPrint()
        Input()
        ' An article without a purchase price is listed as such in the printed total.
        Sql("UPDATE Merce SET Campo2='' WHERE ID=3")
        Dim pagine = 0
        Ui.Run(Sub()
                   Avvia().InventarioMagazzinoToolStripMenuItem.PerformClick()
                   Dim f = Forms.InventarioMagazzini
                   Assert.Equal({"Tutti", "Centrale", "Negozio"}, f.ComboBox1.Items.Cast(Of String))
                   ' Centrale loses the 2 Maglia moved to Negozio, so 10-3-2=5. Sciarpa stays
                   ' listed at 0.
                   Assert.Equal("Maglia=5 Sciarpa=0", Lista(f, "Centrale", 0))
                   Assert.Equal("Maglia=2 Gonna=4", Lista(f, "Negozio", 0))
                   ' For all warehouses a move between two of them cancels out, so Maglia is
                   ' 10-3=7.
                   Assert.Equal("Maglia=7 Gonna=4 Sciarpa=0", Lista(f, "Tutti", 0))
                   ' At day -3 the move on day -2 is not counted yet, so Centrale still holds
                   ' 10-3=7 Maglia.
                   Assert.Equal("Maglia=7 Sciarpa=0", Lista(f, "Centrale", -3))
                   ' At day -10 only the two loads of that day count: Maglia 10 and Sciarpa 1. The
                   ' unload on day -9 and the Gonna load on day -1 come later.
                   Assert.Equal("Maglia=10 Sciarpa=1", Lista(f, "Tutti", -10))
                   ' 11 equals the rows listed by the five calls above (2+2+3+2+2).
                   Assert.StartsWith("11 elementi trovati", f.Label15.Text)
                   ' A date after today is expected to be brought back to today.
                   f.DateTimePicker1.Value = Today.AddDays(5)
                   Assert.Equal(Today, f.DateTimePicker1.Value.Date)
                   ' The grid is filled again at today's date so the printout has rows to print.
                   Lista(f, "Tutti", 0)
                   ' Counts the pages the print preview renders, so the test can check that
                   ' something was actually laid out.
                   AddHandler f.PrintDocument1.PrintPage, Sub() pagine += 1
                   f.Button2.PerformClick()
               End Sub)
        Assert.True(Shown("Anteprima"))
        Assert.False(Shown("Unexpected error"))
        Assert.True(pagine > 0)
    End Sub

    ' Without company data (no DatiFatture row) the print warns once and shows the rows, no header.
    <Fact>
    Public Sub PrintWithoutCompanyData()
        Input()
        ' Removing the company row makes the header data unavailable for the print run.
        Sql("DELETE FROM DatiFatture")
        Ui.Run(Sub()
                   Avvia().InventarioMagazzinoToolStripMenuItem.PerformClick()
                   Dim f = Forms.InventarioMagazzini
                   Lista(f, "Tutti", 0)
                   f.Button2.PerformClick()
               End Sub)
        ' Only one warning is expected for the whole print, even if the preview renders several
        ' pages.
        Assert.Equal(1, Messages.Where(Function(m) m.StartsWith("Impossibile Stampare l'intestazione.")).Count)
        Assert.True(Shown("Anteprima"))
    End Sub

    <Fact>
    Public Sub FiltersBelowAQuantityAndOnlyInStock()
        Input()
        Ui.Run(Sub()
                   Avvia().InventarioMagazzinoToolStripMenuItem.PerformClick()
                   Dim f = Forms.InventarioMagazzini
                   ' With this box checked, articles at zero stock are left out, so Sciarpa (0)
                   ' disappears from the Tutti list.
                   f.CheckBox18.Checked = True
                   Assert.Equal("Maglia=7 Gonna=4", Lista(f, "Tutti", 0))
                   f.CheckBox18.Checked = False
                   f.CheckBox17.Checked = True
                   ' Only quantities below 5 are kept: Gonna 4 and Sciarpa 0 pass, while Maglia 7
                   ' is excluded.
                   f.NumericUpDown1.Value = 5
                   Assert.Equal("Gonna=4 Sciarpa=0", Lista(f, "Tutti", 0))
               End Sub)
    End Sub
End Class
