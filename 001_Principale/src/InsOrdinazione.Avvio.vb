Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    'SENZA I DATI SOCIETARI (DatiOrdinazione) L'ORDINAZIONE NON HA INTESTAZIONE
    Private Sub controlloDS()
        ' This only warns; the order can still be made without company data.
        If Conta(objConnection, "SELECT count(*) FROM DatiOrdinazione") = 0 Then
            MsgBox("Prima di emettere un'Ordinazione bisogna inserire i Dati Societari." & Chr(13) & "(Opzioni - Dati Fatture/DDT)", MsgBoxStyle.Exclamation)
        End If
    End Sub

    'NUMERO PROGRESSIVO DELL'ANNO E DATA DI OGGI
    Private Sub numerofattura()
        ' The next number restarts each year. With a highest number of 17 this year, the new order
        ' is 18.
        TextBox1.Text = Conta(objConnection, "SELECT max(Numero) FROM Ordinazioni WHERE Anno=?", Today.Year) + 1
        TextBox2.Text = Today.ToShortDateString
    End Sub

    Private Sub richiedistampa()
        If MsgBox("Stampare l'Ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives 20 rows per page. 20 rows gives Int(1.99) = 1 page, 21 rows gives
            ' Int(2.04) = 2 pages, and 0 rows gives Int(0.99) = 0, which the next line raises to
            ' 1.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            If NumPagine = 0 Then NumPagine = 1
            Dim anteprima As New PrintPreviewDialog
            anteprima.Document = PrintDocument1
            ' An empty printer name in the main window leaves the document's default printer.
            If My.Forms.Principale.TextBox8.Text <> "" Then PrintDocument1.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
            ' Mono's preview leaves its print controller on the document: cleared, this preview draws its pages.
            PrintDocument1.PrintController = Nothing
            anteprima.ShowDialog()
        End If
    End Sub

    'PULISCE LA FORM PER LA PROSSIMA ORDINAZIONE
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        AzzeraTotali(DataGridView2, DataGridView3)
        For Each t As TextBox In New TextBox() {TextBox20, TextBox19, TextBox21, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox18, TextBox8, TextBox9, TextBox22, TextBox23, TextBox13}
            t.Text = ""
        Next
        ' Setting index -1 makes ComboBox1's handler exit early, so no supplier is read while
        ' clearing.
        ComboBox1.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        CheckBox4.Checked = False
        cancellariga()
    End Sub

    Private Sub riempicomboclienti()
        ComboBox1.Items.Clear()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome")
        Dim fornitori As New List(Of Integer)
        While dr.Read()
            ' As in the other supplier lists: "Company (Surname Name)", "Surname Name" or the company.
            If dr(1).ToString <> "" And dr(2).ToString <> "" Then
                ComboBox1.Items.Add(dr(1).ToString & " (" & dr(2).ToString & " " & dr(3).ToString & ")")
            ElseIf dr(1).ToString = "" And dr(2).ToString <> "" Then
                ComboBox1.Items.Add(dr(2).ToString & " " & dr(3).ToString)
            Else
                ComboBox1.Items.Add(dr(1).ToString)
            End If
            fornitori.Add(CInt(dr(0)))
        End While
        dr.Close()
        ' CLIENTE is replaced as a whole, so the old IDs never mix with the new list.
        CLIENTE = fornitori.ToArray()
        objConnection.Close()
    End Sub

    'DESCRIZIONE E PREZZO DELL'ARTICOLO SCELTO (codice esterno, taglia, colore)
    Private Sub AutoRiempiRiga()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Campo1,Campo2 FROM Merce WHERE Campo6=? AND Campo4=? AND Campo3=?", ComboBox5.Text, ComboBox7.Text, ComboBox8.Text)
        ' Only the first matching row is used. With no match, description and price keep their
        ' previous text.
        If dr.Read() Then
            TextBox11.Text = dr(0).ToString
            TextBox12.Text = dr(1).ToString
        End If
        dr.Close()
        objConnection.Close()
    End Sub

    'NUMERO E DATA, FORNITORI, UNITÀ, PAGAMENTI, CODICI, ALIQUOTE; righe dei totali
    Private Sub InsOrdinazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' There are four rows, one per VAT rate from the main window, and one totals row. A rate
        ' text of 10 shows as "10%".
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)
        Dim aliquote() As String = {Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text}
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(1).Value = aliquote(i) & "%"
            ComboBox3.Items.Add(aliquote(i))
        Next
        cancellatutto()
        numerofattura()
        riempicomboclienti()
        Riempi(objConnection, ComboBox2, "SELECT Nome FROM Misura ORDER BY Nome")
        Riempi(objConnection, ComboBox4, "SELECT Nome FROM Pagamento ORDER BY Nome")
        ' Only distinct, non-empty external codes are listed, and these drive the size and colour
        ' lists.
        Riempi(objConnection, ComboBox5, "SELECT DISTINCT Campo6 FROM Merce WHERE Campo6<>'' ORDER BY Campo6")
    End Sub

    'DATI DEL FORNITORE SCELTO
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' SelectedIndex is -1 after cancellatutto or an empty list; indexing CLIENTE then would
        ' fail.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT * FROM Fornitori WHERE ID=?", CLIENTE(ComboBox1.SelectedIndex))
        If dr.Read() Then
            ' Fields are read by column position from SELECT *, so the Fornitori column order must
            ' not change.
            TextBox20.Text = dr(1).ToString
            TextBox19.Text = dr(2).ToString
            TextBox21.Text = dr(3).ToString
            TextBox3.Text = dr(7).ToString
            TextBox4.Text = dr(8).ToString
            TextBox5.Text = dr(9).ToString
            TextBox7.Text = dr(10).ToString
            TextBox18.Text = dr(11).ToString
            TextBox8.Text = dr(17).ToString
            TextBox9.Text = dr(4).ToString
            TextBox22.Text = dr(31).ToString
            ' This keeps the supplier ID of the chosen list item.
            TextBox6.Text = CStr(CLIENTE(ComboBox1.SelectedIndex))
        End If
        dr.Close()
        objConnection.Close()
    End Sub

    'TAGLIE DEL CODICE SCELTO, POI COLORI DELLA TAGLIA
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' A new code invalidates the chosen size's colours, so they are cleared before the sizes
        ' for this code are read.
        ComboBox8.Items.Clear()
        Riempi(objConnection, ComboBox7, "SELECT DISTINCT Campo4 FROM Merce WHERE Campo6=?", ComboBox5.Text)
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Only the colour list depends on the size, so the sizes stay.
        ComboBox8.Items.Clear()
        RiempiColore()
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' Totals are recalculated only when inserisciriga actually added a row, judged by the row
        ' count before and after.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
End Class
