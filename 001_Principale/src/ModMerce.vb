' Saves product data from this form into an Access database opened through the Jet OLE DB
' provider, and keeps product codes distinct there. One routine checks the external code against
' the Merce table and, on a clash or an empty code, rewrites the code box with a numeric suffix.
' The other routine inserts or updates the Materiale row for the product in TextBox15, adding a
' timestamp to any clashing code. Both routines share one connection, open it only if it is
' closed, close it on the normal path, and send any error to a handler that shows a message and
' appends a line to Error.log.
Imports System.Data.OleDb
Imports System.IO


Partial Public Class ModMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form is created, so it uses the path in
    ''' Principale.TextBox5 at that moment; changes to that box later are not seen.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' The routines use TextBox1 as the CODBAR value to exclude, TextBox8 as the external code,
    ''' TextBox2 and TextBox3 as the internal code and name, TextBox9 and TextBox4 as the two
    ''' prices, and TextBox15 as the Merce key.
    ''' </summary>
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox15 As TextBox

    ''' <summary>
    ''' Counts Merce rows whose Campo6 equals the code in TextBox8 but whose CODBAR differs from
    ''' TextBox1. If there is any, or if the code is empty, TextBox8 is replaced with the code plus
    ''' "(max ID + 1)". An empty box with a highest ID of 41 becomes "CODEST(42)".
    ''' </summary>
    Private Sub controlloCODEST()
        ' Any failure jumps to Errore and skips the close below, so the connection can stay open;
        ' the State check on the next call then reuses it.
        On Error GoTo Errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String
        'Controllo se il codice esterno effettivamente esiste solo per questo articolo.
        Query = "SELECT Count(*) FROM Merce WHERE Campo6='" & TextBox8.Text.Replace("'", "''") & "' and CODBAR<>'" & TextBox1.Text.Replace("'", "''") & "'"
        Dim command As New OleDbCommand(Query, objConnection)
        Dim myReader As OleDbDataReader
        myReader = command.ExecuteReader()
        myReader.Read()
        Dim contaART1 As Integer = myReader(0)
        myReader.Close()
        ' An empty code is treated like a clash, so after this block TextBox8 is never empty.
        If contaART1 > 0 Or TextBox8.Text = "" Then

            Dim codestNEW As String = ""
            Query = "SELECT max(ID) FROM Merce WHERE 1"
            Dim command2 As New OleDbCommand(Query, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = command2.ExecuteReader()
            myReader2.Read()
            ' On an empty table Max returns DBNull, so the addition below raises an error and the
            ' handler runs instead.
            Dim nextID As Object = myReader2(0)
            myReader2.Close()
            If TextBox8.Text = "" Then TextBox8.Text = "CODEST"
            ' The suffix is max(ID)+1, used only to make the code distinct, not as a key. For
            ' example, text "ABC" with a highest ID of 41 becomes "ABC(42)".
            codestNEW = TextBox8.Text & "(" & nextID + 1 & ")"
            MsgBox("Attenzione il codice esterno inserito è già associato ad un altro articolo." & vbCr & "Il codice sarà modificato in automatico in " & codestNEW, MsgBoxStyle.Exclamation)
            TextBox8.Text = codestNEW

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errore:  'Intercetta qualunque Errore
        If Err.Number Then  'non è 0 quindi c'è un errore.
            ' Str puts a leading space before a positive number, so error 5 reads "Unexpected
            ' error 5".
            Dim parti As String() = {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(Join(parti, ""))
            ' Day, month, hour and minute have no zero padding in the log line.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Chooses between insert and update by counting Materiale rows linked to the Merce key in
    ''' TextBox15. In both cases it first checks the external and internal codes against other
    ''' articles and adds a timestamp to any code that clashes. The text boxes are escaped in place
    ''' at the start and restored at the end.
    ''' </summary>
    Private Sub caricaMateriale()
        On Error GoTo Errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The escaping is done in the boxes themselves. If an error jumps to the handler, the
        ' restore further down is skipped and the boxes keep the doubled quotes.
        TextBox2.Text = Replace(TextBox2.Text, "'", "''")
        TextBox3.Text = Replace(TextBox3.Text, "'", "''")
        TextBox9.Text = Replace(TextBox9.Text, "'", "''")
        TextBox4.Text = Replace(TextBox4.Text, "'", "''")
        TextBox8.Text = Replace(TextBox8.Text, "'", "''")

        Dim materiale As Object = TextBox3.Text
        Dim materialeInt As Object = TextBox2.Text
        Dim prezzo As Object = TextBox9.Text
        ' An empty price is sent as "0.00"; the box itself is left empty.
        If prezzo = "" Then prezzo = "0.00"
        Dim prezzoA As Object = TextBox4.Text
        If prezzoA = "" Then prezzoA = "0.00"
        Dim codEnt As Object = TextBox8.Text

        'Se l'articolo da caricare è nuovo va fatto il controllo anche on i codici interni ed esterni
        Dim Query As String
        ' If TextBox15 is not numeric, CLng raises an error and the handler runs.
        Query = "SELECT count(*) FROM Materiale WHERE Merce=" & CLng(TextBox15.Text)
        Dim command As New OleDbCommand(Query, objConnection)
        Dim myReader As OleDbDataReader
        myReader = command.ExecuteReader()
        myReader.Read()
        Dim id As Integer = myReader(0)
        myReader.Close()
        ' id is a row count, not a key; zero means this product has no Materiale row yet.
        If id = 0 Then 'ARTICOLO NUOVO

            ' For a new row, only rows with the same barcode are excluded from the clash count.
            Query = "SELECT count(*) FROM Materiale INNER JOIN Merce ON Merce.ID=Materiale.Merce WHERE CODESTerno='" & codEnt & "' AND CODBAR<>'" & TextBox1.Text.Replace("'", "''") & "'"
            Dim command2 As New OleDbCommand(Query, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = command2.ExecuteReader()
            myReader2.Read()
            Dim contaMat1 As Integer = myReader2(0)
            myReader2.Close()
            If contaMat1 > 0 Then
                ' The timestamp parts are joined without padding, so month 1 day 12 and month 11
                ' day 2 both give "112".
                codEnt = codEnt & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
                MsgBox("E' Presente più di un aticolo con il medesimo" & vbCr & "codice Esterno!" & _
                       vbCr & vbCr & "Il codice sarà modificato automaticamente" & vbCr & "in " & codEnt, _
                       MsgBoxStyle.Critical)
            End If
            Query = "SELECT count(*) FROM Materiale INNER JOIN Merce ON Merce.ID=Materiale.Merce WHERE CODinterno='" & materialeInt & "' AND CODBAR<>'" & TextBox1.Text.Replace("'", "''") & "'"
            Dim command3 As New OleDbCommand(Query, objConnection)
            Dim myReader3 As OleDbDataReader
            myReader3 = command3.ExecuteReader()
            myReader3.Read()
            Dim contaMat2 As Integer = myReader3(0)
            myReader3.Close()
            If contaMat2 > 0 Then
                materialeInt = materialeInt & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
                MsgBox("E' Presente più di un aticolo con il medesimo" & vbCr & "codice Interno!" & _
                       vbCr & vbCr & "Il codice sarà modificato automaticamente" & vbCr & "in " & materialeInt, _
                       MsgBoxStyle.Critical)
            End If

            ' Both prices are written as quoted text.
            Query = "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,CodEsterno) VALUES ('" & materiale & "','" & materialeInt & "','" & prezzo & "','" & prezzoA & "','" & codEnt & "')"

            Dim command1 As New OleDbCommand(Query, objConnection)
            Dim myAdapter1 As OleDbDataAdapter
            myAdapter1 = command1.ExecuteScalar

        Else
            ' For an existing row, rows of this same Merce are excluded as well, so the row never
            ' clashes with itself.
            Query = "SELECT count(*) FROM Materiale INNER JOIN Merce ON Merce.ID=Materiale.Merce WHERE CODESTerno='" & codEnt & "' AND Merce<>" & CLng(TextBox15.Text) & " AND CODBAR<>'" & TextBox1.Text.Replace("'", "''") & "'"
            Dim command2 As New OleDbCommand(Query, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = command2.ExecuteReader()
            myReader2.Read()
            Dim contaMat1 As Integer = myReader2(0)
            myReader2.Close()
            If contaMat1 > 0 Then
                codEnt = codEnt & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
                MsgBox("E' Presente più di un aticolo con il medesimo" & vbCr & "codice Esterno!" & _
                       vbCr & vbCr & "Il codice sarà modificato automaticamente" & vbCr & "in " & codEnt, _
                       MsgBoxStyle.Critical)
            End If

            Query = "SELECT count(*) FROM Materiale INNER JOIN Merce ON Merce.ID=Materiale.Merce WHERE CODinterno='" & materialeInt & "' AND Merce<>" & CLng(TextBox15.Text) & " AND CODBAR<>'" & TextBox1.Text.Replace("'", "''") & "'"
            Dim command3 As New OleDbCommand(Query, objConnection)
            Dim myReader3 As OleDbDataReader
            myReader3 = command3.ExecuteReader()
            myReader3.Read()
            Dim contaMat2 As Integer = myReader3(0)
            myReader3.Close()
            If contaMat2 > 0 Then
                materialeInt = materialeInt & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
                MsgBox("E' Presente più di un aticolo con il medesimo" & vbCr & "codice Interno!" & _
                       vbCr & vbCr & "Il codice sarà modificato automaticamente" & vbCr & "in " & materialeInt, _
                       MsgBoxStyle.Critical)
            End If

            ' Updates every Materiale row linked to this Merce key.
            Query = "UPDATE Materiale SET Nome='" & materiale & "',CodInterno='" & materialeInt & "',PrezzoV='" & prezzo & "',PrezzoA='" & prezzoA & "',CodEsterno='" & codEnt & "' WHERE Merce=" & CLng(TextBox15.Text)
            Dim command1 As New OleDbCommand(Query, objConnection)
            Dim myAdapter1 As OleDbDataAdapter
            myAdapter1 = command1.ExecuteScalar
        End If
        ' Only the escaping is undone. A timestamp added to codEnt or materialeInt is stored in
        ' the database but never copied back to the boxes.
        TextBox8.Text = Replace(TextBox8.Text, "''", "'")
        TextBox2.Text = Replace(TextBox2.Text, "''", "'")
        TextBox3.Text = Replace(TextBox3.Text, "''", "'")
        TextBox9.Text = Replace(TextBox9.Text, "''", "'")
        TextBox4.Text = Replace(TextBox4.Text, "''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:  'Intercetta qualunque Errore
        If Err.Number Then  'non è 0 quindi c'è un errore.
            ' Here Err.Number.ToString is used, so there is no leading space, unlike the message
            ' in controlloCODEST.
            Dim parti As String() = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(Join(parti, ""))
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
