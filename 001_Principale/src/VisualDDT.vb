' Lets the user look up delivery notes (DDT) and their suppliers in an Access database reached
' through the Jet OLE DB provider, and preview them for printing. Each loader opens the shared
' connection if it is closed, runs a count query, then reads exactly that many rows into a combo
' box, and closes the connection again. Supplier IDs are kept in an array that runs parallel to
' the supplier combo, so the supplier list must be loaded before the supplier's details are read.
' Any runtime error in the loaders shows a message box and appends a line to Error.log in the
' startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built when the form is created, from the database path in Principale.TextBox5, so that text
    ''' must already be set by then. Every loader opens the connection only if it is closed and
    ''' closes it at the end, so the connection is not left open between calls.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Index i holds the Fornitori ID of ComboBox8 item i; riempicomboclienti fills both in the
    ''' same order, and riempidaticlienti relies on that match.
    ''' </summary>
    Dim CLIENTE() As Integer         'ID fornitore                                - tabella:Fornitori
    ''' <summary>
    ''' Set by Button7 just before the preview opens.
    ''' </summary>
    Dim NumeroRighe As Integer       'Stampa del DDT-> numero righe
    Dim NumPagine As Integer         'Stampa del DDT-> numero pagine
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    ''' <summary>
    ''' Filled by riempiiva as whole numbers from the four values shown in ComboBox3.
    ''' </summary>
    Dim FIVA1 As Integer, FIVA2 As Integer, FIVA3 As Integer, FIVA4 As Integer  'aliquote IVA

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Counts the distinct years in DDT first, then reads that many years into ComboBox1; with no
    ''' years the combo is disabled and shows a notice instead.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo err_Renamed
        Dim CmdConta As OleDb.OleDbCommand, strSQL As String, NumAnniPresenti As Integer, MyDR As OleDb.OleDbDataReader
        Dim objCmd As New OleDb.OleDbCommand

        '*******ANNO DEL DDT********
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        ' The derived table is there because Jet SQL has no COUNT(DISTINCT ...); the outer count
        ' counts the rows of the distinct list.
        strSQL = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"
        CmdConta = New OleDb.OleDbCommand(strSQL, objConnection)
        MyDR = CmdConta.ExecuteReader()
        MyDR.Read()
        NumAnniPresenti = CInt(MyDR.Item(0))
        MyDR.Close()
        ComboBox1.Items.Clear()
        If NumAnniPresenti <> 0 Then
            strSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"
            Dim objCmd2 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim objDR As OleDb.OleDbDataReader = objCmd2.ExecuteReader()
            ' The loop reads as many rows as the count returned (a count of 3 adds three years),
            ' so it depends on both queries seeing the same rows.
            For i As Integer = 0 To (NumAnniPresenti - 1)
                objDR.Read()
                ComboBox1.Items.Add(objDR.Item(0))
            Next i
            objDR.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo fine
' Reached only through On Error; it shows the error number and appends day/month/year,
' hour:minute, number, Erl and description to Error.log beside the executable.
err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            ' fine senza errori
        End If
fine:
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern: it loads every CodInterno from Materiale into ComboBox5, which
    ''' is cleared first, so an empty table leaves the combo empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo err_Renamed
        Dim objCmd3 As OleDb.OleDbCommand, strSQL3 As String, MyDR3 As OleDb.OleDbDataReader, NumBancheDati3 As Integer
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'conteggio
        strSQL3 = "SELECT count(*) FROM Materiale"
        objCmd3 = New OleDb.OleDbCommand(strSQL3, objConnection)
        MyDR3 = objCmd3.ExecuteReader
        MyDR3.Read()
        NumBancheDati3 = CInt(MyDR3.Item(0))      'risultato del count; numero di elementi nella BD
        MyDR3.Close()
        If NumBancheDati3 > 0 Then
            'conteggio ok-> carica combobox su FORM
            strSQL3 = "SELECT CodInterno FROM Materiale"
            Dim objCmd4 As New OleDb.OleDbCommand(strSQL3, objConnection)
            Dim objDR As OleDb.OleDbDataReader = objCmd4.ExecuteReader()

            For i As Integer = 0 To (NumBancheDati3 - 1)
                objDR.Read()
                ComboBox5.Items.Add(objDR.Item(0))
            Next i
            objDR.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo fine
err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            ' fine senza errori
        End If
