' Fills the VisualDDT form from an OLE DB database in stages driven by its combo boxes. The year
' in ComboBox1 selects the distinct Mese values listed in ComboBox9, and choosing one of those
' lists the matching Numero values in ComboBox7. Choosing a number loads that DDT record into the
' form: the DDT row, its rate values from IvaFatture, the linked ClienteDDT row and any Table02
' row, followed by the row and page counts. All routines share objConnection, opening it only when
' it is closed, and the fill routines close it before returning. Errors in the On Error routines
' are shown in a message box and appended to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day read from the Giorno column of the loaded DDT record; only riempifattura sets it.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' ComboBox9 and ComboBox7 drive the selection chain; the text boxes and DateTimePicker1
    ''' receive values loaded by riempifattura.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Lists in ComboBox9 the distinct Mese values of DDT rows whose Anno equals the year in
    ''' ComboBox1. A first query counts them, and the second query is read exactly that many times,
    ''' so both must see the same set of rows. With no rows ComboBox9 shows "Nessun DDT" and is
    ''' disabled; otherwise it shows the "Selezionare" prompt that ComboBox9_SelectedIndexChanged
    ''' ignores.
    ''' </summary>
    Private Sub riempimesi()

        Dim objCommand As New OleDbCommand
        Dim NN As Integer

        ' Any runtime error, including CInt on a non-numeric year in ComboBox1, jumps to
        ' ErrorHandler.
        On Error GoTo ErrorHandler

        '12/07/2016
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() : objCommand.Connection = objConnection

        Dim stringa8 As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=" & CInt(ComboBox1.Text) & ")"
        Dim conta8 As New OleDbCommand(stringa8, objConnection)
        Dim reader8 As OleDbDataReader = conta8.ExecuteReader()
        reader8.Read()
        NN = reader8(0)
        reader8.Close()

        ComboBox9.Items.Clear()
        ' The GoTo skips the list query but still reaches the close below, so the connection is
        ' closed on both paths.
        If NN = 0 Then ComboBox9.Text = "Nessun DDT" : ComboBox9.Enabled = False : GoTo dopodelta8

        Dim objCommand8 As OleDbCommand
        Dim objReader8 As OleDbDataReader

        Dim c8 As Integer
        stringa8 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=" & CInt(ComboBox1.Text) & ")"
        objCommand8 = New OleDbCommand(stringa8, objConnection)
        objReader8 = objCommand8.ExecuteReader()
        ' Reads exactly NN rows, the number returned by the count query above.
        For c8 = 0 To NN - 1
            objReader8.Read()
            ComboBox9.Items.Add(objReader8(0))
        Next
        objReader8.Close()
        ComboBox9.Text = "Selezionare"
        ComboBox9.Enabled = True

