Imports System.Data.OleDb

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    'SALVA L'ORDINAZIONE REVISIONATA (anno ComboBox1, numero ComboBox7): testata, fornitore, righe
    Private Sub emettifattura()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT ID FROM Ordinazioni WHERE Numero=? AND Anno=?", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        cmd.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim idOrdinazione As Integer = dr(0)
        dr.Close()
        Esegui("UPDATE Ordinazioni SET Pagamento=?,ST=?,SIN=?,SIM=?,ARTIVA=?,Validita=? WHERE ID=?", ComboBox4.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text, ComboBox6.Text, TextBox23.Text, idOrdinazione)
        Esegui("UPDATE ClienteOrdinazione SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=? WHERE Fattura=?", TextBox20.Text, TextBox19.Text, TextBox21.Text, TextBox4.Text, TextBox5.Text, TextBox7.Text, TextBox3.Text, TextBox8.Text, TextBox9.Text, TextBox18.Text, TextBox22.Text, idOrdinazione)
        Esegui("DELETE FROM ContenutoOrdinazione WHERE Fattura=?", idOrdinazione)
        For riga As Integer = 0 To DataGridView1.RowCount - 1
            Dim c = DataGridView1.Rows(riga).Cells
            Esegui("INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,IDMerce) VALUES (?,?,?,?,?,?,?,?,?,?)",
                   idOrdinazione, c(3).Value, c(0).Value, c(1).Value, c(4).Value, (c(6).Value / 100).ToString, c(7).Value, c(2).Value, c(9).Value, If(c(10).Value, 0))
        Next
        Esegui("UPDATE Table01 SET CampoA4=? WHERE CampoA3=?", TextBox23.Text, CStr(idOrdinazione))
        Esegui("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", Today, Now.Hour & ":" & Now.Minute, "Modificata Ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text, My.Forms.Principale.TextBox6.Text)
        objConnection.Close()
    End Sub

    Private Sub Esegui(ByVal sql As String, ByVal ParamArray valori() As Object)
        Dim cmd As New OleDbCommand(sql, objConnection)
        For Each v In valori
            cmd.Parameters.AddWithValue("?", If(v, ""))
        Next
        cmd.ExecuteScalar()
    End Sub
End Class
