' Saves the edited goods record on this form to the Merce table through the shared OleDb
' connection, writes a CARICO stock movement, and appends matching entries to Operazioni. The
' form's controls supply every value, and FornitoriID must be kept parallel to the ComboBox2
' items. Each database step opens objConnection only if it is closed and closes it again
' afterwards, so the methods can run in any order. When ModuloROL is 1, a save also checks the
' Internet state through wininet and may call sincronizza. Each method jumps to an On Error label
' that closes the connection, shows a message and appends a line to Error.log.
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Partial Public Class ModMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection flags that InternetGetConnectedState writes to its ByRef argument; valid only
    ''' after ConnessioneInternet has run.
    ''' </summary>
    Private StatoInternet As Integer
    Private Connessione As Boolean
    ''' <summary>
    ''' Read once, when the form instance is built; later edits to Principale.TextBoxROL are not
    ''' seen by this form.
    ''' </summary>
    Private IDRete As String = Principale.TextBoxROL.Text
    Private FornitoriID() As Object
    ''' <summary>
    ''' Only the value 1 turns on the online check and the sync after a save.
    ''' </summary>
    Private ModuloROL As Integer

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' wininet import: the Boolean result says whether a connection exists, the flags come back in
    ''' Description, and the second argument must be 0.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")>
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Writes the form's fields over the Merce row whose ID is in TextBox15. It may then sync
    ''' online, and it logs the save in Operazioni.
    ''' </summary>
    Private Sub caricamerce()
        On Error GoTo Chiudi
        Dim CmdStringa As String
        Dim CmdSql As OleDbCommand
        Dim DataReader As OleDbDataAdapter
        Dim CmdSql1 As OleDbCommand
        Dim DataReader1 As OleDbDataAdapter

        ' The notes text is split into four slots of up to 250 characters each, so at most 1000
        ' characters are stored; unused slots stay empty.
        Dim note(3) As String
        note(0) = ""
        note(1) = ""
        note(2) = ""
        note(3) = ""
        Dim oracalcolo As Integer = 0

        ' RadioButton7 checked gives "U"; otherwise "D".
        Dim sesso_merce As String
        sesso_merce = "U"
        If RadioButton7.Checked = False Then
            sesso_merce = "D"
        End If
        Dim stagione As String
        stagione = "Primavera/Estate"
        If RadioButton4.Checked = True Then
            stagione = "Autunno/Inverno"
        End If
        Dim inventario As Integer
        inventario = 0
        If CheckBox3.Checked = True Then
            inventario = 1
        End If
        Dim moda As Integer
        moda = 0
        If CheckBox2.Checked = True Then
            moda = 1
        End If
        ' Only the date part of DateTimePicker2 is kept; the time of day is dropped.
        Dim data_moda As Date
        Dim dataarr As DateTime
        dataarr = DateTimePicker2.Value
        data_moda = dataarr.Date
        Dim sconto As Integer
        sconto = NumericUpDown1.Value
        ' For 600 characters: slot 0 takes 0–249, slot 1 takes 250–499, then 100 is not above 250,
        ' so slot 2 takes the last 100 and the loop exits. Exactly 250 characters go whole into
        ' slot 0. An empty text gives Substring(0, 0).
        For nota As Integer = 0 To 3
            If TextBox26.Text.Length - (250 * nota) > 250 Then
                note(nota) = TextBox26.Text.Substring(250 * nota, 250)
            Else
                note(nota) = TextBox26.Text.Substring((250 * nota), (TextBox26.Text.Length - (250 * nota)))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim fornitore_nome As String
        Dim fornitore_id As Integer
        fornitore_nome = ComboBox2.Text
        ' FornitoriID must be in the same order as the ComboBox2 items, because the selected index
        ' is used to look up the ID. A text that is no item of the list keeps ID 0.
        If ComboBox2.Text <> "Non definito" And ComboBox2.SelectedIndex >= 0 Then
            ' The selected index maps into FornitoriID, and the element is narrowed to Integer on
            ' assignment.
            fornitore_id = FornitoriID(ComboBox2.SelectedIndex)
        End If
        ' An empty or "Non definito" supplier always becomes ID -1 with that name, whatever the
        ' lookup above gave.
        If fornitore_nome = "" Or fornitore_nome = "Non definito" Then
            fornitore_id = -1
            fornitore_nome = "Non definito"
        End If

        ' OleDb binds "?" markers by position, not by name, so the AddWithValue calls below must
        ' follow the marker order, ending with ID. The supplier ID, sex, season, flags, date and
        ' discount are written into the SQL text instead, with the date in its current-culture
        ' string form.
        CmdStringa = "UPDATE Merce SET CODBAR=?,CODINT=?,Campo1=?,Campo2=?,Campo5=?,Campo6=?,Campo7=?,Campo8=?,Campo9=?,Campo10=?,Nota1=?,Nota2=?,Nota3=?,Nota4=?,FornitoreNome=?,FornitoreID=" & fornitore_id & ",Sesso='" & sesso_merce & "',Stagione='" & stagione & "',Collezione=" & inventario & ",Moda=" & moda & ",DataModa='" & data_moda & "',Sconto=" & sconto & " WHERE ID=?"
        CmdSql = New OleDbCommand(CmdStringa, objConnection)
        CmdSql.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        CmdSql.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        CmdSql.Parameters.AddWithValue("@Campo1", TextBox3.Text)
        CmdSql.Parameters.AddWithValue("@Campo2", TextBox4.Text)
        CmdSql.Parameters.AddWithValue("@Campo5", TextBox7.Text)
        CmdSql.Parameters.AddWithValue("@Campo6", TextBox8.Text)
        CmdSql.Parameters.AddWithValue("@Campo7", TextBox9.Text)
        CmdSql.Parameters.AddWithValue("@Campo8", TextBox10.Text)
        CmdSql.Parameters.AddWithValue("@Campo9", TextBox11.Text)
        CmdSql.Parameters.AddWithValue("@Campo10", TextBox12.Text)
        CmdSql.Parameters.AddWithValue("@Nota1", note(0))
        CmdSql.Parameters.AddWithValue("@Nota2", note(1))
        CmdSql.Parameters.AddWithValue("@Nota3", note(2))
        CmdSql.Parameters.AddWithValue("@Nota4", note(3))
        CmdSql.Parameters.AddWithValue("@FornitoreNome", fornitore_nome)
        ' A non-numeric TextBox15 makes CInt raise an error, which jumps to Chiudi before the
        ' update runs.
        CmdSql.Parameters.AddWithValue("@ID", CInt(TextBox15.Text))
        DataReader = CmdSql.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' ConnessioneInternet must run first so that both fields are current. The sync needs the
        ' API to report a connection, one of four accepted flag values, and a non-empty IDRete.
        ' Without a connection the form closes, but this method keeps running and still writes the
        ' Operazioni entry below.
        If ModuloROL = 1 Then
            ConnessioneInternet()
            If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                If IDRete <> "" Then
                    sincronizza()
                End If
            Else
                MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
                Me.Close()
            End If

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim operatore As String
        operatore = Principale.TextBox6.Text
        ' Date and time are written into the SQL text; Ora is hour:minute without zero padding, so
        ' 9:05 is stored as "9:5".
        CmdStringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        CmdSql1 = New OleDbCommand(CmdStringa, objConnection)
        CmdSql1.Parameters.AddWithValue("@Testo", "Caricata merce: " & TextBox1.Text & "  Q.tà " & TextBox13.Text & "  Data " & DateTimePicker1.Value)
        CmdSql1.Parameters.AddWithValue("@Utente", operatore)
        DataReader1 = CmdSql1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal flow also reaches this label; it then has Err.Number 0 and does nothing.
