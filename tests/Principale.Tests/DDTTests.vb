' Fatturazione/DDT > DDT > Lista: a DDT chosen by year, month and number.
Public Class DDTTests
    ''' <summary>
    ''' Seeds two 2026 DDTs with their clients, lines and rates, which name the DDT by its ID in
    ''' Fattura or IDFattura, plus one row each in DatiDDT, Misura and Table02.
    ''' </summary>
    Private Shared Sub Input()
        DopoPrimoAvvio()
        ' DDT 1 is number 1 of month 3 and DDT 2 is number 2 of month 4, the year, month and
        ' number Scegli chooses them by.
        Sql("INSERT INTO DDT (ID,Numero,Anno,Mese,Giorno,Pagamento,ST,SIN,SIM,nota01) VALUES (1,1,2026,3,5,'Contanti','0','0','0','Nota A'),(2,2,2026,4,1,'Bonifico','0','0','0','Nota B')")
        ' Client 2 has an empty RagSociale and no Piva, so only Cognome and Nome identify it in
        ' the list checked further down.
        Sql("INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES " &
            "(1,'Alfa Srl','Bianchi','Paolo','Verdi','3','20100','Milano','111','BNC','Italia','MI','R'),(2,'','Neri','Sara','Po','9','10100','Torino','','NRS','Italia','TO','CN')")
        Sql("INSERT INTO DatiDDT (Nome,Via,N,CAP,Citta,Provincia,Piva,CF,Reg,Logo) VALUES ('Boutique Srl','Corso','1','00100','Roma','RM','123','BTQ','','')")
        Sql("INSERT INTO Misura (Nome) VALUES ('pz')")
        ' Both DDTs get the rates 0, 4, 10 and 22 in this order, and the rate grids below are read
        ' by row index in that order: row 1 is 4%, row 2 is 10% and row 3 is 22%.
        Sql("INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22),(2,0,4,10,22)")
        ' AliquotaIVA holds the rate as a fraction and Sconto an amount off the line, so Gonna
        ' counts as 1 × 30 − 5 = 25 in DDT 1's total.
        Sql("INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES " &
            "(1,'Maglia','pz',2,10,0.22,0,'M1'),(1,'Gonna','pz',1,30,0.22,5,'G1'),(2,'Sciarpa','pz',3,5,0.1,0,'S1'),(2,'Cappello','pz',1,8,0.04,0,'C1')")
        ' Data01 gets today's date as yyyy-MM-dd HH:mm:ss text for the ? placeholder, not as a
        ' Date value.
        Sql("INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES ('1','Vendita','Franco','Sede','Vettore',?)", Today.ToString("yyyy-MM-dd HH:mm:ss"))
    End Sub

    ''' <summary>
    ''' The values are boxed Integers, so they only select anything if the combo boxes hold Integer
    ''' items equal to them.
    ''' </summary>
    Private Shared Sub Scegli(f As Global.Principale.VisualDDT, mese As Integer, numero As Integer)
        f.ComboBox1.SelectedItem = 2026
        f.ComboBox9.SelectedItem = mese
        f.ComboBox7.SelectedItem = numero
    End Sub

    <Fact>
    Public Sub ChooseEachDDTPreviewItAndMakeAnInvoice()
        Input()
        Dim pagine = 0
        Ui.Run(Sub()
                   Avvia().ListaToolStripMenuItem.PerformClick()
                   Dim f = Forms.VisualDDT
                   Scegli(f, 3, 1)
                   ' Client 1's ClienteDDT fields are expected in the header once DDT 1 is chosen.
                   Assert.Equal({"Alfa Srl", "Bianchi", "Paolo", "Verdi", "3", "20100", "Milano"}, {f.TextBox20.Text, f.TextBox19.Text, f.TextBox21.Text, f.TextBox4.Text, f.TextBox5.Text, f.TextBox7.Text, f.TextBox3.Text})
                   Assert.Equal({"Italia", "111", "BNC"}, {f.TextBox18.Text, f.TextBox8.Text, f.TextBox9.Text})
                   Assert.Equal("Contanti", f.ComboBox4.Text)
                   ' These four come from Table02's CampoA2 to CampoA5, not from the DDT row.
                   Assert.Equal({"Vendita", "Franco", "Sede", "Vettore"}, {f.TextBox23.Text, f.TextBox26.Text, f.TextBox25.Text, f.TextBox24.Text})
                   Assert.Equal({"Maglia", "Gonna"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)))
                   ' DDT 1's total: 2 × 10 × 1.22 = 24.4 plus (30 − 5) × 1.22 = 30.5 gives 54.9,
                   ' checked to two decimals.
                   Assert.Equal(54.9, CDbl(f.DataGridView3.Rows(0).Cells(1).Value), 2)
                   ' The 22% row expects 50.0, the undiscounted 20 + 30, not the 45 the total is
                   ' built on.
                   Assert.Equal(50.0, CDbl(f.DataGridView2.Rows(3).Cells(0).Value), 2)
                   ' 3 x 10,00 with 20,00 off is a line to add, whichever field is filled last.
                   f.TextBox11.Text = "Giacca"
                   f.TextBox10.Text = "3"
                   f.TextBox12.Text = "10"
                   f.TextBox14.Text = "20"
                   f.ComboBox2.SelectedIndex = 0
                   f.ComboBox3.SelectedIndex = 1
                   Assert.True(f.Button5.Enabled)
                   ' DDT 2 is chosen while the Giacca line is only typed in and not added.
                   Scegli(f, 4, 2)
                   Assert.Equal({"Neri", "Sara", "Torino"}, {f.TextBox19.Text, f.TextBox21.Text, f.TextBox3.Text})
                   ' Only DDT 2's own two lines are listed: the typed Giacca line did not become a
                   ' row when the DDT changed.
                   Assert.Equal(2, f.DataGridView1.Rows.Count)
                   ' DDT 2's total: 3 × 5 × 1.10 = 16.5 plus 8 × 1.04 = 8.32 gives 24.82.
                   Assert.Equal(24.82, CDbl(f.DataGridView3.Rows(0).Cells(1).Value), 2)
                   f.ComboBox10.SelectedItem = 2026
                   ' An empty RagSociale leaves no blank in the name cell, so DDT 2 reads "Neri
                   ' Sara".
                   Assert.Equal({"1 Alfa Srl Bianchi Paolo", "2 Neri Sara"}, f.DataGridView4.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value & " " & r.Cells(4).Value))
                   ' PrintPage fires once per printed page, so pagine counts the pages that
                   ' Button7 and Button2 lead to; exactly one is expected at the end.
                   AddHandler f.PrintDocument1.PrintPage, Sub() pagine += 1
                   f.Button7.PerformClick()
                   f.Button2.PerformClick()
                   ' The invoice form must carry DDT 2, the one chosen last, with its client and
                   ' both of its lines.
                   Dim fattura = Forms.InsFattura
                   Assert.True(fattura.Visible)
                   Assert.Equal("Neri", fattura.TextBox19.Text)
                   Assert.Equal(2, fattura.DataGridView1.Rows.Count)
                   ' Totals by rate: 4% and 10% rows, then the whole.
                   Assert.Equal({8.0, 15.0}, {CDbl(fattura.DataGridView2.Rows(1).Cells(0).Value), CDbl(fattura.DataGridView2.Rows(2).Cells(0).Value)})
                   ' The invoice total must match DDT 2's 24.82.
                   Assert.Equal(24.82, CDbl(fattura.DataGridView3.Rows(0).Cells(1).Value), 2)
               End Sub)
        ' These checks run only after Ui.Run has returned.
        Assert.True(Shown("Anteprima"))
        Assert.False(Shown("Unexpected error"))
        Assert.Equal(1, pagine)
    End Sub
End Class