fine:
    End Sub


    ''' <summary>
    ''' Adds the four values to ComboBox3 in the order given and keeps their integer forms. CInt
    ''' rounds half to even, so 10.5 becomes 10 and 22 stays 22. A value that is not numeric raises
    ''' an error that goes back to the caller, because this method has no handler.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox8 and CLIENTE together from Fornitori, ordered by RagioneSociale, Cognome
    ''' and Nome, so item i and CLIENTE(i) always refer to the same supplier.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo err_Renamed
        Dim objCmd3 As OleDb.OleDbCommand, strSQL3 As String, MyDR3 As OleDb.OleDbDataReader, NumBancheDati3 As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strSQL3 = "SELECT count(*) FROM Fornitori"
        objCmd3 = New OleDb.OleDbCommand(strSQL3, objConnection)
        MyDR3 = objCmd3.ExecuteReader
        MyDR3.Read()
        NumBancheDati3 = CInt(MyDR3.Item(0))      'risultato del count; numero di elementi nella BD
        MyDR3.Close()
        If NumBancheDati3 > 0 Then
            ' Sized from the count, so the loop below writes one ID per slot. ReDim without
            ' Preserve drops the IDs of any earlier load.
            ReDim CLIENTE(NumBancheDati3 - 1)
            'conteggio ok-> carica combobox8 su FORM
            strSQL3 = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmd4 As New OleDb.OleDbCommand(strSQL3, objConnection)
            Dim objDR As OleDb.OleDbDataReader = objCmd4.ExecuteReader()
            For i As Integer = 0 To (NumBancheDati3 - 1)
                objDR.Read()
                ' Chooses the label. Company X with surname Y and name Z gives "X (Y Z)". With no
                ' company it gives "Y Z". With no surname it gives just "X".
                If objDR.Item(1).ToString <> "" And objDR.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDR.Item(1).ToString & " (" & objDR.Item(2).ToString & " " & objDR.Item(3).ToString & ")")
                ElseIf objDR.Item(1).ToString = "" And objDR.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDR.Item(2).ToString & " " & objDR.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objDR.Item(1).ToString)
                End If
                CLIENTE(i) = CInt(objDR.Item(0))
            Next i
            objDR.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo fine
err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            ' fine senza errori
        End If
fine:
    End Sub

    ''' <summary>
    ''' Needs a supplier selected in ComboBox8 and a numeric DDT number and year in ComboBox7 and
    ''' ComboBox1. If there is no selection, index -1 or text that is not numeric raises an error,
    ''' and the handler catches it. Three queries run in turn: the supplier record, the DDT ID for
    ''' that number and year, and the heading type stored for that ID.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo err_Renamed
        'DAI NUMERI PROGRESSIVI DELLE FATTURE ARRIVA ALL'ID DELLA FATTURA PER LETTURA DATI CAPO FATTURA
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String, objCmd As OleDb.OleDbCommand, MyDR As OleDb.OleDbDataReader
        Dim objCmd2, objCmd3 As OleDb.OleDbCommand, strSQL2, strSQL3 As String, MyDR2, MyDR3 As OleDb.OleDbDataReader, FAT As Integer
        '******INTESTAZIONE DEL FORNITORE********
        strSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCmd = New OleDb.OleDbCommand(strSQL, objConnection)
        MyDR = objCmd.ExecuteReader()       'ESEGUI LA QUERY
        MyDR.Read()
        ' The fields are read by column position (1, 2, 3, 7 to 11, 17, 4, 31), so this depends on
        ' the column order of the Fornitori table.
        TextBox20.Text = MyDR.Item(1).ToString
        TextBox19.Text = MyDR.Item(2).ToString
        TextBox21.Text = MyDR.Item(3).ToString
        TextBox3.Text = MyDR.Item(7).ToString
        TextBox4.Text = MyDR.Item(8).ToString
        TextBox5.Text = MyDR.Item(9).ToString
        TextBox7.Text = MyDR.Item(10).ToString
        TextBox18.Text = MyDR.Item(11).ToString
        TextBox8.Text = MyDR.Item(17).ToString
        TextBox9.Text = MyDR.Item(4).ToString
        ' Shows the ID from CLIENTE rather than a column of the record.
        TextBox6.Text = CStr(CLIENTE(ComboBox8.SelectedIndex))
        TextBox22.Text = MyDR.Item(31).ToString
        MyDR.Close()
        '*******CODICE CONSEGNA********

        strSQL2 = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        objCmd2 = New OleDb.OleDbCommand(strSQL2, objConnection)          'assegna comando SQL per lettura ID
        ' OleDb matches the ? placeholders by position, so the number must be added before the
        ' year.
        objCmd2.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCmd2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        MyDR2 = objCmd2.ExecuteReader   'ESEGUI LA QUERY
        MyDR2.Read()
        FAT = CInt(MyDR2.Item(0))        'leggi ID
        MyDR2.Close()

        strSQL3 = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & FAT & ""
        objCmd3 = New OleDb.OleDbCommand(strSQL3, objConnection)          'assegna comando SQL per lettura intestazione
        MyDR3 = objCmd3.ExecuteReader   'ESEGUI LA QUERY
        MyDR3.Read()
        ' Only "R" selects RadioButton1; any other value, including an empty one, selects
        ' RadioButton2.
        If MyDR3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        MyDR3.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo fine
err_Renamed:
        If Err.Number <> 0 Then
            ' Closes the connection here because the error may have come after it was opened.
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            ' fine senza errori
        End If
fine:
    End Sub

    ''' <summary>
    ''' Works out the page count at 20 rows per page, then opens a fresh preview of PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then    'controlla se ci sono righe
            ' An empty grid still counts as one page, with no rows.
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' The 0.01 keeps exact multiples of 20 on their own page count. With 20 rows, Int(1 +
            ' 1 - 0.01) = 1; with 21, Int(1 + 1.05 - 0.01) = 2; with 40, Int(2.99) = 2.
            NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))   '20 righe per pagina
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog      'se fanno più stampe
        PrintPreviewDialog1.Document = PrintDocument1
        ' Uses the printer name from the main form when one is set; if it is empty, the document
        ' keeps its current printer settings.
        If My.Forms.Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
        ' Mono's preview leaves its print controller on the document: cleared, this preview draws its pages.
        PrintDocument1.PrintController = Nothing
        ' Modal: the call returns only when the preview is closed.
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
