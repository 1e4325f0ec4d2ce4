' Brings an existing Access database, whose file path is read from TextBox5, up to the tables,
' columns and rows the form expects, with one private routine per table or group of columns. Each
' routine opens its own Jet OLE DB connection and runs a probe SELECT whose result is discarded.
' Any exception from that probe is taken to mean the table or column is missing, so the Catch
' block creates it and fills existing rows with defaults. Once the schema is in place the probe
' succeeds and nothing is changed, so the routines can be run at every start. No routine depends
' on a column that another routine adds. Tab19ModuloMOD2 differs in that it adds a missing row
' rather than a column.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Variabili relative al rinnovo"

    ''' <summary>
    ''' Ensures the Statistica table exists, creating it empty with an autonumber ID and three text
    ''' columns when the probe fails.
    ''' </summary>
    Private Sub TabRinnovo()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        ' The probe only matters for whether it throws: on an existing table count(*) succeeds
        ' even with zero rows, and the value read into VerVarRinnovo is never used.
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            mSQL = "SELECT count(*) FROM Statistica"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            ' Reached on any exception from the Try block, not only on a missing table, so the
            ' connection may or may not still be open here; the state check reopens it only when
            ' needed.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' Counter makes ID an autonumber primary key in Jet SQL; the text columns get no
            ' length, so Jet applies its default text size.
            mSQL = "create table Statistica (ID Counter primary key, Valore1 text, Valore2 text, Valore3 text)"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Relative all'utilizzo dei fornitori 'Dimerito'"

    ''' <summary>
    ''' Adds the integer Demerito column to Fornitori when it is missing and sets it to 0 on every
    ''' existing supplier row.
    ''' </summary>
    Private Sub TabFornitoriDemerito()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' count(Demerito) fails with an error when the column does not exist, which is what
            ' sends control into the Catch block; the count itself is ignored.
            mSQL = "SELECT count(Demerito) FROM Fornitori"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The column must be added before the UPDATE below, which would otherwise fail on the
            ' same missing column.
            mSQL = "alter table Fornitori add column Demerito int"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            ' A newly added column is NULL on existing rows, so this gives every row 0 to start
            ' from.
            mSQL = "UPDATE Fornitori SET Demerito=0"
            Dim cmdFS As OleDbCommand
            cmdFS = New OleDbCommand(mSQL, conn)
            Dim dadins2 As OleDbDataAdapter
            dadins2 = cmdFS.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Relativo all'utilizzo della tabella Ordinazioni"

    ''' <summary>
    ''' Same add-column-then-default pattern as TabFornitoriDemerito, applied to the Consegnata
    ''' column of Ordinazioni.
    ''' </summary>
    Private Sub TabOrdinazioniconsegna()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Probing Consegnata by name is what decides whether the column gets added; the table
            ' itself is assumed to exist.
            mSQL = "SELECT count(Consegnata) FROM Ordinazioni"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteScalar is used for a DDL statement here; it returns nothing useful, and only
            ' the side effect on the schema matters.
            mSQL = "alter table Ordinazioni add column Consegnata int"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            ' Sets Consegnata to 0 on all existing orders so that none is left NULL after the
            ' column is added.
            mSQL = "UPDATE Ordinazioni SET Consegnata=0"
            Dim cmdFS As OleDbCommand
            cmdFS = New OleDbCommand(mSQL, conn)
            Dim dadins2 As OleDbDataAdapter
            dadins2 = cmdFS.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Relativo all'utlizzo della tabella delle taglie"

    ''' <summary>
    ''' Adds three text columns, CampoA8 to CampoA10, to Taglie in a single statement when the last
    ''' of them is missing.
    ''' </summary>
    Private Sub TabStatTaglie()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Only CampoA10 is probed, so if CampoA10 exists the routine assumes CampoA8 and
            ' CampoA9 exist too.
            mSQL = "SELECT count(CampoA10) FROM Taglie"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The parenthesised list adds all three columns in one ALTER TABLE, so they are
            ' created together or the statement fails as a whole.
            mSQL = "alter table Taglie add column (CampoA8 text,CampoA9 text, CampoA10 text)"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            ' Fills the three new columns with empty strings rather than leaving them NULL on
            ' existing rows.
            mSQL = "UPDATE Taglie SET CampoA8='',CampoA9='',CampoA10=''"
            Dim cmdFS As OleDbCommand
            cmdFS = New OleDbCommand(mSQL, conn)
            Dim dadins2 As OleDbDataAdapter
            dadins2 = cmdFS.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Creates MeteoOnLine and DatiMeteo together, using only the presence of MeteoOnLine to decide
    ''' whether DatiMeteo is needed.
    ''' </summary>
    Private Sub TabMeteo()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' If MeteoOnLine already exists this succeeds and DatiMeteo is neither checked nor
            ' created.
            mSQL = "SELECT count(*) FROM MeteoOnLine"

            Dim cmd As New OleDbCommand(mSQL, conn)
            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' MeteoOnLine holds a date and an integer flag alongside its autonumber ID.
            mSQL = "create table MeteoOnLine (ID Counter primary key, DataOggi Date, CheckData int)"

            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            ' DatiMeteo is created in the same Catch block, after MeteoOnLine; if the first CREATE
            ' throws, this one is not reached.
            mSQL = "create table DatiMeteo (ID Counter primary key, DataMeteo Date, MinC int, MaxC int, Tipologia text(255))"

            Dim cmdIns2 As OleDbCommand
            cmdIns2 = New OleDbCommand(mSQL, conn)
            Dim dadIns2 As OleDbDataAdapter
            dadIns2 = cmdIns2.ExecuteScalar()

        End Try

    End Sub

