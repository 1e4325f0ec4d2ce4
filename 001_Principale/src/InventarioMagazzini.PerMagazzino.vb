' Fills the inventory grid of the InventarioMagazzini form from Table20 over the shared
' objConnection, either one row per distinct CODICE or every row of the warehouse picked in
' ComboBox1. NUOVORIEMPI builds its queries from CheckBox17, CheckBox18 and the NumericUpDown1
' threshold. It copies chosen columns into DataGridView1, then totals column 1 into the Label15
' summary. MAGAZZINO maps each ComboBox1 position to the CampoN2 value used as the warehouse
' filter, so its entries must line up with the combo's items. Any runtime error jumps to one
' handler that closes the connection, shows a message and appends to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    Dim MAGAZZINO() As Integer

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Clears and refills DataGridView1, so it can be called again after any filter change. The
    ''' "Tutti" branch runs one query per code, while the warehouse branch runs a single filtered
    ''' query.
    ''' </summary>
    Private Sub NUOVORIEMPI()
        On Error GoTo ERRORI
        Dim numeromagazzini As Integer
        ' Untyped buffer holding the distinct CODICE values between the listing query and the
        ' per-code queries, with room for 500001 codes.
        Dim NUOVOCODICE(500000)
        Dim SQLQuery As String
        Dim params As String
        Dim params2 As String
        params = ""
        params2 = ""

        DataGridView1.Rows.Clear()

        ' params2 is appended to the warehouse queries and keeps only rows whose own CampoN1 is
        ' below the threshold, for example " AND CampoN1<10 " when NumericUpDown1 is 10.
        If CheckBox17.Checked Then 'SE VUOI SOLO MERCE IN QUANTITà MINIMA
            params = " WHERE SUM(CampoN1)<" & NumericUpDown1.Value & " "
            params2 = " AND CampoN1<" & NumericUpDown1.Value & " "

        Else
            params = ""
            params2 = ""

        End If

        ' The connection is opened only when closed, and the end of the method closes it again.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If ComboBox1.Text = "Tutti" Then
            ' This count sets how many codes the following loop reads, so it must match the row
            ' count of the DISTINCT listing below.
            SQLQuery = "SELECT Count(*) FROM (SELECT distinct(CODICE) FROM Table20)"
            Dim cmd3 As New OleDb.OleDbCommand(SQLQuery, objConnection)
            Dim readerResults3 As OleDb.OleDbDataReader
            readerResults3 = cmd3.ExecuteReader()

            readerResults3.Read()
            numeromagazzini = readerResults3(0)
            readerResults3.Close()


            If numeromagazzini > 0 Then
                SQLQuery = "SELECT distinct(CODICE) FROM Table20"
                Dim cmd5 As New OleDb.OleDbCommand(SQLQuery, objConnection)
                Dim readerResults5 As OleDb.OleDbDataReader
                readerResults5 = cmd5.ExecuteReader()
                For i = 0 To numeromagazzini - 1
                    readerResults5.Read()
                    NUOVOCODICE(i) = readerResults5(0)
                Next
                readerResults5.Close()


                ' For each code the first matching row supplies the descriptive columns, and a
                ' second query supplies the total CampoN1 over all rows of that code.
                For i = 0 To numeromagazzini - 1
                    SQLQuery = "SELECT * FROM Table20 WHERE CODICE=?"
                    Dim cmd As New OleDb.OleDbCommand(SQLQuery, objConnection)
                    cmd.Parameters.AddWithValue("?", NUOVOCODICE(i))
                    Dim readerResults As OleDb.OleDbDataReader

                    'Execute Reader Over Our Data Query
                    readerResults = cmd.ExecuteReader()
                    readerResults.Read()

                    SQLQuery = "SELECT sum(CampoN1) FROM Table20 WHERE CODICE=?"
                    Dim cmd2 As New OleDb.OleDbCommand(SQLQuery, objConnection)
                    cmd2.Parameters.AddWithValue("?", NUOVOCODICE(i))
                    Dim readerResults2 As OleDb.OleDbDataReader
                    readerResults2 = cmd2.ExecuteReader()
                    readerResults2.Read()

                    ' Each check box acts only when ticked. With CheckBox17 on, the code's total
                    ' must be below NumericUpDown1. With CheckBox18 on, the total must not be
                    ' zero. For example, with a threshold of 10 and both boxes ticked, a total of
                    ' 4 is shown and a total of 0 is skipped.
                    If ((Not CheckBox17.Checked) Or ((readerResults2(0) < NumericUpDown1.Value) And (CheckBox17.Checked))) And ((Not CheckBox18.Checked) Or ((readerResults2(0) <> 0) And (CheckBox18.Checked))) Then

                        ' Rows are addressed through RowCount - 1 because filtered codes leave no
                        ' row, so the loop index does not match the grid position.
                        DataGridView1.Rows.Add(1)
                        DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = readerResults(0)
                        DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = readerResults2(0)
                        DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = readerResults(2)
                        DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = readerResults(3)
                        DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = readerResults(4)
                        DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = readerResults(22)
                        DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = readerResults(5)
                        DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = readerResults(6)
                        DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = readerResults(7)
                        DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = readerResults(8)
                        DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = readerResults(23)
                        DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = readerResults(9)
                        DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = readerResults(10)
                        DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = readerResults(11)
                        ' Cell 14 joins fields 35 to 38 of the row into one text value.
                        DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = readerResults(35) & readerResults(36) & readerResults(37) & readerResults(38)
                        DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = readerResults(12)
                        readerResults.Close()
                        readerResults2.Close()

                    Else
                        readerResults.Close()
                        readerResults2.Close()
                    End If
                Next
                ' Codes can exist yet all be filtered out, so an empty grid gets its own message
                ' here.
                If DataGridView1.RowCount = 0 Then MsgBox("Nessuna merce in magazzino.", vbInformation)
            Else
                MsgBox("Nessuna merce in magazzino.", vbInformation)
            End If
        Else

            If CheckBox18.Checked Then 'SE VUOI SOLO MAGLIE CON CONTENUTO
                ' The count uses exactly the same WHERE clause as the SELECT * below, so the loop
                ' reads as many rows as the query returns. For example, with CampoN2 value 3, a
                ' threshold of 10 and both boxes ticked, it becomes WHERE CampoN2=3 AND CampoN1<10
                ' AND CampoN1>0.
                SQLQuery = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & params2 & " AND CampoN1>0"

            Else
                SQLQuery = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & params2
            End If
            Dim cmd3 As New OleDb.OleDbCommand(SQLQuery, objConnection)
            Dim readerResults3 As OleDb.OleDbDataReader
            readerResults3 = cmd3.ExecuteReader()

            readerResults3.Read()
            numeromagazzini = readerResults3(0)
            readerResults3.Close()

            If numeromagazzini > 0 Then
                If CheckBox18.Checked Then 'SE VUOI SOLO MAGLIE CON CONTENUTO
                    SQLQuery = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & params2 & " AND CampoN1>0"
                Else
                    SQLQuery = "SELECT * FROM Table20 WHERE CampoN2=" & MAGAZZINO(ComboBox1.SelectedIndex) & params2
                End If
                Dim cmd4 As New OleDb.OleDbCommand(SQLQuery, objConnection)
                Dim readerResults4 As OleDb.OleDbDataReader
                readerResults4 = cmd4.ExecuteReader()

                For i = 0 To numeromagazzini - 1
                    readerResults4.Read()
                    DataGridView1.Rows.Add(1)
                    ' Rows(i) lines up with the loop index because the grid was cleared at the
                    ' start and every row read is added. Cell 1 here takes field 25 of the row,
                    ' not a sum.
                    DataGridView1.Rows(i).Cells(0).Value = readerResults4(0)
                    DataGridView1.Rows(i).Cells(1).Value = readerResults4(25)
                    DataGridView1.Rows(i).Cells(2).Value = readerResults4(2)
                    DataGridView1.Rows(i).Cells(3).Value = readerResults4(3)
                    DataGridView1.Rows(i).Cells(4).Value = readerResults4(4)
                    DataGridView1.Rows(i).Cells(5).Value = readerResults4(22)
                    DataGridView1.Rows(i).Cells(6).Value = readerResults4(5)
                    DataGridView1.Rows(i).Cells(7).Value = readerResults4(6)
                    DataGridView1.Rows(i).Cells(8).Value = readerResults4(7)
                    DataGridView1.Rows(i).Cells(9).Value = readerResults4(8)
                    DataGridView1.Rows(i).Cells(10).Value = readerResults4(23)
                    DataGridView1.Rows(i).Cells(11).Value = readerResults4(9)
                    DataGridView1.Rows(i).Cells(12).Value = readerResults4(10)
                    DataGridView1.Rows(i).Cells(13).Value = readerResults4(11)
                    DataGridView1.Rows(i).Cells(14).Value = readerResults4(35) & readerResults4(36) & readerResults4(37) & readerResults4(38)
                    DataGridView1.Rows(i).Cells(15).Value = readerResults4(12)
                Next
                readerResults4.Close()
            Else
                MsgBox("Nessuna merce in magazzino.", vbInformation)
            End If
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Dim qta As Integer
        qta = 0

        ' Column 1 holds the per-code total in the "Tutti" branch and field 25 in the warehouse
        ' branch, and the label text adds these up.
        For jk = 0 To DataGridView1.Rows.Count - 1
            qta = qta + DataGridView1.Rows(jk).Cells(1).Value
        Next
        ' The wording depends on the number of codes or matching rows counted earlier, not on the
        ' rows shown. So three codes with totals 5, 0 and 2, with CheckBox18 ticked, give "7
        ' elementi trovati - Divisi in 2 tipologie".
        If numeromagazzini > 1 Then
            Label15.Text = qta & " elementi trovati - Divisi in " & DataGridView1.Rows.Count & " tipologie"
        ElseIf numeromagazzini = 1 Then
            Label15.Text = DataGridView1.Rows.Count & " elemento trovato"
        Else
            Label15.Text = "Nessun elemento trovato"
        End If
' Normal execution also falls through to this label, so the Err.Number test keeps the handler from
' firing on success.
ERRORI:
        If Err.Number <> 0 Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            Dim percorsoerrore As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application folder, with
            ' day/month/year, hour:minute, the error number, the Erl value, the form name and the
            ' description.
            File.AppendAllText(percorsoerrore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid before controllocheck runs.
    ''' </summary>
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
        controllocheck()

    End Sub
End Class