Chiudi:
        If Err.Number <> 0 Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logerror As String = Application.StartupPath & "\Error.log"
            ' The log line uses day/month/year without padding and appends to Error.log next to
            ' the executable, creating the file if it is missing.
            System.IO.File.AppendAllText(logerror, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Stores the API's result and flags in the form fields that caricamerce tests.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim code As Integer
        Connessione = InternetGetConnectedState(code, 0)
        StatoInternet = code
    End Sub

    ''' <summary>
    ''' Records a CARICO movement for the current item and the warehouse chosen in ComboBox1, then
    ''' logs it to Operazioni.
    ''' </summary>
    Private Sub movimento()
        On Error GoTo movErrore
        'REGISTRO IL MOVIMENTO DEL CARICO
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CmdStringa As String
        Dim CmdSql As OleDbCommand
        Dim DataReader As OleDbDataAdapter
        Dim CmdSql3 As OleDbCommand
        Dim DataReader3 As OleDbDataAdapter
        ' Matches the barcode or a non-empty internal code. The empty-code guard stops blank
        ' CODINT rows from matching a blank TextBox2.
        CmdStringa = "SELECT ID FROM Merce WHERE CODBAR=? OR (CODINT=? AND CODINT<>'')"
        Dim CmdSql1 As OleDbCommand
        Dim DataReader1 As OleDbDataReader
        CmdSql1 = New OleDbCommand(CmdStringa, objConnection)
        CmdSql1.Parameters.AddWithValue("@CODBAR", TextBox1.Text)
        CmdSql1.Parameters.AddWithValue("@CODINT", TextBox2.Text)
        DataReader1 = CmdSql1.ExecuteReader
        ' Only the first matching row is used. If nothing matches, Read returns False and reading
        ' column 0 raises an error, which jumps to movErrore before any insert.
        DataReader1.Read()
        Dim merceID As Integer
        merceID = DataReader1(0)
        DataReader1.Close()
        CmdStringa = "SELECT ID FROM Magazzino WHERE Nome=?"
        Dim CmdSql2 As OleDbCommand
        Dim DataReader2 As OleDbDataReader
        CmdSql2 = New OleDbCommand(CmdStringa, objConnection)
        CmdSql2.Parameters.AddWithValue("@Nome", ComboBox1.Text)
        DataReader2 = CmdSql2.ExecuteReader
        DataReader2.Read()
        Dim magazzino As Integer
        ' The warehouse ID is looked up by its displayed name, so ComboBox1 must hold a name from
        ' Magazzino.
        magazzino = DataReader2(0)
        DataReader2.Close()
        ' Source and destination warehouse are the same ID for a load. The merce and warehouse IDs
        ' are embedded as quoted literals, while date and quantity are bound positionally in that
        ' order.
        CmdStringa = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & merceID & "',?,'CARICO',?,'" & magazzino & "','" & magazzino & "')"
        CmdSql = New OleDbCommand(CmdStringa, objConnection)
        CmdSql.Parameters.AddWithValue("@Data", DateTimePicker1.Value.Date)
        ' The quantity is passed as the raw TextBox13 text.
        CmdSql.Parameters.AddWithValue("@Quantita", TextBox13.Text)
        DataReader = CmdSql.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'SCRIVO L'OPERAZIONE NELL'ACCOUNT
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim operatore As String
        operatore = Principale.TextBox6.Text
        CmdStringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?)"
        CmdSql3 = New OleDbCommand(CmdStringa, objConnection)
        CmdSql3.Parameters.AddWithValue("@Testo", "Movimento CARICO merce: " & TextBox1.Text & "  Q.tà " & TextBox13.Text & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text)
        CmdSql3.Parameters.AddWithValue("@Utente", operatore)
        DataReader3 = CmdSql3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
movErrore:
        If Err.Number <> 0 Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logerror As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(logerror, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        provabottone()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        provabottone()
    End Sub

    ''' <summary>
    ''' The button's caption decides which barcode form opens as an MDI child of Principale; any
    ''' other caption does nothing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Button3.Text = "Stampa EAN-13" Then
            CodBarCreator.MdiParent = Principale
            CodBarCreator.Show()
        End If
        If Button3.Text = "Stampa UPC" Then
            CodBarCreatorUPC.MdiParent = Principale
            CodBarCreatorUPC.Show()
        End If
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typing in ComboBox1, so a warehouse can only be
    ''' picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Re-evaluates the button state first, then recalculates stock for the newly selected
    ''' warehouse.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        provabottone()
        calcolagiacenza()
    End Sub

End Class
