Imports System.Data.OleDb
Partial Public Class SchedaCliente2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection to the Access database whose path is shown in Principale.TextBox5, read once when
    ''' the form is built. Every data method of SchedaCliente2 shares it. Each one opens it only if
    ''' it is closed and closes it after each step, so a method that fails midway leaves it open for
    ''' the next one to reuse.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim chiusura As Integer
    ''' <summary>
    ''' The customer ID. New and duplicated contacts store it in Cliente as quoted text, and
    ''' salvatessera stores it as IDCliente.
    ''' </summary>
    Private ID As Integer

    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    ''' <summary>
    ''' Insertion date of the contact, written into Datainserimento.
    ''' </summary>
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Contact list. The first cell of the current row holds the Scadenzario ID that modifica,
    ''' elimina and fatto act on.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    ''' <summary>
    ''' Done date as text. duplica reads it by fixed character positions, while modifica reads it
    ''' through CDate.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Free note text, stored across Nota1 to Nota4 in 250-character pieces.
    ''' </summary>
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Appointment date, written into Data.
    ''' </summary>
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Hour list whose text, with ":00" removed, becomes the numeric Orario.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' TextBox16, 15 and 14 feed Campo1 to Campo3 in that order, and TextBox11, 10 and 4 feed
    ''' Campo4 to Campo6.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Inserts a new contact for the customer in ID from the form's fields, then logs it in
    ''' Operazioni with the current user.
    ''' </summary>
    Private Sub salvanuovo()
        On Error GoTo oops
        Dim messaggio(3) As String
        messaggio(0) = ""
        messaggio(1) = ""
        messaggio(2) = ""
        messaggio(3) = ""


        Dim identificativoordine As String
        Dim identificativo As Integer = 0
        For i As Integer = 0 To 3 Step 1

            ' Same split as modifica. Text beyond 1000 characters is dropped, because the fourth
            ' pass takes only 250 characters and the loop then ends.
            If (TextBox26.Text.Length - 250 * i > 250) Then
                messaggio(i) = TextBox26.Text.Substring(250 * i, 250)
            Else
                messaggio(i) = TextBox26.Text.Substring(250 * i, TextBox26.Text.Length - 250 * i)
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim inviodatamodifica As Date = DateTimePicker3.Value.Date
        Dim inviodatamodificafinale2 = inviodatamodifica.Month & "/" & inviodatamodifica.Day & "/" & inviodatamodifica.Year
        ' "9:00" becomes "9" and then 9 in the statement below. A value such as "9:30" keeps its
        ' colon, so CInt raises an error and nothing is inserted.
        Dim invioorariomodifica = Replace(ComboBox2.Text, ":00", "")
        Dim inviodatamodifica2 As Date = DateTimePicker2.Value.Date
        Dim inviodatamodificafinale22 = inviodatamodifica2.Month & "/" & inviodatamodifica2.Day & "/" & inviodatamodifica2.Year
        ' OLE DB fills ? markers by position, so the values passed to Esegui must follow this
        ' column order: three fields, four note pieces, then three more fields. Dates go in as
        ' month-first # literals and ID as quoted text.
        identificativoordine = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente) VALUES (#" & inviodatamodificafinale22 & "#," & CInt(invioorariomodifica) & ",?,?,?,?,?,?,?,#" & inviodatamodificafinale2 & "#,?,?,?,'" & ID & "')"
        Esegui(objConnection, identificativoordine, TextBox16.Text, TextBox15.Text, TextBox14.Text, messaggio(0), messaggio(1), messaggio(2), messaggio(3), TextBox11.Text, TextBox10.Text, TextBox4.Text)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        identificativoordine = "SELECT Nome FROM Utente2 WHERE 1"
        Dim querycommand2 As OleDbCommand
        querycommand2 = New OleDbCommand(identificativoordine, objConnection)
        Dim querycommand2reader As OleDbDataReader = querycommand2.ExecuteReader
        querycommand2reader.Read()
        Dim nome2 As String = querycommand2reader.Item(0)
        querycommand2reader.Close()
        nome2 = nome2.Replace("'", "''")

        ' The log text is passed as a ? value, so names containing apostrophes need no doubling
        ' here, unlike in elimina and fatto. Only the user name is quoted inline.
        identificativoordine = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & nome2 & "');"
        Esegui(objConnection, identificativoordine, "Inserito il contatto: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        MsgBox("Il Contatto è stato inserito.")
oops:
        If Err.Number <> 0 Then
            ' Closing first releases the connection that the failed step left open, which the
            ' other handlers in this form do not do.
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(file, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Copies the current contact into a new row, then clears the grid and rebuilds it from the
    ''' database so the copy appears.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        duplica()
        DataGridView4.Rows.Clear()
        riempilistaappuntamenti()
    End Sub
    ''' <summary>
    ''' Inserts a new Scadenzario row from the current field values, as salvanuovo does, but also
    ''' sets Fatto and Datafatto. The selected row is not changed.
    ''' </summary>
    Private Sub duplica()
        On Error GoTo oops
        Dim messaggio(3) As String
        messaggio(0) = ""
        messaggio(1) = ""
        messaggio(2) = ""
        messaggio(3) = ""


        Dim identificativoordine As String
        Dim identificativo As Integer = 0
        For i As Integer = 0 To 3 Step 1

            If (TextBox26.Text.Length - 250 * i > 250) Then
                messaggio(i) = TextBox26.Text.Substring(250 * i, 250)
            Else
                messaggio(i) = TextBox26.Text.Substring(250 * i, TextBox26.Text.Length - 250 * i)
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim datafinefinale As String
        Dim datafinefinale2 As String
        ' The done state comes from whether CheckBox1 is visible and enabled, not from whether it
        ' is checked.
        If CheckBox1.Visible = True And CheckBox1.Enabled = True Then
            datafinefinale = "S"
            ' TextBox12 must be exactly dd/mm/yyyy. For 03/02/yyyy, the month comes from
            ' characters 3-4 (2) and the day from characters 0-1 (3), giving 2/3/yyyy. A shorter
            ' text such as 3/2/... shifts these positions and ends in oops.
            datafinefinale2 = CInt(TextBox12.Text.Substring(3, 2)) & "/" & CInt(TextBox12.Text.Substring(0, 2)) & "/" & CInt(TextBox12.Text.Substring(6, 4))
        Else
            ' Otherwise Fatto is written as an empty string and Datafatto as today's date, because
            ' the column list always includes both.
            datafinefinale = ""
            datafinefinale2 = (DateTime.Today.Month & "/" & DateTime.Today.Day & "/" & DateTime.Today.Year).ToString
        End If

        Dim inviodatamodifica As Date = DateTimePicker3.Value.Date
        Dim inviodatamodificafinale2 = inviodatamodifica.Month & "/" & inviodatamodifica.Day & "/" & inviodatamodifica.Year
        Dim invioorariomodifica = Replace(ComboBox2.Text, ":00", "")
        Dim inviodatamodifica2 As Date = DateTimePicker2.Value.Date
        Dim inviodatamodificafinale22 = inviodatamodifica2.Month & "/" & inviodatamodifica2.Day & "/" & inviodatamodifica2.Year
        identificativoordine = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Fatto,Datafatto,Cliente) VALUES (#" & inviodatamodificafinale22 & "#," & CInt(invioorariomodifica) & ",?,?,?,?,?,?,?,#" & inviodatamodificafinale2 & "#,?,?,?,'" & datafinefinale & "',#" & datafinefinale2 & "#,'" & ID & "')"
        Esegui(objConnection, identificativoordine, TextBox16.Text, TextBox15.Text, TextBox14.Text, messaggio(0), messaggio(1), messaggio(2), messaggio(3), TextBox11.Text, TextBox10.Text, TextBox4.Text)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        identificativoordine = "SELECT Nome FROM Utente2 WHERE 1"
        Dim querycommand2 As OleDbCommand
        querycommand2 = New OleDbCommand(identificativoordine, objConnection)
        Dim querycommand2reader As OleDbDataReader = querycommand2.ExecuteReader
        querycommand2reader.Read()
        Dim nome2 As String = querycommand2reader.Item(0)
        querycommand2reader.Close()
        nome2 = nome2.Replace("'", "''")

        identificativoordine = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & nome2 & "');"
        Esegui(objConnection, identificativoordine, "Duplicato il contatto: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Il contatto è stato duplicato.")
oops:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(file, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Saves the edits, then returns the form to the no-selection state and reloads the list.
    ''' modifica reports its own errors and returns normally, so this reset also runs after a failed
    ''' save.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        modifica()
        cancellacampi()
        disattivacampi()
        DataGridView4.Rows.Clear()
        riempilistaappuntamenti()
        Button5.Enabled = True
        Button9.Enabled = False
        Button8.Enabled = False
        Button7.Enabled = False
        Button6.Visible = False
        CheckBox1.Visible = False
        TextBox12.Visible = False
    End Sub

End Class
