' Computes each merchandise item's stock as of the date in DateTimePicker1 by counting and summing
' rows of the Movimenti table, then appends matching rows from the Merce table to DataGridView1.
' When ComboBox1 names one warehouse, stock is loads plus incoming transfers minus unloads and
' outgoing transfers, all filtered through MAGAZZINO(ComboBox1.SelectedIndex); for "Tutti" it is
' loads minus unloads only. CheckBox17, CheckBox18 and NumericUpDown1 decide which items are
' shown, and Label15 summarises the grid. The shared objConnection is opened on entry and closed
' on exit or on error, and errors are appended to Error.log in the startup folder.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.File

Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are only appended here and nothing in this method clears DataGridView1, so rows already
    ''' in the grid stay and are counted in the Label15 total.
    ''' </summary>
    Private Sub riempilista()
        ' Any runtime error jumps to Errore; the normal path also runs into that label, but
        ' Err.Number is 0 then, so the error block is skipped.
        On Error GoTo Errore
        Dim i As Integer
        Dim elemento As Integer
        ' The connection is opened only if closed, because the same objConnection is shared and is
        ' closed again at the end of this method.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Giorno = DateTime.Today
        Dim DAta As String = Giorno.Month & "/" & Giorno.Day & "/" & Giorno.Year
        ' Access date literals between # signs are read as month/day/year, so the picker value is
        ' written in that order with no leading zeros, e.g. day 5 of month 3 becomes 3/5/ followed
        ' by the year.
        DAta = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        If ComboBox1.Text <> "Tutti" Then
            'Calcolo quanti merci sono state eseguite movimenti addizionale caso per caso 
            Dim sql As String = "SELECT count(*) FROM ( SELECT distinct(Merce) FROM Movimenti WHERE Data<=#" & DAta & "# and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ")"
            ' The count of distinct items whose movements have the selected warehouse in
            ' Magazzino2 sets how many rows the next reader is read for, so both queries must keep
            ' the same filter; items that only appear in Magazzino1 are never listed.
            Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
            Dim oreader As OleDb.OleDbDataReader = cmd.ExecuteReader
            ' count(*) always returns exactly one row, so a single Read is enough.
            oreader.Read()
            Dim totale As Integer = oreader.Item(0)
            oreader.Close()
            If totale > 0 Then
                'estraggo quanti movimenti ci sono stati 
                sql = "SELECT distinct(Merce) FROM Movimenti WHERE DAta<=#" & DAta & "# and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
                Dim oreader1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
                ' carico is reused, first as each row count and finally as the net quantity;
                ' spostato1 and spostato2 are Object, so += on the database values is late-bound.
                Dim carico, caricata, scarico, scaricata As Integer, spostamento1, spostato1, spostamento2, spostato2 As Object
                ' Exactly totale rows are read from oreader1, one per distinct item.
                For i = 0 To totale - 1
                    'per ciascuna merce in magazzino 2
                    oreader1.Read()
                    'conto quanti carichi
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader2 As OleDb.OleDbDataReader = cmd2.ExecuteReader()
                    oreader2.Read()
                    ' Rows are counted before summing because SUM over no rows returns Null, which
                    ' cannot be assigned to the Integer caricata; with no loads it stays 0.
                    carico = oreader2.Item(0)
                    oreader2.Close()
                    caricata = 0
                    If carico > 0 Then
                        'ci sono carichi e quindi calcolo la quantità 
                        sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        oreader3.Read()
                        caricata = oreader3.Item(0)
                        oreader3.Close()
                    End If
                    'conto quanti scarichi
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    Dim cmd4 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader4 As OleDb.OleDbDataReader = cmd4.ExecuteReader()
                    oreader4.Read()
                    ' Same count-then-sum step for unloads, so scaricata stays 0 when there are
                    ' none.
                    scarico = oreader4.Item(0)
                    oreader4.Close()
                    scaricata = 0
                    If scarico > 0 Then
                        'ci sono scarichi e quindi calcolo la quantità 
                        sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        oreader3.Read()
                        scaricata = oreader3.Item(0)
                        oreader3.Close()
                    End If
                    'conto quanti spostamenti da magazzino1 a magazzino2
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    ' Transfers leaving the selected warehouse are those where it is Magazzino1.
                    Dim cmd5 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader5 As OleDb.OleDbDataReader = cmd5.ExecuteReader
                    oreader5.Read()
                    carico = oreader5.Item(0)
                    oreader5.Close()
                    spostato1 = 0
                    If carico > 0 Then
                        'ci sono state spostamenti in uscite e li calcolo 
                        sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        Dim k As Integer
                        ' Exactly carico rows are read and their Quantita added to spostato1;
                        ' spostamento1 only ever holds the last row read.
                        For k = 0 To carico - 1
                            oreader3.Read()
                            spostamento1 = oreader3.Item(0)
                            spostato1 += oreader3.Item(0)
                        Next
                        oreader3.Close()
                    End If
                    ' Transfers arriving at the selected warehouse are those where it is
                    ' Magazzino2.
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    Dim cmd6 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader6 As OleDb.OleDbDataReader = cmd6.ExecuteReader
                    oreader6.Read()
                    carico = oreader6.Item(0)
                    oreader6.Close()
                    spostato2 = 0
                    If carico > 0 Then
                        'ci sono state spostamenti in entrata e li calcolo 
                        sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        Dim k As Integer
                        For k = 0 To carico - 1
                            oreader3.Read()
                            spostamento2 = oreader3.Item(0)
                            spostato2 += oreader3.Item(0)
                        Next
                        oreader3.Close()
                    End If
                    ' Net stock, e.g. loads 10 plus incoming 4, minus unloads 3 and outgoing 2,
                    ' gives 9.
                    carico = (caricata + spostato2) - (scaricata + spostato1)
                    elemento = oreader1.Item(0)
                    ' With neither box checked every item passes (positive or not); CheckBox17
                    ' alone keeps items below NumericUpDown1 or below 1; CheckBox18 alone keeps
                    ' positive items only; both checked shows nothing. E.g. CheckBox17 checked,
                    ' threshold 5: stock 3 is shown, stock 7 is not.
                    If (carico > 0 And CheckBox17.Checked = False) Or (carico < NumericUpDown1.Value And CheckBox17.Checked = True And CheckBox18.Checked = False) Or (carico < 1 And CheckBox18.Checked = False) Then
                        ' One row is appended and then filled through the last index, Rows.Count -
                        ' 1.
                        DataGridView1.Rows.Add(1)
                        ' Grid cells map to Merce fields by position: cell 0 is field 0, cell 1 is
                        ' the computed stock, cells 2 to 13 are fields 1 to 12, cell 14 joins
                        ' fields 13 to 16, cell 15 is field 17, so the table needs at least 18
                        ' fields in this order.
                        sql = "SELECT * FROM Merce WHERE ID=" & elemento
                        Dim cmd7 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader7 As OleDb.OleDbDataReader = cmd7.ExecuteReader
                        oreader7.Read()
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = oreader7.Item(0)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = carico
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = oreader7.Item(1)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = oreader7.Item(2)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = oreader7.Item(3)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = oreader7.Item(4)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = oreader7.Item(5)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = oreader7.Item(6)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = oreader7.Item(7)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = oreader7.Item(8)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(10).Value = oreader7.Item(9)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(11).Value = oreader7.Item(10)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(12).Value = oreader7.Item(11)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(13).Value = oreader7.Item(12)
                        ' The four fields are joined as text with no separator between them.
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(14).Value = oreader7.Item(13) & oreader7.Item(14) & oreader7.Item(15) & oreader7.Item(16)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(15).Value = oreader7.Item(17)
                        oreader7.Close()
                    End If
                Next
                ' The outer reader is closed only after all its rows have been used inside the
                ' loop.
                oreader1.Close()
            End If
        Else
            'Calcolo quanti merci sono state eseguite movimenti per ciascun magazzino
            Dim sql As String = "SELECT count(*) FROM (SELECT DISTINCT(Merce) FROM Movimenti WHERE DAta<=#" & DAta & "#)"
            ' For "Tutti" the distinct items are counted with no warehouse filter, and this count
            ' bounds the loop over the next reader.
            Dim cmd As New OleDb.OleDbCommand(sql, objConnection)
            Dim oreader As OleDb.OleDbDataReader = cmd.ExecuteReader
            oreader.Read()
            Dim totale As Integer = oreader.Item(0)
            oreader.Close()
            If totale > 0 Then
                'estraggo quanti movimenti ci sono stati 
                sql = "SELECT DISTINCT(Merce) FROM Movimenti WHERE DAta<=#" & DAta & "#"
                Dim cmd1 As New OleDb.OleDbCommand(sql, objConnection)
                Dim oreader1 As OleDb.OleDbDataReader = cmd1.ExecuteReader
                Dim carico, caricata, scarico, scaricata As Integer
                For i = 0 To totale - 1
                    'per ciascuna merce
                    oreader1.Read()
                    'conto quanti carichi
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='CARICO'"
                    ' Transfers are not queried in this branch, so each item's stock is only loads
                    ' minus unloads across all warehouses.
                    Dim cmd2 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader2 As OleDb.OleDbDataReader = cmd2.ExecuteReader()
                    oreader2.Read()
                    carico = oreader2.Item(0)
                    oreader2.Close()
                    caricata = 0
                    ' Counting first keeps a Null SUM out of the Integer caricata; with no loads
                    ' it stays 0.
                    If carico > 0 Then
                        'ci sono carichi e quindi calcolo la quantità 
                        sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='CARICO'"
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        oreader3.Read()
                        caricata = oreader3.Item(0)
                        oreader3.Close()
                    End If
                    'conto quanti scarichi
                    sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SCARICO'"
                    Dim cmd4 As New OleDb.OleDbCommand(sql, objConnection)
                    Dim oreader4 As OleDb.OleDbDataReader = cmd4.ExecuteReader()
                    oreader4.Read()
                    scarico = oreader4.Item(0)
                    oreader4.Close()
                    scaricata = 0
                    ' Same guard for unloads: scaricata keeps 0 when the count is 0.
                    If scarico > 0 Then
                        'ci sono scarichi e quindi calcolo la quantità 
                        sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & oreader1.Item(0) & " and DAta<=#" & DAta & "# and Tipologia='SCARICO'"
                        Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader3 As OleDb.OleDbDataReader = cmd3.ExecuteReader
                        oreader3.Read()
                        scaricata = oreader3.Item(0)
                        oreader3.Close()
                    End If
                    ' E.g. loads 12 and unloads 5 give 7.
                    carico = caricata - scaricata
                    elemento = oreader1.Item(0)
                    ' Same display filter as in the single-warehouse branch, applied to the
                    ' all-warehouse stock.
                    If (carico > 0 And CheckBox17.Checked = False) Or (carico < NumericUpDown1.Value And CheckBox17.Checked = True And CheckBox18.Checked = False) Or (carico < 1 And CheckBox18.Checked = False) Then
                        DataGridView1.Rows.Add(1)
                        ' The item is looked up by ID and copied into the new row with the same
                        ' field-to-cell mapping as in the other branch.
                        sql = "SELECT * FROM Merce WHERE ID=" & elemento
                        Dim cmd7 As New OleDb.OleDbCommand(sql, objConnection)
                        Dim oreader7 As OleDb.OleDbDataReader = cmd7.ExecuteReader
                        oreader7.Read()
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = oreader7.Item(0)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = carico
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = oreader7.Item(1)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = oreader7.Item(2)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = oreader7.Item(3)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = oreader7.Item(4)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = oreader7.Item(5)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = oreader7.Item(6)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = oreader7.Item(7)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = oreader7.Item(8)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(10).Value = oreader7.Item(9)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(11).Value = oreader7.Item(10)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(12).Value = oreader7.Item(11)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(13).Value = oreader7.Item(12)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(14).Value = oreader7.Item(13) & oreader7.Item(14) & oreader7.Item(15) & oreader7.Item(16)
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(15).Value = oreader7.Item(17)
                        oreader7.Close()
                    End If
                Next
                oreader1.Close()
            End If
        End If
        ' TOTALE1 adds column 1 of every grid row, e.g. three rows of 2, 5 and 1 give "8 elementi
        ' trovati - Divisi in 3 tipologie".
        Dim TOTALE1 As Integer = 0
        Dim z As Integer
        For z = 0 To DataGridView1.Rows.Count - 1
            TOTALE1 += DataGridView1.Rows(z).Cells(1).Value
        Next
        ' More than one row gives the plural text with the row count, exactly one row the singular
        ' text, and an empty grid "Nessun elemento trovato".
        If DataGridView1.Rows.Count > 1 Then
            Label15.Text = TOTALE1 & " elementi trovati - Divisi in " & DataGridView1.Rows.Count & " tipologie"
        ElseIf DataGridView1.Rows.Count = 1 Then
            Label15.Text = TOTALE1 & " elemento trovato"
        Else
            Label15.Text = "Nessun elemento trovato"
        End If
        ' On the normal path the connection is closed here, before execution runs on into the
        ' Errore label.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
Errore:
        ' Only a real error reaches this block, since Err.Number is 0 on the normal path.
        If (Err.Number <> 0) Then
            ' The connection is closed even if it was already closed or never opened.
            objConnection.Close()
            ' The message shows the error number and the form's Name.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim currentdirectory As String
            currentdirectory = System.Windows.Forms.Application.StartupPath.ToString
            currentdirectory = currentdirectory & "\Error.log"
            ' AppendAllText creates Error.log if it is missing; each entry is one line with
            ' day/month/year, hour:minute, error number, Err.Erl, form name and description.
            AppendAllText(currentdirectory, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the as-of date from going past today; setting Value here raises ValueChanged again,
    ''' but the value is then today, so it stops. This handler does not refill the grid.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Value > Date.Today Then
            DateTimePicker1.Value = Date.Today
        End If
    End Sub

End Class
