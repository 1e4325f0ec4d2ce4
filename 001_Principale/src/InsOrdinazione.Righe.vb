' Builds and edits the line rows of an order: the values typed into the input controls become one
' row of DataGridView1, holding gross amount, discount, VAT rate, total and the ID of the matching
' Merce record. Clicking a row loads its values back into the same controls. aggiornatotali reads
' the last row, so it fits after inserisciriga has added one, and aggiornatotaliMOD reads the
' current row. Both add that row's amounts to the per-rate totals in DataGridView2 and the overall
' totals in DataGridView3. Every database lookup shares one Jet connection, opening it when closed
' and closing it before a normal return.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form is created, so a database path typed into
    ''' Principale.TextBox5 afterwards does not reach this instance.
    ''' </summary>
    Private objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    ''' <summary>
    ''' Set to 1 by inserisciriga when the line's rate is "0".
    ''' </summary>
    Private ARTIVA As Object

    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Adds the amounts of the last row of DataGridView1 to the running totals, so it must run only
    ''' after that row is complete.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Capterr
        Dim AS1Perc As Integer
        Dim IVAINTRIDX As Integer = 0

        AS1Perc = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)
        ' The rate text picks one of the four rows of DataGridView2. A rate matching none of the
        ' four IVA texts leaves the index at 0, so its amounts go to the first row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                IVAINTRIDX = 0
            Case Principale.IVA2.Text
                IVAINTRIDX = 1
            Case Principale.IVA3.Text
                IVAINTRIDX = 2
            Case Principale.IVA4.Text
                IVAINTRIDX = 3
        End Select
        ' The "* 1" turns the cell value into a number, so text such as "5,00" is added and not
        ' joined. Example: gross 20, discount 5 and total 18,30 at the second rate add 20, 5 and
        ' 18,3 to row 1, cells 0, 2 and 3.
        DataGridView2.Rows(IVAINTRIDX).Cells(0).Value = DataGridView2.Rows(IVAINTRIDX).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1
        DataGridView2.Rows(IVAINTRIDX).Cells(2).Value = DataGridView2.Rows(IVAINTRIDX).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(IVAINTRIDX).Cells(3).Value = DataGridView2.Rows(IVAINTRIDX).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
