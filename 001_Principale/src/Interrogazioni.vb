Imports System.Data.OleDb

' The queries with parameters that the forms written here share: a list filled from a query,
' a write, the first value of a query, a reader.
Module Interrogazioni

    Private Function Comando(ByVal conn As OleDbConnection, ByVal sql As String, ByVal valori() As Object) As OleDbCommand
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cmd As New OleDbCommand(sql, conn)
        For Each v In valori
            cmd.Parameters.AddWithValue("?", If(v, ""))
        Next
        Return cmd
    End Function

    Friend Sub Riempi(ByVal conn As OleDbConnection, ByVal combo As ComboBox, ByVal sql As String, ByVal ParamArray valori() As Object)
        combo.Items.Clear()
        Dim dr As OleDbDataReader = Comando(conn, sql, valori).ExecuteReader()
        While dr.Read()
            combo.Items.Add(dr(0).ToString)
        End While
        dr.Close()
        conn.Close()
    End Sub

    ' Leaves the connection open: several writes may follow.
    Friend Sub Esegui(ByVal conn As OleDbConnection, ByVal sql As String, ByVal ParamArray valori() As Object)
        Comando(conn, sql, valori).ExecuteScalar()
    End Sub

    ' First value of a query as a number (0 when there is no row or it is Null).
    Friend Function Conta(ByVal conn As OleDbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As Integer
        Dim dr As OleDbDataReader = Comando(conn, sql, valori).ExecuteReader()
        Dim valore As Integer = 0
        If dr.Read() AndAlso Not IsDBNull(dr(0)) Then valore = CInt(dr(0))
        dr.Close()
        conn.Close()
        Return valore
    End Function

    ' Leaves the connection open for the caller, who closes the reader.
    Friend Function Leggi(ByVal conn As OleDbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As OleDbDataReader
        Return Comando(conn, sql, valori).ExecuteReader()
    End Function
End Module
