' Shows one customer's record in a form reached either from the customer list (AnagraficaClienti)
' or from the schedule (Scadenzario). On load it takes the customer ID from whichever of those two
' forms is visible, then runs a fixed chain of fill routines. One of them, riempitaglie, reads
' that customer's Taglie row through the shared objConnection into ten text boxes. On closing it
' hands control back: it shows the customer list again, or pushes the schedule's date picker
' through a change so that its ValueChanged handlers run.
Imports MySql.Data.MySqlClient
Imports MySql
Imports MySql.Data
Partial Public Class SchedaCliente2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-created controls. Ten of these TextBox fields receive the Taglie columns read in
    ''' riempitaglie.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button5s As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Sub SchedaCliente2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With chiusura left at 0 and no schedule on screen, the customer list is reopened as an
        ' MDI child of Principale. This replaces the list that SchedaCliente2_Load closed.
        If chiusura = 0 And Scadenzario.Visible = False Then
            AnagraficaClienti.MdiParent = Principale
            AnagraficaClienti.Show()
        End If

        ' When the schedule is open, its date picker is moved one day forward and then back. Each
        ' assignment changes Value, so ValueChanged fires twice, and the picker ends on the
        ' original date.
        If Scadenzario.Visible = True Then
            Dim myDate As DateTime = Scadenzario.DateTimePicker1.Value

            Scadenzario.DateTimePicker1.Value = myDate.AddDays(1)
            Scadenzario.DateTimePicker1.Value = myDate

        End If
    End Sub

    Private Sub SchedaCliente2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If AnagraficaClienti.Visible = True Then
            ' Takes the ID from column 0 of the list's current row. This needs a current row in
            ' that grid. The ID is read before the list form is closed.
            ID = AnagraficaClienti.DataGridView1.Item(0, AnagraficaClienti.DataGridView1.CurrentRow.Index).Value

            AnagraficaClienti.Close()
        Else
            ' When the list is not visible, the form was opened from the schedule, and the ID is
            ' taken as the text of its TextBox10.
            ID = Scadenzario.TextBox10.Text
        End If


        'LA FUNZIONE SOTTO SERVE PER IL MODULO FIDELITYCARD

        ModuloFidelity()

        ' riempitaglie uses the ID assigned above as its query parameter, so ID must be set before
        ' this chain runs.
        riempicomboora2()
        riempicampianagrafica()
        controlloprivacy()

        riempilistaappuntamenti()

        riempitaglie()

    End Sub

    Private Sub riempitaglie()
        ' objConnection is shared. It is opened only when closed, and riempitaglie closes it again
        ' at the end, so it is left closed after this routine.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlstring As String
        Dim objCommand As OleDb.OleDbCommand
        Dim daitaglie As OleDb.OleDbDataReader

        sqlstring = "SELECT * FROM Taglie WHERE IDCliente=?"
        objCommand = New OleDb.OleDbCommand(sqlstring, objConnection)
        ' OleDb binds parameters by position, so the "?" name is ignored and this value fills the
        ' single placeholder in the WHERE clause.
        objCommand.Parameters.AddWithValue("?", CStr(ID))

        daitaglie = objCommand.ExecuteReader()
        ' A customer without sizes yet has no Taglie row: the boxes stay empty.
        If daitaglie.Read() Then


        ' Fields are read by ordinal, so columns 2 to 11 of Taglie map in table order onto the ten
        ' boxes, and columns 0 and 1 are not displayed. Reordering the table's columns would shift
        ' every box. Only the first matching row is used.
        TextBox18.Text = daitaglie(2).ToString
        TextBox19.Text = daitaglie(3).ToString
        TextBox20.Text = daitaglie(4).ToString
        TextBox24.Text = daitaglie(5).ToString
        TextBox25.Text = daitaglie(6).ToString
        TextBox28.Text = daitaglie(7).ToString
        TextBox27.Text = daitaglie(8).ToString
        TextBox21.Text = daitaglie(9).ToString
        TextBox22.Text = daitaglie(10).ToString
        TextBox23.Text = daitaglie(11).ToString
        End If

        ' The reader is closed before the connection, and it is closed whether or not a row was
        ' found.
        daitaglie.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the whole hours of one day and preselects nine o'clock.
    ''' </summary>
    Private Sub riempicomboora2()
        ComboBox2.Items.Clear()
        Dim co As Integer = 0
        ' The loop runs for co from 0 to 23, which gives 24 entries from "0:00" to "23:00". The
        ' hours are not zero-padded, so co = 9 produces "9:00".
        Do While co < 24
            ComboBox2.Items.Add(co & ":00")
            co = co + 1
        Loop
        ' SelectedText writes this string into the combo's edit text rather than selecting an item
        ' by index. The string matches the format of the ninth-hour entry added above.
        ComboBox2.SelectedText = "9:00"
    End Sub

End Class
