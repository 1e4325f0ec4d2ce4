Imports System.Data.OleDb

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides Button2 so that DaDDTaFattura is reachable only after caricadatifattura shows it again
    ''' for a loaded note.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        ' AzzeraTotali writes rows 0–3 and row 0, so these grids must already have four rows and
        ' one row.
        AzzeraTotali(DataGridView2, DataGridView3)
        cancelladaticliente()
        Button2.Visible = False
    End Sub

    Private Sub cancelladaticliente()
        For Each t As TextBox In New TextBox() {TextBox20, TextBox19, TextBox21, TextBox3, TextBox4, TextBox5, TextBox7, TextBox18, TextBox8, TextBox9, TextBox22, TextBox23}
            t.Text = ""
        Next
    End Sub

    'ELENCO CLIENTI PER LA SCELTA DEL DDT; la connessione resta aperta per chi legge il DDT
    Private Sub ComboBoxClienti(ByVal n As Integer)
        riempicomboclienti()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
    End Sub

    'CLIENTE SCELTO NELL'ELENCO E INTESTAZIONE REGISTRATA NEL DDT
    Private Sub riempicampicliente()
        ' CLIENTE is indexed by the combo position. With no selection, TextBox6 keeps its previous
        ' text.
        If ComboBox8.SelectedIndex >= 0 Then TextBox6.Text = CStr(CLIENTE(ComboBox8.SelectedIndex))
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Intestazione FROM ClienteDDT INNER JOIN DDT ON DDT.ID=ClienteDDT.Fattura WHERE DDT.Numero=? AND DDT.Anno=?", CInt(ComboBox7.Text), CInt(ComboBox1.Text))
        ' An Intestazione of "R" selects RadioButton1. Any other value, or no matching row,
        ' selects RadioButton2.
        If dr.Read() AndAlso dr(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dr.Close()
    End Sub

    'RIGHE DEL DDT E TOTALI PER ALIQUOTA (righe di DataGridView2 = IVA1..IVA4 del DDT)
    Private Sub riempirighefattura()
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT Un,Quantità,CODICE,Descrizione,PrezzoUni,AliquotaIVA,Sconto FROM ContenutoDDT INNER JOIN DDT ON DDT.ID=ContenutoDDT.Fattura WHERE DDT.Numero=? AND DDT.Anno=? ORDER BY ContenutoDDT.ID", CInt(ComboBox7.Text), CInt(ComboBox1.Text))
        While dr.Read()
            ' The rate is stored as a fraction and the discount is an amount: quantity 2, price
            ' 10, rate 0.2 and discount 5 give 20, 20 %, 15 net and 18 gross.
            Dim imponibile As Double = CDbl(dr(1)) * CDbl(dr(4))
            Dim aliquota As Double = Math.Round(CDbl(dr(5)) * 100, 2)
            Dim netto As Double = imponibile - CDbl(dr(6))
            Dim totale As Double = netto + netto * aliquota / 100
            DataGridView1.Rows.Add(dr(0).ToString, dr(1).ToString, dr(2).ToString, dr(3).ToString, dr(4).ToString, imponibile, aliquota, dr(6).ToString, totale)
            ' The rounded rate picks the DataGridView2 row. A rate that matches none of
            ' FIVA1–FIVA4 is totalled in row 0.
            Dim riga As Integer = Array.IndexOf(New Integer() {FIVA1, FIVA2, FIVA3, FIVA4}, CInt(aliquota))
            If riga < 0 Then riga = 0
            SommaTotali(DataGridView2, DataGridView3, riga, imponibile, CDbl(dr(6)), totale)
        End While
        dr.Close()
    End Sub

    'ELENCO DEI DDT DELL'ANNO SCELTO
    Private Sub riempiGRIGLIAfatture()
        ' Val turns non-numeric year text into 0, which lists nothing.
        Dim dr As OleDbDataReader = Leggi(objConnection, "SELECT DDT.Anno,DDT.Mese,DDT.Giorno,DDT.Numero,ClienteDDT.RagSociale,ClienteDDT.Cognome,ClienteDDT.Nome FROM DDT INNER JOIN ClienteDDT ON DDT.ID=ClienteDDT.Fattura WHERE DDT.Anno=? ORDER BY DDT.Numero", CInt(Val(ComboBox10.Text)))
        While dr.Read()
            ' Trim strips only the ends, so missing RagSociale or Nome parts leave no outer
            ' spaces.
            DataGridView4.Rows.Add(dr(0), dr(1), dr(2), dr(3), Trim(dr(4).ToString & " " & dr(5).ToString & " " & dr(6).ToString))
        End While
        dr.Close()
        ' Unlike ComboBoxClienti, this closes the connection once the list is filled.
        objConnection.Close()
    End Sub

    'ANNI DEI DDT (scelta del DDT e elenco), CLIENTI, CODICI; righe dei totali
    Private Sub VisualDDT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The rows are added before cancellafattura, which writes into them.
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)
        cancellafattura()
        riempianni()
        ' The list filter offers the same years that riempianni loaded into ComboBox1.
        For Each anno In ComboBox1.Items
            ComboBox10.Items.Add(anno)
        Next
        riempicomboclienti()
        riempiMisura()
        riempiPagamento()
        riempicodici()
    End Sub

    'ANNO SCELTO: I SUOI MESI
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A new year empties and disables the number list until a month is chosen, then clears the
        ' shown note.
        ComboBox7.Items.Clear()
        ComboBox7.Enabled = False
        riempimesi()
        cancellafattura()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        DaDDTaFattura()
    End Sub
End Class
