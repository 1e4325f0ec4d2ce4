' Edits, deletes and marks as done the appointment selected in DataGridView4, whose first cell
' holds its ID in the Scadenzario table, and saves a fidelity card row for the client. Each data
' method opens the shared objConnection if it is closed, runs its statement and closes it. It then
' reopens it to read a user name from Utente2 and append a line to Operazioni. The button handlers
' call these methods, then clear and refill the grid and switch buttons on or off. Errors in the
' data methods jump to an Errore label that shows a message and appends a line to Error.log in the
' startup folder.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.IO
Partial Public Class SchedaCliente2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button2_Click inserts a card only while this is 0 and then sets it to 1, so later clicks on
    ''' the same form skip the insert.
    ''' </summary>
    Dim TESSERA As Integer

    ''' <summary>
    ''' Declared WithEvents so that the Handles Button3.Click clause below can bind to it.
    ''' </summary>
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Writes the edited fields back to the selected Scadenzario row, then logs the change in
    ''' Operazioni. Dates go into the SQL as #month/day/year# literals, so day 5 of month 3 is
    ''' written 3/5/year whatever the machine's locale.
    ''' </summary>
    Private Sub modifica()
        ' Any runtime error skips every later step, including the success message, and lands on
        ' Errore.
        On Error GoTo Errore

        Dim data As Date
        Dim data2 As Date
        Dim dataappuntamento As Object
        Dim datainserimento As Object
        Dim datafatto As Object
        Dim campo As Object


        Dim StrSQL As String
        Dim data3 As Date

        Dim c As Integer
        c = 0
        Dim note As Integer
        Dim length As Integer

        length = TextBox26.Text.Length
        Dim r(3) As String
        r(0) = ""
        r(1) = ""
        r(2) = ""
        r(3) = ""
        ' The note is cut into up to four 250-character pieces for Nota1 to Nota4. For example,
        ' 600 characters become 250, 250, 100 and an empty fourth piece. An empty note gives four
        ' empty pieces; the note box takes no more than the 1000 characters they hold.
        For note = 0 To 3
            If length - (250 * note) > 250 Then
                r(note) = TextBox26.Text.Substring(250 * note, 250)
            Else
                r(note) = TextBox26.Text.Substring(250 * note, length - (250 * note))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        data3 = DateTimePicker3.Value.Date
        ' The insert date comes from DateTimePicker3, taking only its date part, in the same
        ' month-first form.
        datainserimento = CStr(data3.Month) & "/" & CStr(data3.Day) & "/" & CStr(data3.Year)

        ' The time text loses ":00" and goes into the statement unquoted. For example, "9:00"
        ' becomes Orario=9.
        campo = Replace(ComboBox2.Text, ":00", "")
        data = DateTimePicker2.Value.Date
        dataappuntamento = CStr(data.Month) & "/" & CStr(data.Day) & "/" & CStr(data.Year)
        ' The record ID is read as text from the first cell. With no current row this raises an
        ' error, which goes to Errore.
        c = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        ' When checked, the row is stored as done, Fatto='S', with DataFatto parsed from TextBox12
        ' by CDate under the current culture. Otherwise Fatto='N' and DataFatto is left as it was.
        If CheckBox1.Checked = True Then
            data2 = CDate(TextBox12.Text)
            datafatto = CStr(data2.Month) & "/" & CStr(data2.Day) & "/" & CStr(data2.Year)
            StrSQL = "UPDATE Scadenzario SET "
            StrSQL = StrSQL & "Data=#" & dataappuntamento & "#,Orario=" & campo & ",Campo1=?,Campo2=?,Campo3=?,"
            StrSQL = StrSQL & "Nota1=?,Nota2=?,Nota3=?,Nota4=?,Datainserimento=#" & datainserimento & "#,"
            StrSQL = StrSQL & "Fatto='S',DataFatto=#" & datafatto & "#,"
            StrSQL = StrSQL & "Campo4=?,Campo5=?,Campo6=? WHERE ID=" & c

            ' The ten values after the SQL must follow the order of the ten ? markers, Campo1 to
            ' Campo3, Nota1 to Nota4, then Campo4 to Campo6, because OleDb matches markers by
            ' position and not by name.
            Esegui(objConnection, StrSQL, TextBox16.Text, TextBox15.Text, TextBox14.Text, r(0), r(1), r(2), r(3), TextBox11.Text, TextBox10.Text, TextBox4.Text)
        Else
            StrSQL = "UPDATE Scadenzario SET "
            StrSQL = StrSQL & "Data=#" & dataappuntamento & "#,Orario=" & campo & ",Campo1=?,Campo2=?,Campo3=?,"
            StrSQL = StrSQL & "Nota1=?,Nota2=?,Nota3=?,Nota4=?,Datainserimento=#" & datainserimento & "#,"
            StrSQL = StrSQL & "Fatto='N',"
            StrSQL = StrSQL & "Campo4=?,Campo5=?,Campo6=? WHERE ID=" & c

            Esegui(objConnection, StrSQL, TextBox16.Text, TextBox15.Text, TextBox14.Text, r(0), r(1), r(2), r(3), TextBox11.Text, TextBox10.Text, TextBox4.Text)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utentecanc As String
        ' WHERE 1 is true for every row, so the reader returns the Nome of the first row read.
        ' Read's result is not checked, so an empty table raises an error when column 0 is read.
        StrSQL = "SELECT Nome FROM Utente2 WHERE 1"
        Dim objcommand3 As New OleDbCommand(StrSQL, objConnection)
        Dim objReader2 As OleDbDataReader = objcommand3.ExecuteReader
        objReader2.Read()
        utentecanc = objReader2(0)
        objReader2.Close()
        ' Apostrophes are doubled because the name is placed inside a quoted SQL literal. For
        ' example, abc'd becomes abc''d.
        utentecanc = utentecanc.Replace("'", "''")
        ' Ora is hour and minute without padding, so 9:05 is stored as "9:5". The log text is
        ' passed as a parameter, so, unlike in elimina and fatto, it needs no quote doubling.
        StrSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & utentecanc & "');"
        Esegui(objConnection, StrSQL, "Modificato il contatto: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text)
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Il Contatto è stato modificato.")
' The label is also reached on success, so the Err.Number check is what tells the two paths apart.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        End If
    End Sub
    ''' <summary>
    ''' After the user confirms, the grid is cleared before it is refilled so rows are not listed
    ''' twice. The buttons return to the state where only Button5 is usable, and the done controls
    ''' are hidden.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim valore As MsgBoxResult
        valore = MsgBox("Eliminare la scadenza selezionata?", MsgBoxStyle.YesNo)
        If valore = MsgBoxResult.Yes Then
            elimina()
            cancellacampi()
            disattivacampi()
            DataGridView4.Rows.Clear()
            riempilistaappuntamenti()
            Button5.Enabled = True
            Button9.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            Button6.Visible = False
            CheckBox1.Visible = False
            TextBox12.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected Scadenzario row by ID and logs the deletion. ExecuteScalar only runs
    ''' the statement here; for a DELETE it returns Nothing, which is what objAdapter receives.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ID As Integer
        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter

        Dim StrSQL As String
        ID = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        StrSQL = "DELETE FROM Scadenzario WHERE ID=" & ID
        objCommand = New OleDbCommand(StrSQL, objConnection)
        objAdapter = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utentecanc As String
        StrSQL = "SELECT Nome FROM Utente2 WHERE 1"
        Dim objcommand3 As New OleDbCommand(StrSQL, objConnection)
        Dim objReader2 As OleDbDataReader = objcommand3.ExecuteReader
        objReader2.Read()
        utentecanc = objReader2(0)
        objReader2.Close()
        utentecanc = utentecanc.Replace("'", "''")
        ' The log statement is built inline, so apostrophes are doubled in the text boxes
        ' themselves. They are put back after the insert so the form shows the original text
        ' again.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' Log text: the client fields, the appointment date from DateTimePicker2 and the time from
        ' ComboBox2. The time text is escaped inline instead of in its control.
        StrSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminato il contatto: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text.Replace("'", "''") & "','" & utentecanc & "');"

        objCommand = New OleDbCommand(StrSQL, objConnection)
        objAdapter = objCommand.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Il Contatto è stato eliminato.")
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        End If
    End Sub
    ''' <summary>
    ''' Marks the selected appointment as done, reloads its details and the list, and enables the
    ''' edit, delete and done-related buttons again.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        fatto()
        riempidatiappuntamento()
        DataGridView4.Rows.Clear()
        riempilistaappuntamenti()
        Button5.Enabled = True
        Button9.Enabled = False
        Button8.Enabled = True
        Button7.Enabled = True
        Button3.Enabled = True
    End Sub
    ''' <summary>
    ''' Sets Fatto='S' and DataFatto to today on the selected row, then logs it in the same way as
    ''' elimina.
    ''' </summary>
    Private Sub fatto()
        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim campo As Object
        Dim c As Integer
        Dim objCommand As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim objAdapter2 As OleDbDataAdapter
        Dim StrSQL As String

        ' Today's date is built month first to match the # literal format used in the other
        ' statements.
        campo = Month(System.DateTime.Today) & "/" & Microsoft.VisualBasic.Day(System.DateTime.Today) & "/" & Year(System.DateTime.Today)
        c = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        StrSQL = "UPDATE Scadenzario SET Fatto='S',DataFatto=#" & campo & "# WHERE ID=" & c
        objCommand = New OleDbCommand(StrSQL, objConnection)
        ' A second command object is used for the log insert below; ExecuteScalar here returns
        ' Nothing for the UPDATE.
        objAdapter = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utentecanc As String
        StrSQL = "SELECT Nome FROM Utente2 WHERE 1"
        Dim objcommand3 As New OleDbCommand(StrSQL, objConnection)
        Dim objReader2 As OleDbDataReader = objcommand3.ExecuteReader
        objReader2.Read()
        utentecanc = objReader2(0)
        objReader2.Close()
        utentecanc = utentecanc.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        StrSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Fatto il contatto: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text.Replace("'", "''") & "','" & utentecanc & "');"

        objCommand2 = New OleDbCommand(StrSQL, objConnection)
        objAdapter2 = objCommand2.ExecuteScalar
        ' Restores the apostrophes doubled for the log insert so the text boxes show what the user
        ' typed.
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Il Contatto è stato segnato come fatto.")
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        End If
    End Sub
    ''' <summary>
    ''' Only clears the form fields and touches no data.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        cancellacampi()
    End Sub
    ''' <summary>
    ''' Saves the client details first, then the card once. If salvatessera fails, the exception
    ''' leaves this handler before TESSERA is set, so the next click tries the insert again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        salvamodificheanagrafica()
        If TESSERA = 0 Then
            salvatessera()
            Label36.ForeColor = Color.Black
            TESSERA = 1
        End If
    End Sub
    ''' <summary>
    ''' Inserts a TessereFidelity row with the code from TextBox17, the value of ID written as a
    ''' quoted string, today as DataIN and four empty note columns. It has no On Error handler, so
    ''' any failure is thrown to the caller.
    ''' </summary>
    Private Sub salvatessera()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim strsql As Object
        strsql = "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,note1,note2,note3,note4) VALUES "
        strsql = strsql & "('" & TextBox17.Text.Replace("'", "''") & "','" & ID & "',#" & Today.Month & "/" & Today.Day & "/" & Today.Year & "#,'','','','')"
        objCommand = New OleDbCommand(strsql, objConnection)
        objAdapter = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
