' Holds the main form's shared field state (counters, flags, text settings, an OLE DB connection,
' three web clients and fixed-size arrays), and its Dispose override releases the designer's
' components before the base form cleans up.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Dns
Imports System.Net.Sockets
Imports MySql.Data.MySqlClient
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Dim NumeroV As Integer = 1000014
    Dim numcell As String = "300/0000000"
    Dim numtel As String = "0900/000000"
    Dim numteltec As String = "0900/000000"
    Dim controlloMySqlN As Integer = 0
    Dim NumeroVagg As Integer = 0
    Dim DurataDEMO As Integer = 60
    Dim PRIMO As Integer = 1
    ''' <summary>
    ''' Fields declared without As, here and below, are typed Object, which compiles only with
    ''' Option Strict Off.
    ''' </summary>
    Dim Primoaccesso = 0
    Dim ReFunControlli = 0
    Dim IMPORT1 = 0

    Dim Merce As Integer = 0
    Dim codice0A As String = "UD"
    Dim codice0B As String = "IP"
    Dim codice0C As String = "OZ"
    Dim codice0D As String = "EF"
    Dim codice0E As String = "AR"
    Dim codice0F As String = "UW"
    Dim codice0G As String = "IT"
    Dim codice0H As String = "OK"
    Dim codice0I As String = "EM"
    Dim codice0L As String = "AN"
    Dim codice0M As String = "ZJ"
    Dim codice1A As String = "VO"
    Dim codice1B As String = "SA"
    Dim codice1C As String = "DU"
    Dim codice1D As String = "KI"
    Dim codice1E As String = "JE"
    Dim codice1F As String = "LO"
    Dim codice1G As String = "ZA"
    Dim codice1H As String = "RU"
    Dim codice1I As String = "CI"
    Dim codice1L As String = "NY"
    Dim codice1M As String = "HX"

    Private m_ChildFormNumber As Integer = 0
    ''' <summary>
    ''' The path is built from Application.StartupPath, so Database.mdb must sit beside the
    ''' executable; the connection is created with the form but not opened here.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    Dim Rinnovo As Boolean = True
    Dim NomeProdotto As String = "TORVALIO Abbigliamento"
    Dim NDEMO As String = "Demo"
    Dim ProgrammaDEMO As String = "NO"
    Dim SbloccoPermessi As String = "SI"
    Dim ChiusuraForzata As Integer = 0
    Public OneSave As Integer = 0
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind handlers to each client's events.
    ''' </summary>
    Public WithEvents SMS001 As New WebClient
    Public WithEvents SMS002 As New WebClient
    Public WithEvents SMS003 As New WebClient
    ''' <summary>
    ''' An upper bound of 15 gives 16 elements, indexes 0 to 15.
    ''' </summary>
    Dim HTMLmeteo(15) As String
    Dim Fatto = 0
    Dim Giorno(15) As Giornata

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call, and only when the
            ' designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base form dispose even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
