Imports System.Data.OleDb

' Stock of one article variant (barcode or internal code, size, colour) in one warehouse, from the
' Movimenti loads, unloads and moves, by the rule of the inventory (InventarioMagazzini).
Module Giacenza

    Friend Function GiacenzaMerce(ByVal conn As OleDbConnection, ByVal codbar As String, ByVal codint As String, ByVal taglia As String, ByVal colore As String, ByVal magazzino As String) As Integer
        Dim merce As Integer = IDVariante(conn, codbar, codint, taglia, colore)
        Dim idMagazzino As Integer = Conta(conn, "SELECT ID FROM Magazzino WHERE Nome=?", magazzino)
        If merce = 0 Or idMagazzino = 0 Then Return 0
        Dim somma As String = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=? AND Tipologia=? AND "
        Return Conta(conn, somma & "Magazzino2=?", merce, "CARICO", idMagazzino) _
             - Conta(conn, somma & "Magazzino2=?", merce, "SCARICO", idMagazzino) _
             + Conta(conn, somma & "Magazzino2=?", merce, "SPOSTAMENTO", idMagazzino) _
             - Conta(conn, somma & "Magazzino1=?", merce, "SPOSTAMENTO", idMagazzino)
    End Function

    ' The Merce row of one variant, by a code that is not empty; IDs start at 1: 0 is no row.
    Friend Function IDVariante(ByVal conn As OleDbConnection, ByVal codbar As String, ByVal codint As String, ByVal taglia As String, ByVal colore As String) As Integer
        Return Conta(conn, "SELECT ID FROM Merce WHERE ((CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>'')) AND Campo4=? AND Campo3=?", codbar, codint, taglia, colore)
    End Function

    ' The variants (ID, size, colour) of an article by its barcode or internal code, into the grid.
    Friend Sub Varianti(ByVal conn As OleDbConnection, ByVal griglia As DataGridView, ByVal codbar As String, ByVal codint As String)
        griglia.Rows.Clear()
        Dim dr As OleDbDataReader = Leggi(conn, "SELECT ID,Campo4,Campo3 FROM Merce WHERE (CODBAR=? AND CODBAR<>'') OR (CODINT=? AND CODINT<>'') ORDER BY ID", codbar, codint)
        While dr.Read()
            griglia.Rows.Add(dr(0), dr(1).ToString, dr(2).ToString)
        End While
        dr.Close()
        conn.Close()
    End Sub
End Module