dopodelta8:

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' This label is reached both by falling through after normal completion and by a jump on error;
' the Err.Number test keeps the normal path silent.
ErrorHandler:
        ' Error routine. 
        If Err.Number <> 0 Then
            MsgBox("Unexpected " & "error" & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error with day/month/year, hour:minute, the error number, Erl
            ' and the description; AppendAllText creates the file if it does not exist.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If

    End Sub

    ''' <summary>
    ''' Lists in ComboBox7 the Numero of every DDT row that matches both the year in ComboBox1 and
    ''' the month chosen in ComboBox9. It uses the same count-then-read pattern and the same "Nessun
    ''' DDT" and "Selezionare" states as riempimesi. ComboBox9.Text must convert with CInt, which
    ''' holds once a listed month is chosen.
    ''' </summary>
    Private Sub riempinumeri()

        Dim objCommand As New OleDbCommand
        Dim NN As Integer

        On Error GoTo ErrorHandler

        '12/07/2016
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() : objCommand.Connection = objConnection

        Dim stringaNumeri1 As String = "SELECT count(*) FROM DDT WHERE Anno=" & CInt(ComboBox1.Text) & " AND Mese=" & CInt(ComboBox9.Text) & ""
        Dim conta1 As New OleDbCommand(stringaNumeri1, objConnection)
        Dim reader1 As OleDbDataReader = conta1.ExecuteReader()
        reader1.Read()
        NN = reader1(0)
        reader1.Close()

        ComboBox7.Items.Clear()
        If NN = 0 Then ComboBox7.Text = "Nessun DDT" : ComboBox7.Enabled = False : GoTo dopodelta

        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim c As Integer

        stringaNumeri1 = "SELECT Numero FROM DDT WHERE Anno=" & CInt(ComboBox1.Text) & " AND Mese=" & CInt(ComboBox9.Text) & ""
        objCommand1 = New OleDbCommand(stringaNumeri1, objConnection)
        objReader1 = objCommand1.ExecuteReader()
        For c = 0 To NN - 1
            objReader1.Read()
            ComboBox7.Items.Add(objReader1(0))
        Next
        objReader1.Close()
        ComboBox7.Text = "Selezionare"
        ComboBox7.Enabled = True

dopodelta:

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


ErrorHandler:
        ' Error routine. 
        If Err.Number <> 0 Then
            MsgBox("Unexpected " & "error" & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If

    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

        ' Ignores the "Selezionare" prompt, so only a real month triggers a reload. The month's
        ' numbers are listed first and cancellafattura runs afterwards.
        If ComboBox9.Text = "Selezionare" Then
        Else
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        ' Every change of the selected number reloads the whole record.
        caricadatifattura()

    End Sub

    ''' <summary>
    ''' The record is loaded first, and the sizes are then taken from DataGridView1 as that load
    ''' filled it, so the order of these steps matters.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Counts pages of 20 rows, rounded up. For example, 20 rows give Int(1 + 0.99) = 1, 21
        ' rows give Int(1 + 1.04) = 2, 40 rows give Int(1 + 1.99) = 2, and an empty grid gives
        ' Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        ' These two buttons become usable only after a record has been loaded.
        Button6.Enabled = True
        Button2.Visible = True
    End Sub
    ''' <summary>
    ''' Puts the four rate values stored in IvaFatture for record IDF into column 1 of the first
    ''' four DataGridView2 rows, each followed by "%", and passes the raw values to riempiiva. The
    ''' grid must already have at least four rows. The connection is left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        Dim stringaIVA As String
        Dim objCommandIVA As OleDbCommand
        Dim objReaderIVA As OleDbDataReader

        '12/07/2016
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Try

            stringaIVA = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            objCommandIVA = New OleDbCommand(stringaIVA, objConnection)
            objReaderIVA = objCommandIVA.ExecuteReader()
            ' Only the first matching row is used.
            objReaderIVA.Read()

            DataGridView2.Rows(0).Cells(1).Value = (objReaderIVA(0) & "%")
            DataGridView2.Rows(1).Cells(1).Value = (objReaderIVA(1) & "%")
            DataGridView2.Rows(2).Cells(1).Value = (objReaderIVA(2) & "%")
            DataGridView2.Rows(3).Cells(1).Value = (objReaderIVA(3) & "%")
            riempiiva(objReaderIVA(0), objReaderIVA(1), objReaderIVA(2), objReaderIVA(3))
            objReaderIVA.Close()

        Catch ex As Exception
            ' Any exception in the Try block sends both the grid and riempiiva the FIVA1 to FIVA4
            ' values instead. This includes reading a column after Read returned False because no
            ' IvaFatture row exists.
            DataGridView2.Rows(0).Cells(1).Value = (FIVA1 & "%")
            DataGridView2.Rows(1).Cells(1).Value = (FIVA2 & "%")
            DataGridView2.Rows(2).Cells(1).Value = (FIVA3 & "%")
            DataGridView2.Rows(3).Cells(1).Value = (FIVA4 & "%")
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the DDT record whose Numero is chosen in ComboBox7 and whose Anno is in ComboBox1; the
    ''' month is not part of these lookups. It clears the form, then reads the DDT fields and ID,
    ''' the rate values, the day, the client row linked through ClienteDDT.Fattura and the optional
    ''' Table02 row keyed by that ID, filling controls as it goes.
    ''' </summary>
    Private Sub riempifattura()
        Dim stringa, stringaA As String
        '16/10/2015
        Dim objCommand8, objCommand9, objCommand0, objCommand1, objCommand2, objCommand3, objCommand4, objCommand5 As OleDbCommand
        Dim objReader8, objReader9, objReader2, objReader0, objReader1, objReader3, objReader4, objReader5, objReader6, objReader7 As OleDbDataReader
        Dim n, IDF, conta1, conta2, conta3, conta4, conta5 As Integer
        Dim objCommand As New OleDbCommand
        Dim myDate1 As Date
        Dim stringacontrollaData As String

        On Error GoTo ErrorHandler

        ' Because the form is cleared first, a load that fails part-way shows only the fields read
        ' before the failure.
        cancellafattura()

        '16/10/2015
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() : objCommand.Connection = objConnection

        '----------------- 1
        stringa = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ")"


        objCommand8 = New OleDbCommand(stringa, objConnection)
        objReader8 = objCommand8.ExecuteReader()
        objReader8.Read()
        ComboBox4.Text = objReader8(0).ToString
        TextBox15.Text = objReader8(1).ToString
        TextBox16.Text = objReader8(2).ToString
        TextBox17.Text = objReader8(3).ToString
        ' TextBox23 gets nota01 here, but it is overwritten below when a Table02 row exists for
        ' this record.
        TextBox23.Text = objReader8(4).ToString
        objReader8.Close()

        '----------------- 2
        stringa = "SELECT ID FROM DDT WHERE (Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ")"
        objCommand9 = New OleDbCommand(stringa, objConnection)
        objReader9 = objCommand9.ExecuteReader()
        objReader9.Read()
        ' IDF is the key for every later lookup: IvaFatture.IDfattura, ClienteDDT.Fattura and
        ' Table02.CampoA1, where it is compared as quoted text.
        IDF = objReader9(0)
        objReader9.Close()

        ' RiempicomboIVA opens the connection only if it is closed and does not close it, so the
        ' queries below can continue on it.
        RiempicomboIVA(IDF)

        '------------------3
        stringa = "SELECT Giorno FROM DDT WHERE (Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ")"
        objCommand = New OleDbCommand(stringa, objConnection)
        objReader0 = objCommand.ExecuteReader()
        objReader0.Read()
        GIORNO = objReader0(0)
        objReader0.Close()

        '------------------

        ComboBoxClienti(n)
        ' ComboBoxClienti was called with n still at its default of 0; n becomes 1 only after both
        ' client queries have run.
        n = 0

        stringaA = "SELECT RagSociale,Cognome,Nome FROM ClienteDDT WHERE Fattura=" & IDF & ""
        objCommand1 = New OleDbCommand(stringaA, objConnection)
        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        ' Picks the ComboBox8 entry by rebuilding its display text. With RagSociale "A", Cognome
        ' "B" and Nome "C" it selects "A (B C)"; with RagSociale empty it selects "B C"; with
        ' Cognome empty it selects "A".
        If objReader1(0).ToString <> "" And objReader1(1).ToString <> "" Then
            ComboBox8.SelectedItem = (objReader1(0).ToString & " (" & objReader1(1).ToString & " " & objReader1(2).ToString & ")")
        ElseIf objReader1(0).ToString = "" And objReader1(1).ToString <> "" Then
            ComboBox8.SelectedItem = (objReader1(1).ToString & " " & objReader1(2).ToString)
        Else
            ComboBox8.SelectedItem = (objReader1(0).ToString)
        End If

        ' Reopens the connection if the ComboBoxClienti call above left it closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        stringaA = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & IDF & ""
        objCommand2 = New OleDbCommand(stringaA, objConnection)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        TextBox20.Text = objReader2(0).ToString
        TextBox19.Text = objReader2(1).ToString
        TextBox21.Text = objReader2(2).ToString
        ' Column positions do not follow the order of the text boxes: index 6 (Città) goes to
        ' TextBox3, 3 (Via) to TextBox4, 9 (Stato) to TextBox18 and 10 (Provincia) to TextBox22.
        TextBox3.Text = objReader2(6).ToString
        TextBox4.Text = objReader2(3).ToString
        TextBox5.Text = objReader2(4).ToString
        TextBox7.Text = objReader2(5).ToString
        TextBox18.Text = objReader2(9).ToString
        TextBox8.Text = objReader2(7).ToString
        TextBox9.Text = objReader2(8).ToString
        TextBox22.Text = objReader2(10).ToString
        objReader2.Close()

        n = 1
        objReader1.Close()

        '----------------- 7
        If n = 1 Then riempicampicliente()
        ' n was set to 1 just above, so riempicampicliente runs whenever execution gets this far;
        ' the record's rows are then loaded by riempirighefattura.
        riempirighefattura()

        ' Reopens the connection in case the two calls above closed it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() : objCommand.Connection = objConnection

        ' Each optional Table02 field repeats this count before reading it. With a count of 0 the
        ' control keeps its current value, and the reader is never indexed on an empty result.
        ' Only the first matching row is used.
        stringaA = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDF & "'"
        objCommand3 = New OleDbCommand(stringaA, objConnection)
        objReader4 = objCommand3.ExecuteReader()
        objReader4.Read()
        conta1 = objReader4(0)
        objReader4.Close()

        If conta1 > 0 Then
            stringaA = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & IDF & "'"
            objCommand9 = New OleDbCommand(stringaA, objConnection)
            objReader9 = objCommand9.ExecuteReader()
            objReader9.Read()
            ' Replaces the nota01 value shown earlier.
            TextBox23.Text = objReader9(0).ToString
            objReader9.Close()
        End If

        stringaA = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDF & "'"
        objCommand3 = New OleDbCommand(stringaA, objConnection)
        objReader4 = objCommand3.ExecuteReader()
        objReader4.Read()
        conta2 = objReader4(0)
        objReader4.Close()

        If conta2 > 0 Then
            stringaA = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & IDF & "'"
            objCommand = New OleDbCommand(stringaA, objConnection)
            objReader1 = objCommand.ExecuteReader()
            objReader1.Read()
            TextBox26.Text = objReader1(0).ToString
            objReader1.Close()
        End If

        stringaA = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDF & "'"
        objCommand3 = New OleDbCommand(stringaA, objConnection)
        objReader4 = objCommand3.ExecuteReader()
        objReader4.Read()
        conta3 = objReader4(0)
        objReader4.Close()

        If conta3 > 0 Then
            stringaA = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & IDF & "'"
            objCommand0 = New OleDbCommand(stringaA, objConnection)
            objReader0 = objCommand0.ExecuteReader()
            objReader0.Read()
            TextBox25.Text = objReader0(0).ToString
            objReader0.Close()
        End If

        stringaA = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDF & "'"
        objCommand3 = New OleDbCommand(stringaA, objConnection)
        objReader4 = objCommand3.ExecuteReader()
        objReader4.Read()
        conta4 = objReader4(0)
        objReader4.Close()

        If conta4 > 0 Then
            stringaA = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & IDF & "'"
            objCommand3 = New OleDbCommand(stringaA, objConnection)
            objReader3 = objCommand3.ExecuteReader()
            objReader3.Read()
            TextBox24.Text = objReader3(0).ToString
            objReader3.Close()
        End If

        stringaA = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IDF & "'"
        objCommand3 = New OleDbCommand(stringaA, objConnection)
        objReader4 = objCommand3.ExecuteReader()
        objReader4.Read()
        conta5 = objReader4(0)
        objReader4.Close()

        If conta5 > 0 Then
            stringaA = "SELECT Data01 FROM Table02 WHERE CampoA1='" & IDF & "'"
            objCommand1 = New OleDbCommand(stringaA, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            objReader1.Read()
            stringacontrollaData = objReader1(0).ToString
            ' Only text that TryParse accepts is passed to CDate, so CDate cannot fail here.
            If DateTime.TryParse(stringacontrollaData, myDate1) Then
                myDate1 = CDate(stringacontrollaData)
            Else
                ' When Data01 is null or doesn't parse, today is used.
                myDate1 = Today
            End If
            ' When no Table02 row exists, DateTimePicker1 keeps the value it already had.
            DateTimePicker1.Value = myDate1
            objReader1.Close()
        End If

        '--------------------

        If objConnection.State = ConnectionState.Open Then
            ' Closing here ends the session opened at the start; execution then falls through into
            ' ErrorHandler with Err.Number at 0.
            objConnection.Close()
        End If

        '-------------------------------------------------------------------------

ErrorHandler:
        ' Error routine. 
        If Err.Number <> 0 Then
            ' MsgBox is modal, so the log line is written only after the user dismisses the
            ' message.
            MsgBox("Unexpected " & "error" & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If

    End Sub


End Class
