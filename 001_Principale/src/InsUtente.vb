Imports System.Data.OleDb
Imports System.IO
''' <summary>
''' Form that adds a user: it checks the name and password, writes the row to Utente, and may log
''' the addition in Operazioni. When the new user is an administrator, it also stores that user's
''' name in the local Utente2 table and in Principale.TextBox6.
''' </summary>
Public Class InsUtente
    ''' <summary>
    ''' Connection to the database whose path is read from Principale.TextBox5 when this form
    ''' instance is created. It holds the Utente and Operazioni tables used by every method below.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Connection to Database.mdb in the application folder. Its Utente2 table decides whether the
    ''' insert is logged, and it receives a row when an administrator is added.
    ''' </summary>
    Dim objConnection2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")

    Private Sub InsUtente_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Every close, including the Me.Close at the end of a successful save, brings
    ''' Controllo_Amministratore back as an MDI child of Principale.
    ''' </summary>
    Private Sub InsUtente_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Controllo_Amministratore.MdiParent = Principale
        Controllo_Amministratore.Show()
    End Sub

    ''' <summary>
    ''' The save button starts disabled. Only the TextChanged and SelectedIndexChanged handlers
    ''' below enable it, once all four required fields are filled.
    ''' </summary>
    Private Sub InsUtente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
        Button1.Enabled = False
        riempiruolo()
    End Sub
    ''' <summary>
    ''' Fills the role list from the number of rows in Utente. An empty table offers only
    ''' Amministratore and preselects it, so the first user created is an administrator.
    ''' </summary>
    Private Sub riempiruolo()
        On Error GoTo gestione_errori
        'CONTROLLO SE SONO IL PRIMO UTENTE ALL'INTERNO DEL SOFTWARE
        Dim command As New OleDbCommand
        ' Opens only when closed, so a connection left open by an earlier call does not make Open
        ' throw.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        command.Connection = objConnection
        Dim sql As String = "SELECT count(*) FROM Utente"
        Dim commandConta As New OleDb.OleDbCommand(sql, objConnection)
        Dim myReader As OleDb.OleDbDataReader = commandConta.ExecuteReader()
        Dim result As Integer
        ' COUNT(*) yields exactly one row, so a single Read is enough, and column 0 holds the
        ' count.
        myReader.Read()
        result = CType(myReader.Item(0), Integer)
        myReader.Close()
        ' Example: a fresh database with no users gives result 0, so the list holds just
        ' Amministratore. Three existing users give result 3, so all seven roles are listed.
        If result = 0 Then
            Button1.Enabled = False
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Text = "Amministratore"
        Else
            ComboBox1.Items.Add("Amministratore")
            ComboBox1.Items.Add("Socio")
            ComboBox1.Items.Add("Collaboratore")
            ComboBox1.Items.Add("Dirigente")
            ComboBox1.Items.Add("Responsabile")
            ComboBox1.Items.Add("Dipendente")
            ComboBox1.Items.Add("Esterno")
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ' Keeps the normal path from falling through into the error handler below.
        Exit Sub