#Region "Nuove voci inserite nell'anagrafica"

    ''' <summary>
    ''' Adds six columns to Merce (Sesso, Stagione, Collezione, Moda, DataModa, Sconto) and gives
    ''' each a default value on existing rows.
    ''' </summary>
    Private Sub TabStatMerceAgg1()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Only Stagione is probed, so all six columns are treated as a group: either all
            ' present or all to be added.
            mSQL = "SELECT count(Stagione) FROM Merce"
            Dim cmd As New OleDbCommand(mSQL, conn)
            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Each column is added with its own ALTER TABLE and run in order; an exception partway
            ' through ends the routine with the earlier columns already added.
            mSQL = "alter table Merce add column Sesso text"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            mSQL = "alter table Merce add column Stagione text"
            Dim cmdIns2 As OleDbCommand
            cmdIns2 = New OleDbCommand(mSQL, conn)
            Dim dadIns2 As OleDbDataAdapter
            dadIns2 = cmdIns2.ExecuteScalar()

            mSQL = "alter table Merce add column Collezione int"
            Dim cmdIns3 As OleDbCommand
            cmdIns3 = New OleDbCommand(mSQL, conn)
            Dim dadIns3 As OleDbDataAdapter
            dadIns3 = cmdIns3.ExecuteScalar()

            mSQL = "alter table Merce add column Moda int"
            Dim cmdIns4 As OleDbCommand
            cmdIns4 = New OleDbCommand(mSQL, conn)
            Dim dadIns4 As OleDbDataAdapter
            dadIns4 = cmdIns4.ExecuteScalar()

            mSQL = "alter table Merce add column DataModa date"
            Dim cmdIns5 As OleDbCommand
            cmdIns5 = New OleDbCommand(mSQL, conn)
            Dim dadIns5 As OleDbDataAdapter
            dadIns5 = cmdIns5.ExecuteScalar()

            mSQL = "alter table Merce add column Sconto int"
            Dim cmdIns6 As OleDbCommand
            cmdIns6 = New OleDbCommand(mSQL, conn)
            Dim dadIns6 As OleDbDataAdapter
            dadIns6 = cmdIns6.ExecuteScalar()

            ' The UPDATEs run only after all six ALTERs, setting text columns to empty strings and
            ' numeric ones to 0.
            mSQL = "UPDATE Merce SET Sesso=''"
            Dim cmd1 As OleDbCommand
            cmd1 = New OleDbCommand(mSQL, conn)
            Dim dad1 As OleDbDataAdapter
            dad1 = cmd1.ExecuteScalar()

            mSQL = "UPDATE Merce SET Stagione=''"
            Dim cmd2 As OleDbCommand
            cmd2 = New OleDbCommand(mSQL, conn)
            Dim dad2 As OleDbDataAdapter
            dad2 = cmd2.ExecuteScalar()

            mSQL = "UPDATE Merce SET Collezione=0"
            Dim cmd3 As OleDbCommand
            cmd3 = New OleDbCommand(mSQL, conn)
            Dim dad3 As OleDbDataAdapter
            dad3 = cmd3.ExecuteScalar()

            mSQL = "UPDATE Merce SET Moda=0"
            Dim cmdF As OleDbCommand
            cmdF = New OleDbCommand(mSQL, conn)
            Dim dadF As OleDbDataAdapter
            dadF = cmdF.ExecuteScalar()

            ' Today's date is concatenated into the SQL text as a quoted string, so its format
            ' follows the current culture's short-date setting when it is converted to text.
            mSQL = "UPDATE Merce SET DataModa='" & DateTime.Today.Date & "'"
            Dim cmd4 As OleDbCommand
            cmd4 = New OleDbCommand(mSQL, conn)
            Dim dad4 As OleDbDataAdapter
            dad4 = cmd4.ExecuteScalar()

            mSQL = "UPDATE Merce SET Sconto=0"
            Dim cmd5 As OleDbCommand
            cmd5 = New OleDbCommand(mSQL, conn)
            Dim dad5 As OleDbDataAdapter
            dad5 = cmd5.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

