' Brings an Access database, whose file path is read from TextBox5, up to the tables and columns
' the form needs, one table or column per method. Each method opens its own Jet OLE DB connection
' and runs a probe query that counts rows of a table or values of a column. If the probe succeeds,
' the method closes the connection and returns. If the probe throws, the Catch block creates the
' missing table or column and then seeds or backfills it. The methods share no state beyond the
' path in TextBox5, so a second call after a successful upgrade finds the object and changes
' nothing.
Imports System.Data.OleDb
Imports System.Data
Imports System.Math
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System
Imports System.Net.Sockets

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates IvaFattureR when it is absent and writes one row per FattureR invoice, choosing the
    ''' IVA4 value by comparing each invoice's date with a fixed cutoff.
    ''' </summary>
    Private Sub TabIvaFattureR()
        ' The Jet 4.0 provider takes the data source exactly as typed in TextBox5, so that box
        ' must hold the database file path before any of these methods run.
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            ' cnOleDb is only a second reference to cn, so the Catch block works on the same
            ' connection object and sees whatever state the Try left it in.
            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Probe: count(*) succeeds whenever IvaFattureR exists, even when it is empty. Only
            ' whether the query throws matters; the count stored in UltimoIDRecord is not used on
            ' this path.
            sSQL = "SELECT count(*) FROM IvaFattureR"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            ' The table already exists, so the method leaves without touching any data.
            Exit Sub
        Catch Ex As System.Exception
            ' Any exception from the probe is treated as the table being absent. The connection
            ' may still be open from the Try, which is why its state is checked before Open.
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' ID is a Counter (autonumber), so the inserts below supply only IDFattura and the
            ' four IVA columns.
            sSQL = "create table IvaFattureR (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()

            ' This count sets how many times the loop below calls Read, so it must equal the
            ' number of rows the following SELECT returns. With zero invoices the new table is
            ' left empty.
            sSQL = "SELECT count(*) FROM FattureR"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            ' UltimoIDRecord is an Object holding the count, so this comparison with 0 and the
            ' loop bound below are evaluated late-bound.
            If UltimoIDRecord > 0 Then
                sSQL = "SELECT ID,Giorno,Mese,Anno FROM FattureR"
                Dim cmdOleDb3 = New OleDbCommand(sSQL, cnOleDb)
                Dim dr3 As OleDbDataReader = cmdOleDb3.ExecuteReader()
                ' Writes one IvaFattureR row per FattureR row, in the order the reader returns
                ' them; each Read moves to the next invoice.
                For i As Integer = 0 To UltimoIDRecord - 1
                    dr3.Read()
                    Dim datax1 As Date
                    ' The cutoff is kept as text in an Object and is converted to Date by the
                    ' comparison below.
                    Dim datax2 As Object = "17/09/2011"
                    ' Giorno, Mese and Anno are joined as day/month/year text and converted to
                    ' Date implicitly, so the result depends on how the current culture reads that
                    ' text.
                    datax1 = dr3.Item(1) & "/" & dr3.Item(2) & "/" & dr3.Item(3)
                    ' Invoices dated before the cutoff get 20 in IVA4 and all others get 21; IVA1
                    ' to IVA3 are 0, 4 and 10 in both cases. For example, an invoice with ID 7
                    ' dated before the cutoff produces the row (7, 0, 4, 10, 20).
                    If datax1 < datax2 Then
                        'ABBIGLIAMENTO
                        sSQL = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        sSQL = "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    End If
                    Dim cmdOleDb2 = New OleDbCommand(sSQL, cnOleDb)
                    ' OLE DB binds parameters by position, not by name, so this single
                    ' AddWithValue fills the only ? in the statement with the invoice ID.
                    cmdOleDb2.Parameters.AddWithValue("@IDFattura", dr3.Item(0))
                    Dim daOleDb2 As OleDbDataAdapter = cmdOleDb2.ExecuteScalar()
                Next
                ' The reader is closed before the connection, because an open reader keeps the
                ' connection busy.
                dr3.Close()

            End If

            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates IvaFatture and OpzioniIva when IvaFatture is absent, then writes one IvaFatture row
    ''' per Fatture invoice using the same date cutoff as TabIvaFattureR.
    ''' </summary>
    Private Sub TabIvaFatture()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Only IvaFatture is probed, so whether OpzioniIva exists never decides if this
            ' upgrade runs.
            sSQL = "SELECT count(*) FROM IvaFatture"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' OpzioniIva is created only here, together with IvaFatture. If OpzioniIva already
            ' exists, this CREATE throws out of the Catch to the caller, and IvaFatture is not
            ' created.
            sSQL = "create table OpzioniIva (ID int primary key,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' OpzioniIva gets a single row with ID 0 holding 0, 4, 10 and 22, which differs from
            ' the 20 or 21 written into IvaFatture rows below.
            sSQL = "INSERT INTO OpzioniIva (ID,IVA1,IVA2,IVA3,IVA4) VALUES (0,0,4,10,22)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()

            ' IvaFatture has the same layout as IvaFattureR: an autonumber ID, the invoice ID, and
            ' four IVA columns.
            sSQL = "create table IvaFatture (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()

            ' The Fatture count bounds the read loop in the same way the FattureR count does in
            ' TabIvaFattureR.
            sSQL = "SELECT count(*) FROM Fatture"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If UltimoIDRecord > 0 Then
                sSQL = "SELECT ID,Giorno,Mese,Anno FROM Fatture"
                Dim cmdOleDb3 = New OleDbCommand(sSQL, cnOleDb)
                Dim dr3 As OleDbDataReader = cmdOleDb3.ExecuteReader()
                For i As Integer = 0 To UltimoIDRecord - 1
                    dr3.Read()
                    Dim datax1 As Date
                    Dim datax2 As Object = "17/09/2011"
                    ' The date is rebuilt from its day, month and year fields and then converted
                    ' according to the current culture.
                    datax1 = dr3.Item(1) & "/" & dr3.Item(2) & "/" & dr3.Item(3)
                    ' The same cutoff rule as for FattureR applies: earlier invoices get 20 in
                    ' IVA4, and the rest get 21.
                    If datax1 < datax2 Then
                        'ABBIGLIAMENTO
                        sSQL = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    Else
                        sSQL = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    End If
                    Dim cmdOleDb2 = New OleDbCommand(sSQL, cnOleDb)
                    ' Binds the invoice ID to the one positional placeholder in the INSERT.
                    cmdOleDb2.Parameters.AddWithValue("@IDFattura", dr3.Item(0))
                    Dim daOleDb2 As OleDbDataAdapter = cmdOleDb2.ExecuteScalar()
                Next
                dr3.Close()
            End If

            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Taglia and Colore text columns to StatDip when Taglia is missing.
    ''' </summary>
    Private Sub TabStatDipTC()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Counting a named column fails when that column does not exist, so Taglia itself
            ' serves as the probe. The StatDip table must already exist.
            sSQL = "SELECT count(Taglia) FROM StatDip"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()

            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Both columns are added in the same pass, but only Taglia is probed. A database that
            ' already has Taglia is left as it is, whether or not Colore exists.
            sSQL = "alter table StatDip add column Taglia text(255)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "alter table StatDip add column Colore text(255)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Prez3 column to ContenutoFattura and to ContenutoOrdinazione, each checked in its own
    ''' probe and upgrade block.
    ''' </summary>
    Private Sub TabFattPrez3()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoFattura"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            ' Unlike the other methods, this block has no Exit Sub, so control always continues to
            ' the second block, whether or not ContenutoFattura needed the column.
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Prez3 is added as a double and is then copied from PrezzoUni for every existing row.
            ' For example, a line with PrezzoUni 12.5 starts with Prez3 equal to 12.5.
            sSQL = "alter table ContenutoFattura add column Prez3 double"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "UPDATE ContenutoFattura SET Prez3=PrezzoUni"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()


        End Try
        ' The second block reuses the same connection object, which the first block closed on both
        ' of its paths, so the state check reopens it.
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(Prez3) FROM ContenutoOrdinazione"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Applies the same column addition and copy from PrezzoUni to ContenutoOrdinazione.
            sSQL = "alter table ContenutoOrdinazione add column Prez3 double"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "UPDATE ContenutoOrdinazione SET Prez3=PrezzoUni"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates the Allarme table when it is absent and fills it with five fixed starting rows.
    ''' </summary>
    Private Sub TabAllarme()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(*) FROM Allarme"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' ID is a plain int primary key, not a Counter, so every insert must supply it. Ora1,
            ' Min1 and OK default to 0 when an insert leaves them out.
            sSQL = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione MEMO, OK int default 0)"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' The five rows take IDs 0 to 4 and share the same date and description. Reusing any
            ' of these IDs in another insert would break the primary key.
            sSQL = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (0,'01/01/2011','Nessuna Nota')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (1,'01/01/2011','Nessuna Nota')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (2,'01/01/2011','Nessuna Nota')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (3,'01/01/2011','Nessuna Nota')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            sSQL = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (4,'01/01/2011','Nessuna Nota')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Confermato column to Ordinazioni when it is missing.
    ''' </summary>
    Private Sub TabOrdinazioni()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' The probe targets the column, so it succeeds only once Confermato exists on
            ' Ordinazioni.
            sSQL = "SELECT count(Confermato) FROM Ordinazioni"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Only the column is added here; no UPDATE follows, so rows that already exist are not
            ' written to.
            sSQL = "alter table Ordinazioni add column Confermato text(255) default NO"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub




    ''' <summary>
    ''' Replaces the stored download address in TABAGG when exactly one row still holds the older
    ''' address.
    ''' </summary>
    Private Sub TabAGGxyz()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        cnOleDb = cn
        ' Any error, including a missing TABAGG table, is caught and ignored, so this method never
        ' reports failure to its caller.
        Try
            If cnOleDb.State = ConnectionState.Closed Then cnOleDb.Open()
            Dim Ultimo As Integer
            Dim sSQL = "SELECT count(*) FROM TABAGG WHERE URL='http://www.vendor-old.example/software/abbigliamento/TORVALIO%20Abbigliamento.exe'"
            Dim cmdOleDb3 = New OleDbCommand(sSQL, cnOleDb)
            Dim dr3 As OleDbDataReader = cmdOleDb3.ExecuteReader()
            dr3.Read()
            Ultimo = dr3.Item(0)
            dr3.Close()
            ' The update runs only when the count is exactly 1. With 0 matching rows, or with 2 or
            ' more, nothing changes.
            If Ultimo = 1 Then
                ' This UPDATE has no WHERE clause, so it writes the new address into every row of
                ' TABAGG, not only the row that matched.
                sSQL = "UPDATE TABAGG SET URL='http://www.vendor.example/public/Software/Abbigliamento/TORVALIO%20Abbigliamento.exe'"
                Dim cmdOleDb4 = New OleDbCommand(sSQL, cnOleDb)
                Dim daOleDb4 As OleDbDataAdapter = cmdOleDb4.ExecuteScalar()
            End If

            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
        Catch Ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Creates TABAGG when it is absent and seeds it with one row holding the download address and
    ''' display name.
    ''' </summary>
    Private Sub TabAGG()

        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(*) FROM TABAGG"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' ID is supplied explicitly rather than generated. URL is MEMO, so it can hold text
            ' longer than 255 characters.
            sSQL = "create table TABAGG (ID int primary key ,URL MEMO, Nome text(255))"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' The seeded row uses the same address that TabAGGxyz writes, so in a database created
            ' here TabAGGxyz finds no row with the older address.
            sSQL = "INSERT INTO TABAGG (ID,URL ,Nome) VALUES (0,'http://www.vendor.example/public/Software/Abbigliamento/TORVALIO%20Abbigliamento.exe','TORVALIO Abbigliamento')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates ReteOnLine when it is absent and seeds it with one blank row.
    ''' </summary>
    Private Sub TabReteOnLine()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(*) FROM ReteOnLine"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' ID is a plain int primary key, so the seed row and any later insert must supply it.
            sSQL = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome text(255), PasswordX text(255), NomeLocale text(255))"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' The table starts with exactly one row: ID 0, CODICE 0, and empty text in every text
            ' column.
            sSQL = "INSERT INTO ReteOnLine (ID,CODICE ,Nome, PasswordX,NomeLocale) VALUES (0,0,'','','')"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Numerazione column to Fatture when it is missing and fills it with a single space
    ''' for existing invoices.
    ''' </summary>
    Private Sub TabFatture()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Counting the column fails while Numerazione is absent, which sends control to the
            ' upgrade branch.
            sSQL = "SELECT count(Numerazione) FROM Fatture"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' Numerazione is text(50), and a single space is its default for rows inserted later.
            sSQL = "alter table Fatture add column Numerazione text(50) DEFAULT ' '"

            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' Writes a single space into every existing invoice, so existing rows hold the same
            ' value as new ones, however the DEFAULT was applied during the ALTER.
            sSQL = "UPDATE Fatture SET Numerazione=' '"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            cmdOleDb.ExecuteScalar()


            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates an empty TessereFidelity table when it is absent.
    ''' </summary>
    Private Sub TabFidelity()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim cnOleDb As OleDbConnection
        Dim cmdOleDb As OleDbCommand
        Dim drOleDb As OleDbDataReader
        Dim daOleDb As OleDbDataAdapter
        Dim UltimoIDRecord As Object
        Dim sSQL As String
        Try

            cnOleDb = cn
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            sSQL = "SELECT count(*) FROM TessereFidelity"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            drOleDb = cmdOleDb.ExecuteReader()
            drOleDb.Read()
            UltimoIDRecord = drOleDb.Item(0)
            drOleDb.Close()
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        Catch Ex As System.Exception
            If cnOleDb.State = ConnectionState.Closed Then
                cnOleDb.Open()
            End If
            ' The CREATE statement is built over four concatenations. Each piece ends with a comma
            ' or the closing parenthesis, so the joined text forms one column list.
            sSQL = "create table TessereFidelity (ID COUNTER primary key ,Codice text(50), IDCliente text(50),"
            ' The ten counters, PuntiA1 to PuntiA10, default to 0. ID is a Counter, so rows can be
            ' inserted without supplying it.
            sSQL = sSQL & "DataIN date,PuntiA1 int DEFAULT 0,PuntiA2 int DEFAULT 0,PuntiA3 int DEFAULT 0,PuntiA4 int DEFAULT 0,PuntiA5 int DEFAULT 0,"
            sSQL = sSQL & "PuntiA6 int DEFAULT 0,PuntiA7 int DEFAULT 0,PuntiA8 int DEFAULT 0,PuntiA9 int DEFAULT 0,PuntiA10 int DEFAULT 0,"
            sSQL = sSQL & "Note1 text(255),Note2 text(255),Note3 text(255),Note4 text(255))"
            cmdOleDb = New OleDbCommand(sSQL, cnOleDb)
            daOleDb = cmdOleDb.ExecuteScalar()
            ' No rows are seeded, so the table starts empty.
            If cnOleDb.State = ConnectionState.Open Then cnOleDb.Close()
            Exit Sub
        End Try
    End Sub
End Class
