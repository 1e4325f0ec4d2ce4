' Fills ComboBox8 with the distinct Campo3 values of Merce rows whose Campo6 matches ComboBox5 and
' Campo4 matches ComboBox7, using the shared objConnection (opened if closed, closed afterwards).
' Choosing an entry then calls AutoRiempiRiga. Any error closes the connection, shows a message
' box and appends a line to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    Private Sub RiempiColore()
        On Error GoTo errorHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String
        ' The count comes first so the later loop reads exactly that many rows. OleDb parameters
        ' are positional, so ComboBox5 must be added before ComboBox7.
        SQL = "SELECT count(*) FROM (Select distinct (Campo3) FROM Merce WHERE Campo6=? AND Campo4=?)"
        Dim objCommand As OleDbCommand = New OleDbCommand(SQL, objConnection)
        objCommand.Parameters.AddWithValue("?", ComboBox5.Text)
        objCommand.Parameters.AddWithValue("?", ComboBox7.Text)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Dim conta As Integer = CInt(objDataReader(0))
        objDataReader.Close()
        ' With no matches the second query is skipped and ComboBox8 is left as it was.
        If conta > 0 Then
            Dim Trova As OleDbDataReader
            SQL = "SELECT Campo3 FROM (Select distinct (Campo3) FROM Merce WHERE Campo6=? AND Campo4=?)"
            Dim cerco As New OleDbCommand(SQL, objConnection)
            cerco.Parameters.AddWithValue("?", ComboBox5.Text)
            cerco.Parameters.AddWithValue("?", ComboBox7.Text)
            Trova = cerco.ExecuteReader
            ' For example, a count of 3 reads three rows and adds three items.
            For I = 0 To conta - 1
                Trova.Read()
                ComboBox8.Items.Add(Trova(0).ToString)
            Next
            Trova.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorFile As String = (Application.StartupPath & "\Error.log")
            ' Day, month, hour and minute are written without zero padding.
            File.AppendAllText(ErrorFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        AutoRiempiRiga()
    End Sub
End Class
