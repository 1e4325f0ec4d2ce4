' Windows form for loading goods into a warehouse. On Load it fills a warehouse list and a
' supplier list from a Jet OLE DB database, keeping arrays of their IDs that line up with the list
' positions. The operator enters a product by one of two codes, picked with the radio buttons.
' riempicampi2 can copy the Merce row that matches the internal code into the detail fields.
' provabottone enables the load button only when a code and a warehouse are present, plus a
' quantity in one case. The load button checks colour and size, asks for confirmation on zero
' prices, runs the fixed chain of load steps in BottoneCarica and clears the form; the database
' methods shown share one connection, opening it only when it is closed.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class CaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form object is built, so
    ''' later edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Required length of the code in TextBox1 for the quantity branch of provabottone; a length of
    ''' 12 is accepted there separately.
    ''' </summary>
    Dim LUNGHEZZA As Integer = 13
    ''' <summary>
    ''' Warehouse IDs, filled in the same order as ComboBox1 items (sorted by Nome), so
    ''' ComboBox1.SelectedIndex indexes this array.
    ''' </summary>
    Dim MAGAZZINO As Integer()
    ''' <summary>
    ''' Set to 1 by riempicombomagazzini when the Magazzino table is empty.
    ''' </summary>
    Dim chiudi As Integer
    ''' <summary>
    ''' FornitoriID and FIDxDemerito both receive column 0 of each Fornitori row, in the order names
    ''' are added to ComboBox2.
    ''' </summary>
    Dim FornitoriID As Object()
    Public FIDxDemerito As Object()
    ''' <summary>
    ''' When this equals 1, BottoneCarica runs CALCOLASTATICO before calcolagiacenza.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button

    Private Sub riempicampi2()

        ' Both success and failure end at errorHandler; on success Err.Number is 0 and the block
        ' there does nothing.
        On Error GoTo errorHandler

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCmdSelect As OleDbCommand
        Dim objDR As OleDbDataReader

        Dim strSQL As String

        strSQL = "SELECT * FROM Merce WHERE CODINT=?"

        objCmdSelect = New OleDbCommand(strSQL, objConnection)
        ' OleDb binds parameters by position to the ? placeholder, so the name given here does not
        ' matter.
        objCmdSelect.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        objDR = objCmdSelect.ExecuteReader()

        ' The return value of Read is not checked: when no Merce row has this CODINT, the first
        ' Item access raises an error and control jumps to errorHandler.
        objDR.Read()
        ' The fields are filled by column position, so any change to the column order of Merce
        ' shifts every field.
        TextBox3.Text = objDR.Item(3).ToString()
        TextBox4.Text = objDR.Item(4).ToString()
        TextBox5.Text = objDR.Item(5).ToString()
        TextBox6.Text = objDR.Item(6).ToString()
        TextBox7.Text = objDR.Item(7).ToString()
        TextBox8.Text = objDR.Item(8).ToString()
        TextBox9.Text = objDR.Item(9).ToString()
        TextBox10.Text = objDR.Item(10).ToString()
        TextBox11.Text = objDR.Item(11).ToString()
        TextBox12.Text = objDR.Item(12).ToString()
        ' Columns 13 to 16 are joined with no separator, so for example "A", "1", "", "B" become
        ' "A1B".
        TextBox26.Text = objDR.Item(13).ToString() & objDR.Item(14).ToString() & objDR.Item(15).ToString() & objDR.Item(16).ToString
        TextBox1.Text = objDR.Item(1).ToString()
        ' If the stored supplier name is not one of the loaded items, ComboBox2 can show nothing,
        ' so the next line writes the name as plain text.
        ComboBox2.SelectedItem = objDR.Item(17).ToString
        If ComboBox2.Text = "" Then ComboBox2.Text = objDR.Item(17).ToString
        objDR.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the startup folder, with the date as
            ' day/month/year, the hour and minute, the error number, Err.Erl and the description.
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    Private Sub CaricoMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ControllaROL runs before anything else on Load.
        ControllaROL()

        ' TextBox4 is one of the two price fields checked in BottoneCarica; it is shown only when
        ' Principale.TextBox1 reads "Amministratore".
        If Principale.TextBox1.Text <> "Amministratore" Then
            TextBox4.Visible = False
            Label4.Visible = False
        Else
            TextBox4.Visible = True
            Label4.Visible = True
        End If

        ' Checking RadioButton1 raises its CheckedChanged handler, which enables TextBox1 and
        ' shows Button4.
        RadioButton1.Checked = True
        TextBox13.Text = "0"
        ' Warehouses are loaded before suppliers. riempicombomagazzini has no error handler of its
        ' own, so its errors surface in this Load handler.
        riempicombomagazzini()
        riempiCombo()
    End Sub

    Private Sub riempiCombo()

        On Error GoTo errorHandler

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCmdSelect As OleDbCommand
        Dim objDR As OleDbDataReader

        Dim strSQL As String

        Dim PassCI As Object

        ' The row count is read first so the arrays can be sized. The loop then reads exactly that
        ' many rows from the second query.
        strSQL = "SELECT count(*) FROM Fornitori"
        objCmdSelect = New OleDbCommand(strSQL, objConnection)
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        PassCI = objDR.Item(0)
        objDR.Close()

        ' PassCI is an Object holding the count, so this comparison and the ReDim bounds are
        ' resolved at run time.
        If PassCI > 0 Then
            ReDim FornitoriID(PassCI - 1), FIDxDemerito(PassCI - 1)
            strSQL = "SELECT * FROM Fornitori"
            Dim objCmdSelect2 As OleDbCommand
            Dim objDR2 As OleDbDataReader
            objCmdSelect2 = New OleDbCommand(strSQL, objConnection)
            objDR2 = objCmdSelect2.ExecuteReader()

            Dim x As Integer = 0
            Dim y As Integer
            For y = 0 To PassCI - 1
                objDR2.Read()
                ' Items are appended without clearing ComboBox2; only Load calls this method here.
                Dim R As Integer = ComboBox2.Items.Add(objDR2.Item(1).ToString)

                ' x grows with each added name, so position x in both arrays matches the ComboBox2
                ' item index when the list starts empty and unsorted.
                FornitoriID(x) = objDR2.Item(0)
                FIDxDemerito(x) = objDR2.Item(0)

                x += 1
            Next
            objDR2.Close()
        Else
            ' With no suppliers the combo is disabled and shows a placeholder text instead of a
            ' choice.
            ComboBox2.Enabled = False
            ComboBox2.Text = "Nessun Forniotre"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    Private Sub riempicombomagazzini()
        ' The list is cleared first, so this method can be rerun, for example after a warehouse is
        ' added.
        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCmdSelect As OleDbCommand
        Dim objDR As OleDbDataReader
        Dim strSQL As String
        Dim PassCI As Integer
        Dim y As Integer

        strSQL = "SELECT count(*) FROM Magazzino"
        objCmdSelect = New OleDbCommand(strSQL, objConnection)
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        PassCI = objDR.Item(0)
        objDR.Close()

        If PassCI > 0 Then
            ComboBox1.Enabled = True
            ComboBox1.Text = ""
            strSQL = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim objCmdSelect2 As OleDbCommand
            Dim objDR2 As OleDbDataReader
            objCmdSelect2 = New OleDbCommand(strSQL, objConnection)
            objDR2 = objCmdSelect2.ExecuteReader()


            ' MAGAZZINO is resized to the count, and slot y receives the ID of the y-th row of the
            ' name-sorted query, matching ComboBox1 item y.
            ReDim MAGAZZINO(PassCI - 1)
            For y = 0 To PassCI - 1
                objDR2.Read()
                ComboBox1.Items.Add(objDR2.Item(1))
                MAGAZZINO(y) = CInt(objDR2.Item(0))
            Next
            objDR2.Close()

            ' The first warehouse by name is preselected, so ComboBox1.Text is non-empty, as
            ' provabottone and BottoneCarica require.
            ComboBox1.SelectedIndex = 0
        Else
            ' A disabled ComboBox1 makes the condition in provabottone false, so Button1 stays
            ' disabled while no warehouse exists.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            MsgBox("Prima di poter caricare la merce" & Chr(13) & "bisogna inserire almeno un magazzino.", vbInformation)
            chiudi = 1

            If MsgBox("Si desidera inserire ora un magazzino?", vbYesNo) = MsgBoxResult.Yes Then
                ' The warehouse entry form opens as an MDI child of Principale, and this form
                ' minimizes instead of closing.
                InsMagazzino.MdiParent = Principale
                InsMagazzino.Show()
                WindowState = FormWindowState.Minimized
            Else
                TextBox1.Enabled = False
            End If

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' RadioButton1 selects entry by TextBox1 and RadioButton2 selects entry by TextBox2.
    ''' Unchecking RadioButton1, which happens when RadioButton2 is chosen, also hides Button4.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            TextBox1.Enabled = True
            TextBox2.Enabled = False
            TextBox1.Focus()
            Button4.Visible = True
        Else
            Button4.Visible = False
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            TextBox2.Enabled = True
            TextBox1.Enabled = False
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        canc()
    End Sub

    ''' <summary>
    ''' Full reset. The price fields go back to "0,00", the exact text that BottoneCarica treats as
    ''' a zero price. ComboBox3.SelectedIndex = 0 needs at least one item in ComboBox3.
    ''' </summary>
    Private Sub canc()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "0,00"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = "0,00"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ComboBox3.SelectedIndex = 0
        TextBox13.Text = "0"
        TextBox14.Text = "0"
        TextBox26.Text = ""
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        NumericUpDown1.Value = 0
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        ' Setting false then true forces CheckedChanged to run even when RadioButton1 was already
        ' checked, so TextBox1 is always re-enabled and focused.
        RadioButton1.Checked = False
        RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' Like canc, but it keeps TextBox1, TextBox14, the combos, the checkboxes and the radio
    ''' choice.
    ''' </summary>
    Private Sub canc2()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "0,00"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = "0,00"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox26.Text = ""
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text <> "" Then
            ' Reassigning Text raises TextChanged again. The second pass finds nothing left to
            ' trim, and text made only of spaces becomes "" and takes the Else branch.
            TextBox2.Text = (TextBox2.Text).TrimStart(" "c)
        Else
            ' The detail fields are locked and the button state recomputed only when both code
            ' boxes are empty.
            If TextBox1.Text = "" Then
                disattivasecondostep()
                provabottone()
            End If
        End If
    End Sub

    Private Sub attivasecondostep()
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True
        TextBox13.Enabled = True
        TextBox26.Enabled = True
        DateTimePicker1.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike attivasecondostep, this leaves TextBox1 and TextBox2 untouched so a code can still be
    ''' typed.
    ''' </summary>
    Private Sub disattivasecondostep()
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TextBox11.Enabled = False
        TextBox12.Enabled = False
        TextBox13.Enabled = False
        TextBox26.Enabled = False
        DateTimePicker1.Enabled = False
    End Sub

    Private Sub provabottone()
        ' An empty quantity is treated as "0" so Int receives text it can convert.
        Dim qta As Object = TextBox13.Text
        If TextBox13.Text = "" Then qta = "0"

        ' A warehouse is needed in every case. And binds tighter than Or, so a 12-character
        ' TextBox1 or an internal code enables Button1 even with quantity 0. All operands are
        ' evaluated, and Int on non-numeric text raises an error.
        If ((Int(qta) > 0 And TextBox1.Text.Length = LUNGHEZZA Or TextBox1.Text.Length = 12 Or TextBox2.Text <> "") And ComboBox1.Enabled And ComboBox1.Text <> "") Then
            ' Worked case: a 13-character TextBox1 with quantity "5" and a selected warehouse
            ' enables the button; with quantity "0" it does not, unless TextBox2 holds text.
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        ' Only typed digits and Backspace reach TextBox13; every other key is dropped by setting
        ' Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Trailing spaces are trimmed first, so a colour or size made only of spaces counts as
        ' missing and stops the load before any database step.
        If TextBox5.Text.TrimEnd(" "c) = "" Then
            MsgBox("E' necessario indicare il colore.", vbExclamation)
            Exit Sub
        End If

        If TextBox6.Text.TrimEnd(" "c) = "" Then
            MsgBox("E' necessario indicare la taglia.", vbExclamation)
            Exit Sub
        End If

        BottoneCarica()
    End Sub

    Private Sub BottoneCarica()
        'Prima di tutto controllo che se non sono a ZERO e chiedo all'operatore di confermare
        If TextBox4.Text = "0,00" Or TextBox9.Text = "0,00" Then
            If MsgBox("Prezzo d'acquisto e/o prezzo di vendita pari a €0,00." & Chr(13) & "Caricare ugualmente?", vbYesNo) = MsgBoxResult.Yes Then
                If ComboBox1.Text <> "" Then
                    ' Both branches run the same chain in this order: the two code checks,
                    ' caricamerce, caricaMateriale, movimento, CALCOLASTATICO when
                    ' controlloDUE_ZERO is 1, and then calcolagiacenza.
                    controlloCODEST()
                    controlloCODINT()
                    caricamerce()
                    caricaMateriale()
                    movimento()
                    If controlloDUE_ZERO = 1 Then
                        CALCOLASTATICO()
                    End If
                    calcolagiacenza()

                    TextBox13.Text = ""
                    MsgBox("La merce è stata caricata.")

                    ' canc sets TextBox13 back to "0" right after it was emptied, and TextBox1
                    ' receives focus for the next item.
                    canc()
                    TextBox1.Focus()
                Else
                    ' Refusing the zero-price prompt leaves the form unchanged, and a missing
                    ' warehouse stops the load with this message.
                    MsgBox("Nessun Magazzino di destinazione specificato!", vbExclamation)
                End If
            End If
        Else
            If ComboBox1.Text <> "" Then
                controlloCODEST()
                controlloCODINT()
                caricamerce()
                caricaMateriale()
                movimento()
                If controlloDUE_ZERO = 1 Then
                    CALCOLASTATICO()
                End If
                calcolagiacenza()

                TextBox13.Text = ""
                MsgBox("La merce è stata caricata.")

                canc()
                TextBox1.Focus()

            Else
                MsgBox("Nessun Magazzino di destinazione specificato!", vbExclamation)
            End If
        End If
    End Sub

End Class
