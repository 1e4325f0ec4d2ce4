' Handles stock loading for the CaricoMerce form. Clicking a grid row looks up an item variant by
' ID, size and colour in the local OleDb Merce table and copies its columns into the form's
' controls. sincronizza adds the entered quantity to the MySQL table named TAB plus IDRete, and
' inserts a row when the barcode is new for this NomeLocale. CaricoDaMerce is raised while a grid
' fill runs, so the TextBox5 and TextBox6 handlers skip provabottone and calcolagiacenza until the
' fill ends. ControllaROL sets ModuloROL from a count in the local database.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class CaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run when the form instance is built, so the connection, IDRete and
    ''' NomeLocale reflect Principale at that moment; later edits in Principale are not seen here.
    ''' </summary>
    Private objConnection3 As MySqlConnection = Principale.ConnessioneRete()
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    Dim ModuloROL As Integer
    ''' <summary>
    ''' Holds 1 while riempicampidaGriglia writes a record into the controls and 0 otherwise; the
    ''' TextChanged handlers check it to avoid recalculating on every field write.
    ''' </summary>
    Dim CaricoDaMerce As Integer

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Looks up the row for barcode TextBox1 and this NomeLocale. If one exists, its Qt is
    ''' increased by TextBox13; otherwise a new row is inserted with TextBox13 as Qt and TextBox3 as
    ''' Desc. In both cases Data is set to today.
    ''' </summary>
    Private Sub sincronizza()
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If
        Dim command4 As MySqlCommand
        Dim reader4 As MySqlDataReader
        Dim dl As Integer
        Dim cc As Object

        ' The table name is concatenated from IDRete because identifiers cannot be bound as
        ' parameters; only the values are.
        cc = "SELECT count(*) FROM `TAB" + IDRete + "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
        command4 = New MySqlCommand(cc, objConnection3)
        command4.Parameters.AddWithValue("@CodBar", TextBox1.Text)
        command4.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        reader4 = command4.ExecuteReader
        reader4.Read()
        dl = reader4.Item(0)
        reader4.Close()

        If dl > 0 Then
            Dim OldQt As Integer
            Dim NewQt As Integer
            Dim result4 As MySqlDataAdapter
            Dim Command6 As MySqlCommand
            Dim Reader6 As MySqlDataReader

            cc = "SELECT Qt FROM `TAB" + IDRete + "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
            Command6 = New MySqlCommand(cc, objConnection3)
            Command6.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            Command6.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Reader6 = Command6.ExecuteReader
            Reader6.Read()
            ' Only the first matching row's Qt is read, while the UPDATE below writes the new
            ' total to every row that matches.
            OldQt = Reader6.Item(0)
            Reader6.Close()

            ' Example: a stored Qt of 10 and a TextBox13 entry of "5" give NewQt 15; Int truncates
            ' a fractional entry toward negative infinity.
            NewQt = OldQt + Int(TextBox13.Text)
            ' The date is built as year-month-day with no leading zeros on single-digit months or
            ' days.
            cc = "UPDATE `TAB" + IDRete + "` SET `Qt`='" + CStr(NewQt) + " ', Data='" + DateTime.Today.Year.ToString + "-" + DateTime.Today.Month.ToString + "-" + DateTime.Today.Day.ToString + "' WHERE `CodBar`=@CodBar AND `NomeLocale`= @NomeLocale"
            Command6 = New MySqlCommand(cc, objConnection3)
            Command6.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            Command6.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            result4 = Command6.ExecuteScalar
        Else
            Dim result5 As MySqlDataAdapter
            Dim Command7 As MySqlCommand
            ' ID is passed as NULL so the database assigns it.
            cc = "INSERT INTO `TAB" + IDRete + "` (`ID`, `Qt`, `CodBar`, `Desc`, `NomeLocale`, `Data`) VALUES "
            cc = cc + "(NULL," + "@Qt,@CodBar,@Desc,@NomeLocale,'" + DateTime.Today.Year.ToString + "-" + DateTime.Today.Month.ToString + "-" + DateTime.Today.Day.ToString + "');"
            Command7 = New MySqlCommand(cc, objConnection3)
            Command7.Parameters.AddWithValue("@Qt", TextBox13.Text)
            Command7.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            Command7.Parameters.AddWithValue("@Desc", TextBox3.Text)
            Command7.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            result5 = Command7.ExecuteScalar
        End If


        ' Reached only when none of the queries above throws.
        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads Sblocco from DatiSoftware row 0, appends "MMS" and counts the Table19 rows that have
    ''' CODICE 'ROL', CampoA2 'B' and that Note2 value.
    ''' </summary>
    Private Sub ControllaROL()
        Dim Command6 As System.Data.OleDb.OleDbCommand
        Dim reader6 As System.Data.OleDb.OleDbDataReader
        ' Any failing statement is skipped; if the count cannot be read, dl keeps its initial 0
        ' and ModuloROL ends at 0.
        On Error Resume Next
        Dim Cripta As String
        Dim dl As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Command8 As System.Data.OleDb.OleDbCommand
        Dim reader8 As System.Data.OleDb.OleDbDataReader

        Dim cc As Object
        cc = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Command8 = New System.Data.OleDb.OleDbCommand(cc, objConnection)
        reader8 = Command8.ExecuteReader
        reader8.Read()
        Cripta = reader8.Item(0)
        reader8.Close()


        ' OleDb binds ? placeholders by position, so the name given to the parameter below has no
        ' effect; only the order of the AddWithValue calls matters.
        cc = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        Command6 = New System.Data.OleDb.OleDbCommand(cc, objConnection)
        Command6.Parameters.AddWithValue("@Note2", Cripta + "MMS")
        reader6 = Command6.ExecuteReader
        reader6.Read()
        dl = reader6.Item(0)
        reader6.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' ModuloROL is 1 only for exactly one match; zero matches and more than one both give 0.
        If dl = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the value into TextBox16; recalculation runs only for user edits, not during a grid
    ''' fill.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        TextBox16.Text = TextBox6.Text
        If CaricoDaMerce = 0 Then
            provabottone()
            calcolagiacenza()
        End If

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        TextBox17.Text = TextBox5.Text
        If CaricoDaMerce = 0 Then
            provabottone()
            calcolagiacenza()
        End If

    End Sub
    ''' <summary>
    ''' The flag is set first so that writing TextBox5 and TextBox6 below does not trigger
    ''' provabottone and calcolagiacenza.
    ''' </summary>
    Private Sub riempicampidaGriglia(ByVal IDMerce As Integer, ByVal Taglia As String, ByVal Colore As String)
        CaricoDaMerce = 1
        ' Any error jumps to fine, which resets the flag, closes the connection, shows the error
        ' number and appends a line to Error.log.
        On Error GoTo fine
        Dim dl As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim command3 As System.Data.OleDb.OleDbCommand
        Dim reader3 As System.Data.OleDb.OleDbDataReader
        Dim cc, Condizione As String
        Dim command4 As System.Data.OleDb.OleDbCommand
        Dim reader4 As System.Data.OleDb.OleDbDataReader

        ' Size and colour are embedded as SQL literals with single quotes doubled, so O'Neil
        ' becomes O''Neil; IDMerce is an Integer, so CStr yields only digits and a sign.
        Condizione = "ID=" + CStr(IDMerce) + " AND Campo4='" + Taglia.Replace("'", "''") + "' AND Campo3='" + Colore.Replace("'", "''") + "'"

        cc = "SELECT count(*) FROM Merce WHERE " + Condizione
        command3 = New System.Data.OleDb.OleDbCommand(cc, objConnection)
        reader3 = command3.ExecuteReader
        reader3.Read()
        dl = reader3.Item(0)
        reader3.Close()

        If dl > 0 Then
            cc = "SELECT * FROM Merce WHERE " + Condizione
            command4 = New System.Data.OleDb.OleDbCommand(cc, objConnection)
            reader4 = command4.ExecuteReader
            reader4.Read()
            ' Columns are read by ordinal: 1 to 12 fill TextBox1 to TextBox12, 13 to 16 are joined
            ' into TextBox26, 17 feeds ComboBox2, and 21 and 22 drive the check boxes. Reordering
            ' the Merce columns shifts all of these.
            TextBox1.Text = reader4.Item(1).ToString
            TextBox2.Text = reader4.Item(2).ToString
            TextBox3.Text = reader4.Item(3).ToString
            TextBox4.Text = reader4.Item(4).ToString
            TextBox5.Text = reader4.Item(5).ToString
            TextBox6.Text = reader4.Item(6).ToString
            TextBox7.Text = reader4.Item(7).ToString
            TextBox8.Text = reader4.Item(8).ToString
            TextBox9.Text = reader4.Item(9).ToString
            TextBox10.Text = reader4.Item(10).ToString
            TextBox11.Text = reader4.Item(11).ToString
            TextBox12.Text = reader4.Item(12).ToString
            ' Only the exact text "1" counts as checked; any other value, including an empty one,
            ' unchecks.
            If reader4.Item(21).ToString = "1" Then
                CheckBox3.Checked = True
            Else
                CheckBox3.Checked = False
            End If
            If reader4.Item(22).ToString = "1" Then
                CheckBox2.Checked = True
            Else
                CheckBox2.Checked = False
            End If

            ' Clearing first lets the test below tell whether SelectedItem found a matching list
            ' entry; if it did not, the text is set directly so values missing from the list still
            ' show.
            ComboBox2.Text = ""
            ComboBox2.SelectedItem = reader4.Item(17).ToString

            If ComboBox2.Text = "" Then
                ComboBox2.Text = reader4.Item(17).ToString
            End If

            TextBox26.Text = reader4.Item(13).ToString + reader4.Item(14).ToString + reader4.Item(15).ToString + reader4.Item(16).ToString
            reader4.Close()
        Else
            ' When no variant matches, canc2 is called instead of filling the fields.
            canc2()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ' The normal path also falls through into fine, where Err.Number is 0 and nothing is
        ' reported.
        CaricoDaMerce = 0
fine:
        CaricoDaMerce = 0
        If Err.Number <> 0 Then
            objConnection.Close()
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds the day/month/year and hour:minute without padding, then the
            ' error number, Err.Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Columns 0, 1 and 2 of the current row are passed as ID, size and colour and are
        ' converted implicitly to Integer and String.
        riempicampidaGriglia(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value, DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value, DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value)
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    Private Sub TextBox26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.TextChanged

    End Sub

    Private Sub Label33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label33.Click

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every key press as handled blocks typing, so ComboBox3 changes only by picking
        ' an entry from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        TextBox12.Text = ComboBox3.Text
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        ' The Date is converted implicitly to text in the current culture's format.
        TextBox11.Text = DateTimePicker2.Value.Date
    End Sub

End Class