#Region "sistemazione della statistica dipendente sul cliente"

    ''' <summary>
    ''' Adds two integer columns, IDCliente and ScontoFatto, to StatDip, probing and adding each
    ''' independently in its own Try block.
    ''' </summary>
    Private Sub TabStatDipCLi()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' The probe for IDCliente succeeds or fails on its own, so its outcome does not affect
            ' the ScontoFatto check below.
            mSQL = "SELECT count(IDCliente) FROM StatDip"
            Dim cmd As New OleDbCommand(mSQL, conn)
            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            mSQL = "alter table StatDip add column IDCliente int"
            Dim cmdIns As OleDbCommand
            cmdIns = New OleDbCommand(mSQL, conn)
            Dim dadIns As OleDbDataAdapter
            dadIns = cmdIns.ExecuteScalar()

            mSQL = "UPDATE StatDip SET IDCliente=0"
            Dim cmd1 As OleDbCommand
            cmd1 = New OleDbCommand(mSQL, conn)
            Dim dad1 As OleDbDataAdapter
            dad1 = cmd1.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

        ' The same connection object is reused; the first block closed it in both branches on
        ' success, so it is reopened here.
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Probed separately because a database may already have IDCliente but still lack
            ' ScontoFatto.
            mSQL = "SELECT count(ScontoFatto) FROM StatDip"
            Dim cmd2 As New OleDbCommand(mSQL, conn)
            Dim myreader2 As OleDbDataReader
            myreader2 = cmd2.ExecuteReader()
            myreader2.Read()
            Dim VerVarRinnovo2 As Object
            VerVarRinnovo2 = myreader2.Item(0)
            myreader2.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Added as an integer column and then set to 0 on all existing StatDip rows, matching
            ' the IDCliente handling above.
            mSQL = "alter table StatDip add column ScontoFatto int"
            Dim cmdIns2 As OleDbCommand
            cmdIns2 = New OleDbCommand(mSQL, conn)
            Dim dadIns2 As OleDbDataAdapter
            dadIns2 = cmdIns2.ExecuteScalar()

            mSQL = "UPDATE StatDip SET ScontoFatto=0"
            Dim cmd3 As OleDbCommand
            cmd3 = New OleDbCommand(mSQL, conn)
            Dim dad3 As OleDbDataAdapter
            dad3 = cmd3.ExecuteScalar()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Defizione con singolo codice della voce da cambiare"

    ''' <summary>
    ''' Guarantees that Table19 has a row whose CODICE is MOD2, inserting one with six empty CampoA
    ''' fields when it is absent.
    ''' </summary>
    Private Sub Tab19ModuloMOD2()
        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Unlike the other probes, this query is expected to succeed and its count is actually
            ' used to decide what to do.
            Dim mSQL As String = "SELECT count(*) FROM Table19 WHERE CODICE='MOD2'"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            ' A count of 0 means no MOD2 row exists; with one or more rows nothing is inserted, so
            ' repeated calls never add a second row.
            If VerVarRinnovo = 0 Then
                ' The six CampoA columns are given empty strings rather than being left NULL.
                mSQL = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6) VALUES ('MOD2','','','','','','')"
                Dim cmdIns3 As OleDbCommand
                cmdIns3 = New OleDbCommand(mSQL, conn)
                Dim dadIns3 As OleDbDataAdapter
                dadIns3 = cmdIns3.ExecuteScalar()
            End If

            ' The empty Catch below discards any error, so on failure the routine returns without
            ' inserting anything and without reporting it.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "nuove tabelle per la generazoini delle voci accorpate"

    ''' <summary>
    ''' Creates IvaPreventivi and backfills one row per existing Preventivi record, choosing its
    ''' four IVA values from the record's date.
    ''' </summary>
    Private Sub TabIvaPreventivi()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            mSQL = "SELECT count(*) FROM IvaPreventivi"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Each row links to a source record through IDFattura and stores four integer values
            ' in IVA1 to IVA4.
            mSQL = "create table IvaPreventivi (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"

            Dim cmdIns1 As OleDbCommand
            cmdIns1 = New OleDbCommand(mSQL, conn)
            Dim dadIns1 As OleDbDataAdapter
            dadIns1 = cmdIns1.ExecuteScalar()

            ' The row count is read first and later drives the loop, so the Preventivi rows must
            ' not change between this count and the read below.
            mSQL = "SELECT count(*) FROM Preventivi"

            Dim cmd2 As New OleDbCommand(mSQL, conn)

            Dim myreader1 As OleDbDataReader
            myreader1 = cmd2.ExecuteReader
            myreader1.Read()
            Dim VerVarRinnovo1 As Object
            VerVarRinnovo1 = myreader1.Item(0)
            myreader1.Close()

            ' With an empty Preventivi table the new table is left empty and no reader is opened.
            If VerVarRinnovo1 > 0 Then
                mSQL = "SELECT ID,Giorno,Mese,Anno FROM Preventivi"
                Dim cmd3 As New OleDbCommand(mSQL, conn)
                Dim cmd5 As OleDbDataReader
                cmd5 = cmd3.ExecuteReader()

                Dim DataManuale As Date

                ' Reads exactly as many rows as were counted, calling Read once per iteration
                ' instead of looping until Read returns False.
                For i As Integer = 0 To VerVarRinnovo1 - 1
                    cmd5.Read()
                    ' Giorno, Mese and Anno are joined with slashes and converted implicitly to
                    ' Date, so the conversion follows the current culture's order of day and
                    ' month.
                    DataManuale = cmd5.Item(1) & "/" & cmd5.Item(2) & "/" & cmd5.Item(3)
                    ' The string literal on the right is converted to Date the same way; records
                    ' dated before it get 0,4,10,20, and records on or after it get 0,4,10,21, so
                    ' only IVA4 differs.
                    If DataManuale < "17/09/2011" Then
                        ' The source ID is concatenated directly into the INSERT as the IDFattura
                        ' value.
                        mSQL = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,20)"
                    Else
                        mSQL = "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,21)"
                    End If

                    Dim cmdIns3 As OleDbCommand
                    cmdIns3 = New OleDbCommand(mSQL, conn)
                    Dim dadIns3 As OleDbDataAdapter
                    dadIns3 = cmdIns3.ExecuteScalar()
                Next i

                cmd5.Close()
            End If

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same create-and-backfill routine as TabIvaPreventivi, applied to Ordinazioni and writing
    ''' into IvaOrdinazioni.
    ''' </summary>
    Private Sub TabIvaOrdinazioni()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            mSQL = "SELECT count(*) FROM IvaOrdinazioni"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' Same column layout as IvaPreventivi, so rows of all three Iva tables share one
            ' shape.
            mSQL = "create table IvaOrdinazioni (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"

            Dim cmdIns1 As OleDbCommand
            cmdIns1 = New OleDbCommand(mSQL, conn)
            Dim dadIns1 As OleDbDataAdapter
            dadIns1 = cmdIns1.ExecuteScalar()

            mSQL = "SELECT count(*) FROM Ordinazioni"

            Dim cmd2 As New OleDbCommand(mSQL, conn)

            Dim myreader1 As OleDbDataReader
            myreader1 = cmd2.ExecuteReader
            myreader1.Read()
            Dim VerVarRinnovo1 As Object
            VerVarRinnovo1 = myreader1.Item(0)
            myreader1.Close()

            ' Backfilling happens only in the Catch branch, so records added to Ordinazioni after
            ' the table exists are not handled here.
            If VerVarRinnovo1 > 0 Then
                mSQL = "SELECT ID,Giorno,Mese,Anno FROM Ordinazioni"
                Dim cmd3 As New OleDbCommand(mSQL, conn)
                Dim cmd5 As OleDbDataReader
                cmd5 = cmd3.ExecuteReader()

                Dim DataManuale As Date

                For i As Integer = 0 To VerVarRinnovo1 - 1
                    cmd5.Read()
                    DataManuale = cmd5.Item(1) & "/" & cmd5.Item(2) & "/" & cmd5.Item(3)
                    ' The cutoff date and the 20 or 21 value in IVA4 are the same as for
                    ' Preventivi; for example, an order dated before the cutoff gets IVA1 to IVA4
                    ' equal to 0, 4, 10 and 20.
                    If DataManuale < "17/09/2011" Then
                        mSQL = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,20)"
                    Else
                        mSQL = "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,21)"
                    End If

                    Dim cmdIns3 As OleDbCommand
                    cmdIns3 = New OleDbCommand(mSQL, conn)
                    Dim dadIns3 As OleDbDataAdapter
                    dadIns3 = cmdIns3.ExecuteScalar()
                Next i

                cmd5.Close()
            End If

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Same create-and-backfill routine again, reading RicevuteFiscali and writing into IvaRicFisc.
    ''' </summary>
    Private Sub TabIvaRicFisc()

        Dim conn As OleDbConnection
        conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Dim mSQL As String
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            mSQL = "SELECT count(*) FROM IvaRicFisc"

            Dim cmd As New OleDbCommand(mSQL, conn)

            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader
            myreader.Read()
            Dim VerVarRinnovo As Object
            VerVarRinnovo = myreader.Item(0)
            myreader.Close()

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' IvaRicFisc is created only when its probe fails, which also triggers the one-time
            ' backfill below.
            mSQL = "create table IvaRicFisc (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"

            Dim cmdIns1 As OleDbCommand
            cmdIns1 = New OleDbCommand(mSQL, conn)
            Dim dadIns1 As OleDbDataAdapter
            dadIns1 = cmdIns1.ExecuteScalar()

            mSQL = "SELECT count(*) FROM RicevuteFiscali"

            Dim cmd2 As New OleDbCommand(mSQL, conn)

            Dim myreader1 As OleDbDataReader
            myreader1 = cmd2.ExecuteReader
            myreader1.Read()
            Dim VerVarRinnovo1 As Object
            VerVarRinnovo1 = myreader1.Item(0)
            myreader1.Close()

            ' The count from RicevuteFiscali sets how many rows the loop reads; zero skips the
            ' backfill entirely.
            If VerVarRinnovo1 > 0 Then
                mSQL = "SELECT ID,Giorno,Mese,Anno FROM RicevuteFiscali"
                Dim cmd3 As New OleDbCommand(mSQL, conn)
                Dim cmd5 As OleDbDataReader
                cmd5 = cmd3.ExecuteReader()

                Dim DataManuale As Date

                For i As Integer = 0 To VerVarRinnovo1 - 1
                    cmd5.Read()
                    DataManuale = cmd5.Item(1) & "/" & cmd5.Item(2) & "/" & cmd5.Item(3)
                    ' Each receipt's ID goes into IDFattura, with IVA4 set to 20 before the cutoff
                    ' date and to 21 from it onward.
                    If DataManuale < "17/09/2011" Then
                        mSQL = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,20)"
                    Else
                        mSQL = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & cmd5.Item(0) & ",0,4,10,21)"
                    End If

                    Dim cmdIns3 As OleDbCommand
                    cmdIns3 = New OleDbCommand(mSQL, conn)
                    Dim dadIns3 As OleDbDataAdapter
                    dadIns3 = cmdIns3.ExecuteScalar()
                Next i

                cmd5.Close()
            End If

            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try


    End Sub

#End Region

End Class