' Any runtime error above lands here. It shows the error number and form name, then appends one
' line to Error.log in the application folder. That line holds day/month/year, hour:minute, the
' error number, Err.Erl, the form name and the description.
gestione_errori:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Save runs in this order: reject a duplicate name, reject a password mismatch, fill blank
    ''' optional fields, insert the user, and log the insert when Utente2 has rows. For an
    ''' administrator it then records the user in Utente2 and logs again, refreshes the menu state
    ''' and closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo gestione_errori
        Dim command As New OleDbCommand
        Dim commandConta, comando, commandUtente As OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim result As Integer
        Dim myReaderC As OleDb.OleDbDataReader
        Dim myAdapter As OleDb.OleDbDataAdapter

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        command.Connection = objConnection
        ' OleDb binds parameters by position, not by name. The "@Nome" label is only descriptive,
        ' and the order of AddWithValue calls must match the order of the ? marks.
        Dim sql As String = "SELECT Count(*) FROM Utente WHERE Nome=?"
        commandConta = New OleDb.OleDbCommand(sql, objConnection)
        commandConta.Parameters.AddWithValue("@Nome", TextBox1.Text)
        myReader = commandConta.ExecuteReader()
        myReader.Read()
        result = CType(myReader.Item(0), Integer)
        myReader.Close()
        ' An existing user with the same name stops the save. The form stays open so the user can
        ' type another name.
        If result <> 0 Then
            MsgBox("Il nome " & TextBox1.Text & " è già stato usato." & vbCr & "Cambiare Username.")
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
            Exit Sub
        End If

        ' Clearing both boxes fires their TextChanged handlers, which disable Button1 and put the
        ' required-fields hint in TextBox8. The next line must come after them, so that the
        ' password message replaces that hint.
        If TextBox3.Text <> TextBox4.Text Then
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox8.Text = "Controllare la Password"
            objConnection.Close()
            TextBox3.Focus()
            Exit Sub
        End If
        ' Blank optional fields are stored as "-" rather than as empty strings. The substitution
        ' also shows in the boxes.
        If TextBox2.Text = "" Then
            TextBox2.Text = "-"
        End If
        If TextBox5.Text = "" Then
            TextBox5.Text = "-"
        End If
        If TextBox6.Text = "" Then
            TextBox6.Text = "-"
        End If
        If TextBox7.Text = "" Then
            TextBox7.Text = "-"
        End If

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        ' Every new user is inserted with Attivo='SI', so the active-user count below includes
        ' them. The seven parameters follow the column list order.
        sql = "INSERT INTO Utente (Nome,Cognome,[Password],Ruolo,Indirizzo,Telefono,Cellulare,Attivo) Values (?,?,?,?,?,?,?,'SI')"
        commandUtente = New OleDb.OleDbCommand(sql, objConnection)
        commandUtente.Parameters.AddWithValue("@Nome", TextBox1.Text)
        commandUtente.Parameters.AddWithValue("@Cognome", TextBox2.Text)
        commandUtente.Parameters.AddWithValue("@Password", TextBox3.Text)
        commandUtente.Parameters.AddWithValue("@Ruolo", ComboBox1.Text)
        commandUtente.Parameters.AddWithValue("@Indirizzo", TextBox5.Text)
        commandUtente.Parameters.AddWithValue("@Telefono", TextBox6.Text)
        commandUtente.Parameters.AddWithValue("@Cellulare", TextBox7.Text)
        myAdapter = commandUtente.ExecuteScalar

        ' The row count of Utente2 in the local database decides whether this insertion is written
        ' to Operazioni. The logged user is whatever Principale.TextBox6 currently shows.
        If (objConnection2.State = ConnectionState.Closed) Then
            objConnection2.Open()
        End If
        sql = "SELECT count(*) FROM Utente2 WHERE 1"
        comando = New OleDb.OleDbCommand(sql, objConnection2)
        myReaderC = comando.ExecuteReader()
        Dim result2 As Integer
        myReaderC.Read()
        result2 = CType(myReaderC.Item(0), Integer)
        myReaderC.Close()
        If (objConnection2.State = ConnectionState.Open) Then
            objConnection2.Close()
        End If

        ' With Utente2 empty, as on the first run, nothing is logged here. The administrator
        ' branch below fills Utente2 and writes the log entry itself.
        If result2 <> 0 Then
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            Dim azienda As String
            azienda = Principale.TextBox6.Text
            Dim commando As OleDb.OleDbCommand
            Dim myAdapter1 As OleDb.OleDbDataAdapter
            sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
            commando = New OleDb.OleDbCommand(sql, objConnection)
            commando.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            commando.Parameters.AddWithValue("@Utente", azienda)
            myAdapter1 = commando.ExecuteScalar
        End If

        ' For an administrator, the row just inserted is read back by name and password. Example:
        ' with Utente2 already holding a row, adding an administrator writes one Operazioni row
        ' here and another one below. With Utente2 empty, only the row below is written, credited
        ' to the new administrator.
        If ComboBox1.Text = "Amministratore" Then
            sql = "SELECT * FROM Utente WHERE (Nome=? AND [Password]=?)"
            commandUtente = New OleDb.OleDbCommand(sql, objConnection)
            commandUtente.Parameters.AddWithValue("@Nome", TextBox1.Text)
            commandUtente.Parameters.AddWithValue("@Password", TextBox3.Text)
            myReaderC = commandUtente.ExecuteReader()
            Dim x As String
            myReaderC.Read()
            ' Item(1) is the second column in the table's own column order, because the query uses
            ' SELECT *.
            x = CType(myReaderC.Item(1), String)
            myReaderC.Close()
            If (objConnection2.State = ConnectionState.Closed) Then
                objConnection2.Open()
            End If
            Dim commando As OleDb.OleDbCommand
            Dim myAdapter1 As OleDb.OleDbDataAdapter
            ' The ID is fixed at 1, and the name read above becomes the value shown in
            ' Principale.TextBox6.
            sql = "INSERT INTO Utente2 (ID,NOME) VALUES (" & 1 & " ,?)"
            commando = New OleDb.OleDbCommand(sql, objConnection2)
            commando.Parameters.AddWithValue("@NOME", x)
            myAdapter1 = commando.ExecuteScalar
            If (objConnection2.State = ConnectionState.Open) Then
                objConnection2.Close()
            End If
            Principale.TextBox6.Text = x

            Dim azienda As String
            azienda = Principale.TextBox6.Text

            ' This entry is credited to the new administrator, since azienda was just read back
            ' from TextBox6.
            sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
            commando = New OleDb.OleDbCommand(sql, objConnection)
            commando.Parameters.AddWithValue("@Testo", "Aggiunto l'Utente: " & TextBox1.Text & " con il ruolo di " & ComboBox1.Text)
            commando.Parameters.AddWithValue("@Utente", azienda)
            myAdapter1 = commando.ExecuteScalar
        End If
        sql = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim commandAttivi As New OleDb.OleDbCommand(sql, objConnection)
        Dim myReader2 As OleDb.OleDbDataReader = commandAttivi.ExecuteReader()
        Dim result3 As Integer
        myReader2.Read()
        result3 = CType(myReader2.Item(0), Integer)
        myReader2.Close()

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ' Runs after objConnection is closed, because ControlloUtenti opens and closes it on its
        ' own.
        ControlloUtenti()
        Me.Close()
        Exit Sub
gestione_errori:
        objConnection.Close()
        objConnection2.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Counts active users and, only when exactly one exists, sets the enabled state of a fixed
    ''' group of Principale menu items. Any other count leaves the menus untouched.
    ''' </summary>
    Private Sub ControlloUtenti()
        On Error GoTo gestione_errori
        Dim command As New OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        command.Connection = objConnection
        Dim sql As String = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
        Dim commandConta As New OleDb.OleDbCommand(sql, objConnection)
        Dim myReader As OleDb.OleDbDataReader = commandConta.ExecuteReader()
        Dim result As Integer
        myReader.Read()
        result = CType(myReader.Item(0), Integer)
        myReader.Close()
        ' Example: right after the first administrator is saved, the count is 1, so the listed
        ' items are switched on or off. Once a second active user exists, this branch is skipped.
        If result = 1 Then
            Principale.ToolStripMenuItem46.Enabled = True
            Principale.ToolStripMenuItem47.Enabled = False
            Principale.ToolStripMenuItem48.Enabled = True
            Principale.ToolStripMenuItem51.Enabled = False
            Principale.ToolStripMenuItem52.Enabled = False
            Principale.ToolStripMenuItem53.Enabled = True
            Principale.ElencoUtentiToolStripMenuItem.Enabled = False
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        Exit Sub
gestione_errori:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    ''' <summary>
    ''' The required fields are TextBox1, TextBox3, TextBox4 and ComboBox1. The two conditions are
    ''' exact opposites, so each change either enables the save button and clears the hint, or
    ''' disables it and restores the hint.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same required-field rule, checked again whenever the password changes.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same required-field rule, checked again whenever the password confirmation changes.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Discarding every key press stops typing into the combo, so its text can only come from the
    ''' listed roles.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Choosing a role can complete the required fields, so the same rule is checked here too.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If TextBox1.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And ComboBox1.Text <> "" Then
            TextBox8.Text = ""
            Button1.Enabled = True
        End If
        If TextBox1.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or ComboBox1.Text = "" Then
            TextBox8.Text = "Inserire i campi obbligatori contrassegnati(*)"
            Button1.Enabled = False
        End If
    End Sub
End Class
