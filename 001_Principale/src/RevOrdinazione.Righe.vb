' Supports an order-revision form: it fills cascading combo boxes from the Access "Merce" table,
' clears the invoice grid and customer fields, and saves the revised order. All queries share
' objConnection, and each routine opens it only if closed and closes it at the end. Picking a
' value in ComboBox5 clears the dependent fields and calls RiempiTaglie, which lists the distinct
' Campo4 values for that Campo6 in ComboBox11. AutoRiempiRiga then uses the Campo6/Campo4/Campo3
' triple to fill TextBox11 and TextBox12. On a runtime error, either query routine closes the
' connection, shows a message and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The path comes from Principale.TextBox5 when this form instance is constructed, so later
    ''' edits to that box do not change this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Resets the form for a new order: it empties the line grid, zeroes the totals, blanks the
    ''' customer fields and hides Button2.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        ' Assumes DataGridView2 has at least four rows and DataGridView3 at least one;
        ' otherwise the indexing throws.
        AzzeraTotali(DataGridView2, DataGridView3)
        cancelladaticliente()
        Button2.Visible = False
    End Sub
    ''' <summary>
    ''' Only the customer fields are blanked here; TextBox11/TextBox12 and the combo boxes keep
    ''' their values.
    ''' </summary>
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Every typed character is discarded, so ComboBox4 can change only by selecting an item,
        ' never by free text.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only if Button3 and Button5 are both enabled when the selection
        ' changes; either one disabled turns it off.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the existing instance on each click.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Clearing the dependent lists and price fields first stops values from the previous
        ' ComboBox5 choice from surviving a failed or empty lookup.
        ComboBox11.Items.Clear()
        ComboBox10.Items.Clear()
        ComboBox11.Text = ""
        ComboBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ' Only a single space skips the lookup; any other text, including an empty string, runs
        ' RiempiTaglie.
        If ComboBox5.Text <> " " Then

            RiempiTaglie()
        Else
            ComboBox11.Text = ""
            ComboBox10.Text = ""
        End If

    End Sub
    Private Sub RiempiTaglie()
        ' Any runtime error jumps to errore, which closes the connection and logs it instead of
        ' raising.
        On Error GoTo errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ContaFornitori As Integer
        Dim sqlstringa As String
        Dim sqlcomando As OleDbCommand
        Dim Lettore As OleDbDataReader
        Dim campofinale As String
        campofinale = ComboBox5.Text
        ' The distinct values go in a subquery so count(*) counts values, not rows; OleDb binds
        ' "?" by position, not by name.
        sqlstringa = "SELECT count(*) FROM (Select distinct (Campo4) FROM Merce WHERE Campo6=?)"

        sqlcomando = New OleDbCommand(sqlstringa, objConnection)
        sqlcomando.Parameters.AddWithValue("?", campofinale)
        Lettore = sqlcomando.ExecuteReader
        Lettore.Read()
        ContaFornitori = Lettore(0)
        Lettore.Close()
        If ContaFornitori > 0 Then


            sqlstringa = "SELECT Campo4 FROM (Select distinct (Campo4) FROM Merce WHERE Campo6=?)"
            Dim sqlcomando2 As New OleDbCommand(sqlstringa, objConnection)
            sqlcomando2.Parameters.AddWithValue("?", campofinale)
            Dim Lettore2 As OleDbDataReader
            Lettore2 = sqlcomando2.ExecuteReader

            ' The loop reads exactly the number of rows counted above. For example, if three
            ' distinct Campo4 values exist for the chosen Campo6, it adds three items. If the
            ' table changed between the two queries, Read would run past the end, the indexer
            ' would throw, and errore would handle it.
            For i As Integer = 0 To ContaFornitori - 1
                Lettore2.Read()
                ComboBox11.Items.Add(Lettore2(0).ToString)

            Next
            Lettore2.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
' The connection is closed before logging so the next routine can reopen it.
objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logfile As String = Application.StartupPath & "\Error.log"
            ' Minutes are not zero-padded, so 9:05 is written as "Ora:9:5".
            IO.File.AppendAllText(logfile, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub
    Private Sub AutoRiempiRiga()
        On Error GoTo errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ContaArticoli As Integer
        Dim sqlstringa As String
        Dim sqlcomando As OleDbCommand
        Dim Lettore As OleDbDataReader
        Dim campofinale As String
        campofinale = ComboBox5.Text
        ' The three parameters must be added in the same order as the "?" marks: Campo6, Campo4,
        ' Campo3.
        sqlstringa = "SELECT count(*) FROM Merce WHERE Campo6=? AND Campo4=? AND Campo3=?"

        sqlcomando = New OleDbCommand(sqlstringa, objConnection)
        sqlcomando.Parameters.AddWithValue("?", campofinale)
        sqlcomando.Parameters.AddWithValue("?", ComboBox11.Text)
        sqlcomando.Parameters.AddWithValue("?", ComboBox10.Text)
        Lettore = sqlcomando.ExecuteReader
        Lettore.Read()
        ContaArticoli = Lettore(0)
        Lettore.Close()
        ' With no match, TextBox11 and TextBox12 keep whatever they held before.
        If ContaArticoli > 0 Then


            sqlstringa = "SELECT * FROM Merce WHERE Campo6=? AND Campo4=? AND Campo3=?"
            Dim sqlcomando2 As New OleDbCommand(sqlstringa, objConnection)
            sqlcomando2.Parameters.AddWithValue("?", campofinale)
            sqlcomando2.Parameters.AddWithValue("?", ComboBox11.Text)
            sqlcomando2.Parameters.AddWithValue("?", ComboBox10.Text)
            Dim Lettore2 As OleDbDataReader
            Lettore2 = sqlcomando2.ExecuteReader
            ' Only the first matching row is read, so with duplicate triples the row the provider
            ' returns first supplies the values.
            Lettore2.Read()
            ' Values are taken by column position 3 and 4 of SELECT *, so a change in the table's
            ' column order changes what lands in these boxes.
            TextBox11.Text = Lettore2(3).ToString 'costo
            TextBox12.Text = Lettore2(4).ToString 'iva

            Lettore2.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logfile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(logfile, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        ' The confirmation appears once emettifattura returns without raising an error.
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub
End Class
