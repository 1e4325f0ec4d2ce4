Imports System.Data.OleDb

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    'SALVA L'ORDINAZIONE REVISIONATA (anno ComboBox1, numero ComboBox7): testata, fornitore, righe
    Private Sub emettifattura()
        ' The order's ID is looked up from its number in ComboBox7 and its year in ComboBox1.
        ' Every later statement keys on this value. CInt throws if either text is not numeric.
        Dim idOrdinazione As Integer = Conta(objConnection, "SELECT ID FROM Ordinazioni WHERE Numero=? AND Anno=?", CInt(ComboBox7.Text), CInt(ComboBox1.Text))
        ' OleDb binds "?" placeholders by position, so the values follow the column order in the
        ' SET list, and the ID comes last for the WHERE.
        Esegui(objConnection, "UPDATE Ordinazioni SET Pagamento=?,ST=?,SIN=?,SIM=?,ARTIVA=?,Validita=? WHERE ID=?", ComboBox4.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text, ComboBox6.Text, TextBox23.Text, idOrdinazione)
        ' The text boxes are passed in the same order in which ComboBox7_SelectedIndexChanged
        ' fills them from this table. A save therefore writes each field back to the column it was
        ' read from.
        Esegui(objConnection, "UPDATE ClienteOrdinazione SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=? WHERE Fattura=?", TextBox20.Text, TextBox19.Text, TextBox21.Text, TextBox4.Text, TextBox5.Text, TextBox7.Text, TextBox3.Text, TextBox8.Text, TextBox9.Text, TextBox18.Text, TextBox22.Text, idOrdinazione)
        ' The lines are replaced rather than updated. All stored rows for the order are deleted,
        ' and then every grid row is inserted again, so added, removed and reordered grid rows all
        ' reach the table.
        Esegui(objConnection, "DELETE FROM ContenutoOrdinazione WHERE Fattura=?", idOrdinazione)
        For riga As Integer = 0 To DataGridView1.RowCount - 1
            Dim c = DataGridView1.Rows(riga).Cells
            ' Grid columns 5 (amount) and 8 (total) are not stored, because loading recomputes
            ' them. The rate cell holds a percentage, so it is divided by 100: 22 is stored as
            ' 0.22, the inverse of the ×100 done on load. If IDMerce is Nothing, 0 is written.
            Esegui(objConnection, "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce) VALUES (?,?,?,?,?,?,?,?,?,?)",
                   idOrdinazione, c(3).Value, c(0).Value, c(1).Value, c(4).Value, (c(6).Value / 100).ToString, c(7).Value, c(2).Value, c(9).Value, If(c(10).Value, 0))
        Next
        ' CampoA3 is compared with the ID as a string.
        Esegui(objConnection, "UPDATE Table01 SET CampoA4=? WHERE CampoA3=?", TextBox23.Text, CStr(idOrdinazione))
        ' Hours and minutes are not zero-padded, so 9:05 is logged as "9:5". The user name is
        ' taken from the main form.
        Esegui(objConnection, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", Today, Now.Hour & ":" & Now.Minute, "Modificata Ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text, My.Forms.Principale.TextBox6.Text)
        objConnection.Close()
    End Sub

    'ANNI DELLE ORDINAZIONI; righe dei totali
    Private Sub RevOrdinazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grids get four VAT rows and one totals row before cancellafattura runs, because it
        ' resets totals in exactly those rows.
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)
        cancellafattura()
        Riempi(objConnection, ComboBox1, "SELECT DISTINCT Anno FROM Ordinazioni ORDER BY Anno")
        Riempi(objConnection, ComboBox4, "SELECT Nome FROM Pagamento ORDER BY Nome")
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A new year invalidates the chosen number, so the number list and the shown order are
        ' cleared before the months are reloaded.
        ComboBox7.Items.Clear()
        cancellafattura()
        Riempi(objConnection, ComboBox9, "SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=? ORDER BY Mese", CInt(ComboBox1.Text))
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        cancellafattura()
        Riempi(objConnection, ComboBox7, "SELECT Numero FROM Ordinazioni WHERE Anno=? AND Mese=? ORDER BY Numero", CInt(ComboBox1.Text), CInt(ComboBox9.Text))
    End Sub

    'L'ORDINAZIONE SCELTA: testata, fornitore, aliquote, righe e totali
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        cancellafattura()
        ' The result of Read is not checked, so a year and number with no row make dr(0) throw.
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT ID,Giorno,Pagamento,ST,SIN,SIM,Validita FROM Ordinazioni WHERE Anno=? AND Numero=?", CInt(ComboBox1.Text), CInt(ComboBox7.Text))
        dr.Read()
        Dim idOrdinazione As Integer = dr(0)
        GIORNO = dr(1)
        ComboBox4.Text = dr(2).ToString
        TextBox15.Text = dr(3).ToString
        TextBox16.Text = dr(4).ToString
        TextBox17.Text = dr(5).ToString
        TextBox23.Text = dr(6).ToString
        dr.Close()
        dr = Leggi(objConnection, "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia FROM ClienteOrdinazione WHERE Fattura=?", idOrdinazione)
        If dr.Read() Then
            ' The array order matches the SELECT column order, so box i receives column i.
            Dim caselle() As TextBox = {TextBox20, TextBox19, TextBox21, TextBox4, TextBox5, TextBox7, TextBox3, TextBox8, TextBox9, TextBox18, TextBox22}
            For i As Integer = 0 To caselle.Length - 1
                caselle(i).Text = dr(i).ToString
            Next
        End If
        dr.Close()
        dr = Leggi(objConnection, "SELECT IVA1,IVA2,IVA3,IVA4 FROM IvaOrdinazioni WHERE IDFattura=?", idOrdinazione)
        If dr.Read() Then
            ' If the order has no IvaOrdinazioni row, the FIVA fields keep whatever values they
            ' already held.
            FIVA1 = dr(0) : FIVA2 = dr(1) : FIVA3 = dr(2) : FIVA4 = dr(3)
        End If
        dr.Close()
        Dim aliquote() As Integer = {FIVA1, FIVA2, FIVA3, FIVA4}
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(1).Value = aliquote(i) & "%"
        Next
        dr = Leggi(objConnection, "SELECT Un,Quantità,CODICE,Descrizione,PrezzoUni,AliquotaIVA,Sconto,Prez3,IDMerce FROM ContenutoOrdinazione WHERE Fattura=? ORDER BY ID", idOrdinazione)
        While dr.Read()
            ' Example: quantity 2 at price 10 gives an amount of 20. A stored rate of 0.22 becomes
            ' 22. A discount of 5 is subtracted as an amount, giving 15. The total is 15 +
            ' 15×22/100 = 18.30, rounded to two places with halves away from zero.
            Dim importo As Double = CDbl(dr(1)) * CDbl(dr(4))
            Dim aliquota As Integer = CInt(CDbl(dr(5)) * 100)
            Dim netto As Double = importo - CDbl(dr(6))
            Dim totale As Double = Math.Round(netto + netto * aliquota / 100, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows.Add(dr(0).ToString, dr(1), dr(2).ToString, dr(3).ToString, dr(4), importo, aliquota, dr(6), totale, dr(7), dr(8))
            ' IndexOf returns -1 for a rate not among the four. Math.Max turns that into 0, so
            ' such lines are added to the first VAT row.
            Dim riga As Integer = Math.Max(0, Array.IndexOf(aliquote, aliquota))
            SommaTotali(DataGridView2, DataGridView3, riga, importo, CDbl(dr(6)), totale)
        End While
        dr.Close()
        objConnection.Close()
        ' The preview button appears only once an order has been loaded.
        Button2.Visible = True
    End Sub

    'ANTEPRIMA DI STAMPA DELL'ORDINAZIONE
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        NumeroRighe = DataGridView1.Rows.Count
        ' Twenty rows fit on a page. With 20 rows, Int(1 + 0.99) gives 1 page; with 21 rows, Int(1
        ' + 1.04) gives 2. With 0 rows the result is 0, and Math.Max raises it to 1.
        NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
        Dim anteprima As New PrintPreviewDialog With {.Document = PrintDocument1}
        ' A printer name set on the main form overrides the default printer. When it is empty, the
        ' default is kept.
        If My.Forms.Principale.TextBox8.Text <> "" Then PrintDocument1.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
        ' Mono's preview leaves its print controller on the document: cleared, this preview draws its pages.
        PrintDocument1.PrintController = Nothing
        anteprima.ShowDialog()
    End Sub
End Class
