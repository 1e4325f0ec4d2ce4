Imports System.Data.OleDb

' Stock of one article variant (barcode or internal code, size, colour) in one warehouse, from the
' Movimenti loads, unloads and moves, by the rule of the inventory (InventarioMagazzini).
Module Giacenza

    Friend Function GiacenzaMerce(ByVal conn As OleDbConnection, ByVal codbar As String, ByVal codint As String, ByVal taglia As String, ByVal colore As String, ByVal magazzino As String) As Integer
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim merce As Object = Valore(conn, "SELECT ID FROM Merce WHERE (CODBAR=? OR (CODINT=? AND CODINT<>'')) AND Campo4=? AND Campo3=?", codbar, codint, taglia, colore)
        Dim idMagazzino As Object = Valore(conn, "SELECT ID FROM Magazzino WHERE Nome=?", magazzino)
        Dim giacenza As Integer = 0
        If merce IsNot Nothing And idMagazzino IsNot Nothing Then
            Dim somma As String = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=? AND Tipologia=? AND "
            giacenza = Valore(conn, somma & "Magazzino2=?", merce, "CARICO", idMagazzino) _
                     - Valore(conn, somma & "Magazzino2=?", merce, "SCARICO", idMagazzino) _
                     + Valore(conn, somma & "Magazzino2=?", merce, "SPOSTAMENTO", idMagazzino) _
                     - Valore(conn, somma & "Magazzino1=?", merce, "SPOSTAMENTO", idMagazzino)
        End If
        conn.Close()
        Return giacenza
    End Function

    ' First value of a query; Nothing when there is no row, 0 for a Null sum.
    Private Function Valore(ByVal conn As OleDbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As Object
        Dim cmd As New OleDbCommand(sql, conn)
        For Each v In valori
            cmd.Parameters.AddWithValue("?", v)
        Next
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        Dim risultato As Object = Nothing
        If dr.Read() Then risultato = If(IsDBNull(dr(0)), 0, dr(0))
        dr.Close()
        Return risultato
    End Function
End Module
