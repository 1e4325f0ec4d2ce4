' Edits size and colour variants of goods records. A grid click reads ID, Campo4 and Campo3 from
' the clicked row and loads the matching Merce row over the OleDb connection into the edit
' controls. sincronizza updates the barcode's description in a MySQL table named TAB plus IDRete
' for this local, or inserts a row with the quantity from TextBox13 if none exists. CaricoDaMerce
' is raised while fields are filled from the database, so the TextBox5 and TextBox6 change
' handlers skip provabottone and calcolagiacenza until loading ends.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class ModMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created once with the form; sincronizza opens it only when closed and closes it at the end.
    ''' </summary>
    Private objConnection3 As MySqlConnection = Principale.ConnessioneRete()
    ''' <summary>
    ''' Read when the form instance is built, so later edits to Principale.TextBoxLocal do not reach
    ''' this form.
    ''' </summary>
    Private NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' Set to 1 only inside riempicampidaGriglia; any nonzero value makes the TextChanged handlers
    ''' skip recalculation.
    ''' </summary>
    Private CaricoDaMerce As Integer

    ''' <summary>
    ''' TextBox17 and TextBox16 mirror TextBox5 and TextBox6 on every change.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox


    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' A period (code 46) only shows a hint that decimals take a comma; the next check decides
        ' whether the key is kept.
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If
        ' Keeps digits, backspace (8) and comma (44); any other key, such as "a", is swallowed by
        ' setting Handled.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Applies the same digit, backspace and comma filter to TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True

        End If

    End Sub
    ''' <summary>
    ''' Writes the current barcode to the network table for this local, with each query scoped by
    ''' CodBar and NomeLocale.
    ''' </summary>
    Private Sub sincronizza()

        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()

        Dim SQL As String
        ' The table name is concatenated because identifiers cannot be parameters; the values are
        ' passed as parameters.
        SQL = "SELECT count(*) FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
        Dim dbCommand1 = New MySqlCommand(SQL, objConnection3)
        dbCommand1.Parameters.AddWithValue("@CodBar", TextBox1.Text)
        dbCommand1.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim reader1 = dbCommand1.ExecuteReader()
        reader1.Read()
        Dim numerodiArticoli1 As Integer = reader1(0)
        reader1.Close()


        ' When a row already exists, only the description and date are rewritten; Qt stays as
        ' stored.
        If numerodiArticoli1 > 0 Then
            SQL = "SELECT Qt FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
            Dim dbCommand = New MySqlCommand(SQL, objConnection3)
            dbCommand.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            dbCommand.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim reader = dbCommand.ExecuteReader()
            reader.Read()
            Dim qtaggiornata As Integer = reader(0)
            reader.Close()


            Dim lacqtadeldatabase As Integer = qtaggiornata - Int(TextBox13.Text)
            ' The date is built without zero padding, so single-digit months and days appear as
            ' one digit.
            SQL = "UPDATE `TAB" & IDRete & "` SET `Desc`=@Desc, Data='" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "' WHERE `CodBar`=@CodBar AND `NomeLocale`= @NomeLocale"
            Dim dbCommand3 = New MySqlCommand(SQL, objConnection3)
            ' On update a trailing space is appended to the description; the insert path stores it
            ' as typed.
            dbCommand3.Parameters.AddWithValue("@Desc", TextBox3.Text & " ")
            dbCommand3.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            dbCommand3.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim reader3 As MySqlDataAdapter = dbCommand3.ExecuteScalar()

        Else

            ' Qt is taken from the TextBox13 text, and ID is passed as NULL.
            SQL = "INSERT INTO `TAB" & IDRete & "` (`ID`, `Qt`, `CodBar`, `Desc`, `NomeLocale`, `Data`) VALUES " &
                       "(NULL,@Qt,@CodBar,@Desc,@NomeLocale,'" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "');"
            Dim dbCommand2 = New MySqlCommand(SQL, objConnection3)
            dbCommand2.Parameters.AddWithValue("@Qt", TextBox13.Text)
            dbCommand2.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            dbCommand2.Parameters.AddWithValue("@Desc", TextBox3.Text)
            dbCommand2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim reader2 As MySqlDataAdapter = dbCommand2.ExecuteScalar()

        End If


        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
    End Sub

    ''' <summary>
    ''' Mirrors the value into TextBox17, then recalculates only when no database load is running.
    ''' </summary>
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        TextBox17.Text = TextBox5.Text
        If CaricoDaMerce = 0 Then
            provabottone()
            calcolagiacenza()
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        TextBox16.Text = TextBox6.Text
        If CaricoDaMerce = 0 Then
            provabottone()
            calcolagiacenza()
        End If
    End Sub
    ''' <summary>
    ''' Fills the form from the Merce row that matches the given ID, size and colour, or clears it
    ''' through canc2 when no row matches.
    ''' </summary>
    Private Sub riempicampidaGriglia(ByVal IDMerce As Integer, ByVal Taglia As String, ByVal Colore As String)
        CaricoDaMerce = 1
        ' Any runtime error jumps to L0, which resets the flag and reports and logs the error.
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL, fltr As String
        ' Single quotes in size and colour are doubled, so a colour of D'oro becomes 'D''oro' in
        ' the filter.
        fltr = "ID=" & IDMerce & " AND Campo4='" & Taglia.Replace("'", "''") & "' AND Campo3='" & Colore.Replace("'", "''") & "'"
        SQL = "SELECT count(*) FROM Merce WHERE " & fltr
        Dim dbCommand1 = New OleDb.OleDbCommand(SQL, objConnection)
        Dim reader1 = dbCommand1.ExecuteReader()
        reader1.Read()
        Dim numerodiArticoli1 As Integer = reader1(0)
        reader1.Close()
        If numerodiArticoli1 > 0 Then
            SQL = "SELECT * FROM Merce WHERE " & fltr
            Dim dbCommand = New OleDb.OleDbCommand(SQL, objConnection)
            Dim reader = dbCommand.ExecuteReader()
            reader.Read()
            ' Fields are read by column position, starting at 1, so reordering the Merce columns
            ' would shift the values into the wrong controls.
            TextBox1.Text = reader(1).ToString
            TextBox2.Text = reader(2).ToString
            TextBox3.Text = reader(3).ToString
            TextBox4.Text = reader(4).ToString
            TextBox5.Text = reader(5).ToString
            TextBox6.Text = reader(6).ToString
            TextBox7.Text = reader(7).ToString

            TextBox8.Text = reader(8).ToString
            TextBox9.Text = reader(9).ToString
            TextBox10.Text = reader(10).ToString
            TextBox11.Text = reader(11).ToString
            TextBox12.Text = reader(12).ToString
            ' Clearing first means that if SelectedItem finds no matching list entry the text
            ' stays empty, and the raw value is then written as free text.
            ComboBox2.Text = ""
            ComboBox2.SelectedItem = reader(17).ToString
            If ComboBox2.Text = "" Then ComboBox2.Text = reader(17).ToString
            ' A stored "1" checks the box; any other value, including empty, unchecks it.
            If reader(21).ToString = "1" Then
                CheckBox3.Checked = True
            Else
                CheckBox3.Checked = False
            End If

            If reader(22).ToString = "1" Then
                CheckBox2.Checked = True
            Else
                CheckBox2.Checked = False
            End If

            ' Columns 13 to 16 are joined with no separator into one field.
            TextBox26.Text = reader(13).ToString & reader(14).ToString & reader(15).ToString & reader(16).ToString
            reader.Close()
        Else
            canc2()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        CaricoDaMerce = 0
' Success also falls through here; with Err.Number at 0, nothing is reported.
L0:
        CaricoDaMerce = 0
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & _
                  "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Columns 0, 1 and 2 of the current row supply ID, size and colour. provabottone runs after
    ''' loading because the change handlers skipped it while the flag was set.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        TextBox15.Text = DataGridView1(0, DataGridView1.CurrentRow.Index).Value
        riempicampidaGriglia(CInt(DataGridView1(0, DataGridView1.CurrentRow.Index).Value), CStr(DataGridView1(1, DataGridView1.CurrentRow.Index).Value), CStr(DataGridView1(2, DataGridView1.CurrentRow.Index).Value))
        provabottone()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
End Class