Capterr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Errfile As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(Errfile, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

        Else

        End If

    End Sub

    ''' <summary>
    ''' Same accumulation as aggiornatotali, but from the row under the cursor. It only adds, so
    ''' each call raises the totals by that row's amounts again.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Capterr
        Dim AS1Perc As Integer
        Dim IVAINTRIDX As Integer = 0

        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                IVAINTRIDX = 0
                AS1Perc = Principale.IVA1.Text
            Case Principale.IVA2.Text
                IVAINTRIDX = 1
                AS1Perc = Principale.IVA2.Text
            Case Principale.IVA3.Text
                IVAINTRIDX = 2
                AS1Perc = Principale.IVA3.Text
            Case Principale.IVA4.Text
                IVAINTRIDX = 3
                AS1Perc = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(IVAINTRIDX).Cells(0).Value = DataGridView2.Rows(IVAINTRIDX).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1
        DataGridView2.Rows(IVAINTRIDX).Cells(2).Value = DataGridView2.Rows(IVAINTRIDX).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(IVAINTRIDX).Cells(3).Value = DataGridView2.Rows(IVAINTRIDX).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
Capterr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Errfile As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(Errfile, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Turns the input controls into a new last row of DataGridView1. Cells hold code, price,
    ''' external code, description, quantity, gross, rate, discount, total, quantity to three
    ''' decimals and Merce ID.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Capterr

        'qta pezzi per prodotto * qtà prodotto
        Dim AS1Perc, AS2Perc As Double
        Dim BonusSC1 As Double
        Dim TotDocSC2 As Double

        ' The row is added first, and every following write targets Rows.Count - 1, so no other
        ' row may be added while this runs.
        DataGridView1.Rows.Add(1)
        Dim commiss As String
        ' Exactly one comma means the text already has decimals. Otherwise ",00" is appended to
        ' the stored quantity, so "3" becomes "3,00".
        Dim correzz = Split(TextBox12.Text, ",")
        If UBound(correzz) = 1 Then
            commiss = ""
        Else
            commiss = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        Dim qtadoppiapezzi As Double
        Dim prezzoprocessato As Double
        ' Example: description "Shirt", size "M" and colour "Red" give "Shirt Tg.M Col.Red".
        ' CellClick strips the size and colour part back off.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text + " Tg." + ComboBox7.Text + " Col." + ComboBox8.Text
        ' A failed parse leaves 0, stored as "0,00".
        Double.TryParse(TextBox12.Text, qtadoppiapezzi)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(qtadoppiapezzi, 2, MidpointRounding.AwayFromZero).ToString + commiss
        ' This three-decimal copy is what CellClick loads back into TextBox12 and what the
        ' discount branch reads.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(qtadoppiapezzi, 3, MidpointRounding.AwayFromZero).ToString + commiss


        ' A rate of "0" is stored as the number 0, sets ARTIVA and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        Dim sczero = Split(TextBox14.Text, ",")
        If UBound(sczero) = 1 Then
            commiss = ""
        Else
            commiss = ",00"
        End If
        ' The multiplication turns the discount text into a number before the suffix is joined as
        ' text, so "5" is stored as "5,00". Empty or non-numeric text raises here, and the handler
        ' takes the row added above out again.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * (TextBox14.Text) & commiss

        ' Gross is price times quantity, both still text, converted by the multiplication. Price
        ' 10 and "2,00" give 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        'aggiusta IDM
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(10).Value = RicavaIDMerce(ComboBox5.Text.Replace("'", "''"), ComboBox7.Text.Replace("'", "''"), ComboBox8.Text.Replace("'", "''"))

        ' Gross minus discount gives the taxable amount. The branch below is chosen by Int of the
        ' discount text, which truncates, so a discount such as 0,5 takes the else branch, which
        ' gives the same total.
        AS1Perc = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        'SCONTO 2 IMPONIBILE
        If Int(TextBox14.Text) <> 0 Then


            ' This formula reduces to (quantity * price - discount) * (1 + rate / 100), the same
            ' as the else branch. Here the quantity comes from the three-decimal cell.
            qtadoppiapezzi = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            BonusSC1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            prezzoprocessato = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value


            ' The rate cell holds text or 0, and CInt turns it into the whole percentage used
            ' below.
            Dim AS1IDX As Integer = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)

            ' SCONTO 2 SCRITTO IN CHIARO A PARTIRE DALLO SCONTO 1

            '             SCONTO 1 AUTOMATICO SUPPORTO
            AS1Perc = Math.Round(((qtadoppiapezzi * prezzoprocessato) - BonusSC1), 2, MidpointRounding.AwayFromZero)
            'CALCOLA SPECULARE A SC CON VALORE DIRETTO ARROTONDATO
            AS2Perc = Math.Round(((AS1Perc * AS1IDX) / 100), 2, MidpointRounding.AwayFromZero)

            'SCONTO 2 CALCOLATO SU SCONTO 1 DA SCONTO 1 E APPLICA N SC ARROTONDA
            TotDocSC2 = Math.Round((((qtadoppiapezzi + ((qtadoppiapezzi - (BonusSC1 / prezzoprocessato)) * (AS1IDX / 100))) * prezzoprocessato) - BonusSC1), 2, MidpointRounding.AwayFromZero) 'arrotondato

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TotDocSC2

        Else
            Double.TryParse(TextBox12.Text, qtadoppiapezzi)
            qtadoppiapezzi = Math.Round(qtadoppiapezzi, 3, MidpointRounding.AwayFromZero)
            ' Without a whole-unit discount the total is (price * quantity - discount) * (1 +
            ' rate/100), rounded to 2 decimals. Quantity 2, rate 22, discount 0,50 and price 10
            ' give 23,79.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((qtadoppiapezzi * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * (1 + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100), 2, MidpointRounding.AwayFromZero)
        End If


        ' Leaves before the label, so the handler runs only after an error.
        Exit Sub
Capterr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Errfile As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(Errfile, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            ' The row added at the start is taken out again: it is not a line of the order.
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Returns the ID of the Merce record whose Campo6, Campo4 and Campo3 equal the external code,
    ''' size and colour, or 0 when none does. Callers must pass values with single quotes already
    ''' doubled.
    ''' </summary>
    Function RicavaIDMerce(CodEst As String, Tg As String, Col As String) As Integer
        'apri il bastardo se chiuso
        Dim sSQL1 As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Apro una connessione e un reader
        ' in modo da poter leggere il risultato
        ' della query

        ' Una connessione
        Dim cmd1 As OleDb.OleDbCommand
        ' Un oggetto con cui leggerla
        Dim rd1 As OleDb.OleDbDataReader

        ' Counting first lets the no-match case return 0 without reading an empty result.
        sSQL1 = "SELECT count(*) FROM Merce Where Campo6='" & CodEst & "' AND Campo4='" & Tg & "' AND Campo3='" & Col & "' "
        cmd1 = New OleDbCommand(sSQL1, objConnection)
        rd1 = cmd1.ExecuteReader()
        rd1.Read()

        Dim confrontaID As Integer

        confrontaID = rd1(0)
        rd1.Close()

        ' With several matches, the ID is taken from the first row the reader gives.
        If confrontaID > 0 Then
            sSQL1 = "SELECT ID FROM Merce Where Campo6='" & CodEst & "' AND Campo4='" & Tg & "' AND Campo3='" & Col & "' "
            cmd1 = New OleDbCommand(sSQL1, objConnection)

            rd1 = cmd1.ExecuteReader()
            rd1.Read()

            Dim idfinale = rd1(0)
            rd1.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The value read is converted to Integer by the return type.
            Return idfinale

        Else
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

        ' Reached only when the count was 0.
        Return 0
    End Function

    ''' <summary>
    ''' Clears the price, description, quantity, discount, code and rate inputs. The external code,
    ''' size and colour combos keep their values.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub

    ''' <summary>
    ''' Loads the clicked row back into the input controls and shows Button10. Size and colour are
    ''' taken from the Merce record by the ID in cell 10, not from the description text.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString

            ' Both combos are cleared before the lookups. Colour is looked up only when the size
            ' lookup left a text in ComboBox7; an ID of 0 gives an empty size.
            ComboBox7.SelectedIndex = -1
            ComboBox8.SelectedIndex = -1
            ComboBox7.SelectedItem = ricavaTaglia(CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(10).Value.ToString))
            If ComboBox7.Text <> "" Then
                ComboBox8.SelectedItem = ricavaColore(CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(10).Value.ToString))
            End If


            ' The removed text lacks the leading space added by inserisciriga, so "Shirt Tg.M
            ' Col.Red" comes back as "Shirt " with its trailing space.
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString.Replace("Tg." + ComboBox7.Text + " Col." + ComboBox8.Text, "")
            ' The quantity comes from the three-decimal cell 9, not from cell 4.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Returns Campo4, the field RicavaIDMerce matches against the size, of the Merce record with
    ''' this ID. Returns "" for ID 0 without touching the database, and "" when no record has the
    ''' ID.
    ''' </summary>
    Public Function ricavaTaglia(IDM As Integer) As String
        If IDM = 0 Then
            Return ""
        End If
        'apri il bastardo se chiuso
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Apro una connessione e un reader
        ' in modo da poter leggere il risultato
        ' della query

        ' Una connessione
        Dim cmd As OleDb.OleDbCommand
        ' Un oggetto con cui leggerla
        Dim rd As OleDb.OleDbDataReader
        Dim sSQL As String
        Dim exited As Integer
        ' The ID is numeric, so it goes into the SQL unquoted.
        sSQL = "SELECT count(*) FROM Merce WHERE ID=" & IDM & ""
        cmd = New OleDbCommand(sSQL, objConnection)
        rd = cmd.ExecuteReader()
        rd.Read()


        exited = rd(0)
        rd.Close()

        If exited > 0 Then
            sSQL = "SELECT Campo4 FROM Merce WHERE ID=" & IDM & ""
            cmd = New OleDbCommand(sSQL, objConnection)

            rd = cmd.ExecuteReader()
            rd.Read()

            Dim v4 = rd(0)
            rd.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The connection is closed before returning, as in RicavaIDMerce, so the next lookup
            ' opens it afresh.
            Return v4
        Else
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Return ""

        End If
    End Function

    ''' <summary>
    ''' Returns Campo3, the field RicavaIDMerce matches against the colour, for the Merce record
    ''' with this ID. The ID 0 and no-record cases give "" exactly as in ricavaTaglia.
    ''' </summary>
    Public Function ricavaColore(IDM As Integer) As String
        If IDM = 0 Then
            Return ""
        End If
        'apri il bastardo se chiuso
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Apro una connessione e un reader
        ' in modo da poter leggere il risultato
        ' della query

        ' Una connessione
        Dim cmd As OleDb.OleDbCommand
        ' Un oggetto con cui leggerla
        Dim rd As OleDb.OleDbDataReader
        Dim sSQL As String
        Dim exited As Integer
        Dim v3 As String
        sSQL = "SELECT count(*) FROM Merce WHERE ID=" & IDM & ""
        cmd = New OleDbCommand(sSQL, objConnection)
        rd = cmd.ExecuteReader()
        rd.Read()


        exited = rd(0)
        rd.Close()

        If exited > 0 Then
            sSQL = "SELECT Campo3 FROM Merce WHERE ID=" & IDM & ""
            cmd = New OleDbCommand(sSQL, objConnection)

            rd = cmd.ExecuteReader()
            rd.Read()

            v3 = rd(0)
            rd.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Return v3
        Else
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Return ""

        End If
    End Function

End Class
