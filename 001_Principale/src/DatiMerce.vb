' Shows and edits one fixed record of Table04, the row with ID 1, through six text boxes. The
' Access database path is read from the main form when this form is created. Showing the form
' loads the row. Button1 then either updates that row or inserts it if missing, and writes a line
' to the Operazioni log. Every method opens the shared connection only when it is closed and
' closes it again before returning.
Imports System.Data.OleDb
Public Class DatiMerce
    ''' <summary>
    ''' The path is read once, when this form instance is built, so changing Principale.TextBox5
    ''' afterwards does not affect an open form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub DatiMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub DatiMerce_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        CaricaDati()
    End Sub
    Private Sub CaricaDati()
        Dim sqlcmd As OleDbCommand
        Dim dr1 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The row count is checked first so the fields are read only when a row exists; reading
        ' dr2(2) from an empty reader would throw.
        Dim sql As String = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        sqlcmd = New OleDbCommand(sql, objConnection)
        dr1 = sqlcmd.ExecuteReader
        dr1.Read()
        Dim numero As Integer
        numero = dr1(0)
        dr1.Close()

        If numero > 0 Then
            sql = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            Dim sqlcmd2 As New OleDbCommand(sql, objConnection)
            Dim dr2 As OleDbDataReader

            dr2 = sqlcmd2.ExecuteReader
            dr2.Read()

            ' The reader columns are taken by position from SELECT *, so the table's column order
            ' decides the mapping, from ordinal 2 to TextBox1 up to ordinal 7 to TextBox6.
            ' Ordinals 0 and 1 are not shown.
            TextBox1.Text = dr2(2).ToString
            TextBox2.Text = dr2(3).ToString
            TextBox3.Text = dr2(4).ToString
            TextBox4.Text = dr2(5).ToString
            TextBox5.Text = dr2(6).ToString
            TextBox6.Text = dr2(7).ToString
            dr2.Close()
        End If

        ' The connection is closed here so the next method finds it closed and reopens it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salva()
        MsgBox("Dati salvati.", MsgBoxStyle.Information)
    End Sub

    Private Sub salva()
        Dim sqlcmd As OleDbCommand
        Dim dr1 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        sqlcmd = New OleDbCommand(sql, objConnection)
        dr1 = sqlcmd.ExecuteReader
        dr1.Read()
        Dim numero As Integer
        numero = dr1(0)
        dr1.Close()

        ' The connection is closed between steps, and each branch below reopens it before running
        ' its own command.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If numero > 0 Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' Each quote is doubled to keep the Access string literal intact, so O'Neil is written
            ' as 'O''Neil'.
            sql = "UPDATE Table04 SET CampoA1='" & TextBox1.Text.Replace("'", "''") & "',CampoA2='" & TextBox2.Text.Replace("'", "''") & "',CampoA3='" & TextBox3.Text.Replace("'", "''") & "',CampoA4='" & TextBox4.Text.Replace("'", "''") & "',CampoA5='" & TextBox5.Text.Replace("'", "''") & "',CampoA6='" & TextBox6.Text.Replace("'", "''") & "' WHERE ID=" & 1 & ""
            Dim sqlcmd5 As New OleDbCommand(sql, objConnection)
            Dim da5 As OleDbDataAdapter
            da5 = sqlcmd5.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' The row is given ID 1, the one that the load and the update read.
            sql = "INSERT INTO Table04 (ID,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES (1,'" & TextBox1.Text.Replace("'", "''") & "','" & TextBox2.Text.Replace("'", "''") & "','" & TextBox3.Text.Replace("'", "''") & "','" & TextBox4.Text.Replace("'", "''") & "','" & TextBox5.Text.Replace("'", "''") & "','" & TextBox6.Text.Replace("'", "''") & "')"
            Dim sqlcmd6 As New OleDbCommand(sql, objConnection)
            Dim da6 As OleDbDataAdapter
            da6 = sqlcmd6.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user name written to the log is taken from the main form's TextBox6 at save time.
        Dim testo As String = Principale.TextBox6.Text
        testo = testo.Replace("'", "''")
        ' Hour and minute are joined without padding, so 9:05 is stored as "9:5".
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificati dati merce','" & testo & "');"

        Dim sqlcmd7 As New OleDbCommand(sql, objConnection)
        Dim da7 As OleDbDataAdapter
        da7 = sqlcmd7.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
