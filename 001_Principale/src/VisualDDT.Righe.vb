' Handles entry of document rows on the form. ComboBox2 and ComboBox4 are filled from the Nome
' columns of the Misura and Pagamento tables. The numeric text boxes accept only digits and a
' comma, and every change to an input re-checks whether Button5 may add a row. Pressing Button5
' appends a row to DataGridView1 and computes its line total, net amount and amount with the rate
' applied. That last row is then added into per-rate totals in DataGridView2 and grand totals in
' DataGridView3. ARTIVA is the one flag shared between adding rows and choosing a rate, and errors
' are shown and appended to Error.log.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' inserisciriga sets this to 1 when a row with rate "Esente" is added.
    ''' ComboBox3_SelectedIndexChanged hides the exemption controls only while it still compares
    ''' equal to 0, so after the first exempt row they stay visible.
    ''' </summary>
    Dim ARTIVA As Object

    ''' <summary>
    ''' ComboBox2 holds Misura names (cell 0), TextBox10 the quantity (cell 1), TextBox12 the unit
    ''' amount (cell 4), TextBox14 the amount subtracted from the line total (cell 7), ComboBox3 the
    ''' rate (cell 6) and ComboBox4 Pagamento names.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Button3 is enabled unconditionally here, and Button5_Click later checks it. Button6 is
    ''' enabled only when the grid already holds rows and a payment is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        Call riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the customer data through the same riempidaticlienti call used when ComboBox1
    ''' changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Call riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 in two steps: a count query, then that many reads from a second query. On
    ''' success execution falls through to the errore label with Err.Number at 0, so the logging
    ''' block is skipped.
    ''' </summary>
    Private Sub riempiMisura()
        'riempe la combo
        On Error GoTo errore
        ComboBox2.Items.Clear()

        ' The connection is opened only if it is closed, and it is closed again after both
        ' queries.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd, cmd1 As OleDbCommand
        Dim reader, reader1 As OleDbDataReader
        Dim n As Integer
        Dim sql As String

        ' The count fixes how many rows the loop reads. If it is 0, the second query is never run
        ' and the combo stays empty.
        sql = "SELECT count(*) FROM Misura "
        cmd = New OleDbCommand(sql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        n = CInt(reader(0))
        reader.Close()

        If n > 0 Then
            sql = "SELECT Nome FROM Misura "
            cmd = New OleDbCommand(sql, objConnection)
            reader = cmd.ExecuteReader()
            For i As Integer = 0 To n - 1 Step 1
                reader.Read()
                ComboBox2.Items.Add(reader(0))
            Next i
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On failure the connection is closed and a message shows the error number and form name. A line
' with day/month/year, hour:minute, error number, Erl and description is then appended to
' Error.log in the startup folder.
errore:
        If Err.Number Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath() & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same count-then-read pattern as riempiMisura to fill ComboBox4 from Pagamento. A
    ''' choice in ComboBox4 is required before Button6 can be enabled.
    ''' </summary>
    Private Sub riempiPagamento()
        'riempe la combo
        On Error GoTo errore
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd, cmd1 As OleDbCommand
        Dim reader, reader1 As OleDbDataReader
        Dim n As Integer
        Dim sql As String

        sql = "SELECT count(*) FROM Pagamento "
        cmd = New OleDbCommand(sql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        n = CInt(reader(0))
        reader.Close()

        If n > 0 Then
            sql = "SELECT Nome FROM Pagamento "
            cmd = New OleDbCommand(sql, objConnection)
            reader = cmd.ExecuteReader()
            For i As Integer = 0 To n - 1 Step 1
                reader.Read()
                ComboBox4.Items.Add(reader(0))
            Next i
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath() & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44), so the comma is the
    ''' only decimal separator the keyboard can enter.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the text if Split gives at most two parts: "1,5" has UBound 1 and stays, while "1,5,2"
    ''' has UBound 2 and is cleared with a warning. An empty quantity stays empty, unlike the amount
    ''' boxes.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim arr() As String
        Dim num As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        arr = Split(TextBox10.Text, ",")
        num = UBound(arr)
        If num > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Button5 is enabled only when all four text boxes, ComboBox2 and ComboBox3 are non-empty and
    ''' the TextBox14 value does not exceed TextBox12 times TextBox10. For example, 3 × 2,50 gives
    ''' 7,5, so 5 in TextBox14 enables the button and 8 disables it. Under Resume Next a failed
    ''' conversion, such as of empty text, leaves the variable at 0 and the check still runs.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        'controlli inserimento
        On Error Resume Next
        Dim prezzo As Double = CDbl(TextBox14.Text) * 1
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same enabling rule when TextBox11 changes; TextBox11 only has to be non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        'controlli inserimento
        On Error Resume Next
        Dim prezzo As Double = CDbl(TextBox14.Text) * 1
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as TextBox10.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty amount becomes the placeholder "0,00", and text with more than one comma is reset
    ''' to "0,00" with a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim arr() As String
        Dim num As Integer
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        arr = Split(TextBox12.Text, ",")
        num = UBound(arr)
        If num > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so typing starts from an empty box.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the same enabling rule as TextBox10_TextChanged when the unit amount changes.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        'controlli inserimento
        On Error Resume Next
        Dim prezzo As Double = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            prezzo = CDbl(TextBox14.Text)
        End If
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as TextBox10.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same placeholder and single-comma rule as TextBox12.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim arr() As String
        Dim num As Integer
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        arr = Split(TextBox14.Text, ",")
        num = UBound(arr)
        If num > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the placeholder on click, as TextBox12 does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the same enabling rule when the subtracted amount changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        'controlli inserimento
        On Error Resume Next
        Dim prezzo As Double = CDbl(TextBox14.Text) * 1
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the enabling rule when the ComboBox2 selection changes.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'controlli inserimento
        On Error Resume Next
        ' As in the text boxes, the discount may reach the price times the quantity.
        Dim prezzo As Double = CDbl(TextBox14.Text)
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Besides the enabling rule, choosing "Esente" shows ComboBox6, TextBox13, Label17 and
    ''' Label18. Choosing another rate hides them only while no exempt row has been added.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        'controlli inserimento
        On Error Resume Next
        Dim prezzo As Double = CDbl(TextBox14.Text)
        Dim tot As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button6 follows Button3 being enabled and a payment being chosen. inserisciriga must run
    ''' before aggiornatotali, because the totals read the last row of DataGridView1.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        Call inserisciriga()
        Call aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals. The rate picks the DataGridView2 row:
    ''' "Esente" row 0, "4" row 1, "10" row 2, "20" row 3, and any other text leaves row 0. Those
    ''' rows must exist, or the indexing error is shown and logged.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore
        Dim num, riga As Integer
        riga = 0
        num = 0
        Select Case ComboBox3.Text
            Case "Esente"
                riga = 0
                num = 0
            Case "4"
                riga = 1
                num = 4
            Case "10"
                riga = 2
                num = 10
            Case "20"
                riga = 3
                num = 20
        End Select
        ' DataGridView2 cell 0 sums line totals, cell 2 subtracted amounts and cell 3 amounts with
        ' the rate applied. For example, a row of 2 × 10,00 less 5,00 at rate 20 adds 20, 5 and 18
        ' to row 3.
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps the running totals over all rates: cell 0 the subtracted
        ' amounts and cell 1 the amounts with the rate applied.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath() & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Appends one row to DataGridView1. Cells 0 to 4 are copied from the inputs, cells 6 and 7 are
    ''' set from the rate and the subtracted amount, and cells 5 and 8 are computed from those
    ''' values.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        Dim arr() As String
        Dim num As Integer
        Dim decimale As Object
        DataGridView1.Rows.Add(1)
        arr = Split(TextBox12.Text, ",")
        num = UBound(arr)
        ' If the amount already has one comma it is stored as typed; otherwise ",00" is appended,
        ' so "12" is stored as "12,00" and "12,5" stays "12,5".
        If num = 1 Then
            decimale = ""
        Else
            decimale = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & decimale
        ' An exempt row stores rate 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        arr = Split(TextBox14.Text, ",")
        num = UBound(arr)
        If num = 1 Then
            decimale = ""
        Else
            decimale = ",00"
        End If
        ' Applies the same suffix rule as the unit amount to the converted value of TextBox14, so
        ' "5" is stored as "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & decimale
        ' Cell 5 is quantity times unit amount, for example 2 × "10,00" gives 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' t is the line total less cell 7, and cell 8 adds t's rate percentage. For example, 20 −
        ' 5 = 15 at rate 20 gives 15 + 3 = 18, while an exempt row stays at 15.
        Dim t As Double = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = t + (t * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath() & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Empties the six inputs that feed a row. Each change fires the handlers above, which disable
    ''' Button5 because a required field is now empty.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
End Class
