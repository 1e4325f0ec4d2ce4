' Runs the main form's startup. When the Access database file sits beside the executable, it
' brings the schema up to date and then runs the client, module, hardware, demo and user checks.
' Without the file, it adjusts the data menus and flags an import. Each schema step follows one
' pattern: it probes a table or column with a SELECT on its own Jet connection and, when that
' throws, creates or alters the table and fills in defaults. The version, demo and module readers
' use the shared objConnection instead, opening it only when closed.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Net
Imports System.Security.Cryptography
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub Principale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ControlloSfondo()

        TextBox2.Text = numcell
        TextBox3.Text = numtel
        ' TextBox5 holds the database path, and every schema step builds its connection string
        ' from it, so it must be set before AggiornaDB runs.
        TextBox5.Text = Application.StartupPath & "\Database.mdb"


        ' Without the file, the first data menu item is enabled, the second one and export are
        ' disabled, and IMPORT1 is set to 1. None of the schema, version or licence steps run.
        If System.IO.File.Exists(Application.StartupPath & "\Database.mdb") = False Then
            MsgBox("Nessun Database rilevato! Per procedere importare un Database adeguato.", MsgBoxStyle.Information)
            DatiInterniToolStripMenuItem.Enabled = True
            DatiInterniToolStripMenuItem1.Enabled = False
            EsportaToolStripMenuItem.Enabled = False
            IMPORT1 = 1

        Else
            ' The schema steps need the database file, so they run only when it is there.
            AggiornaDB()

            controlloCLIENT()

            ' The schema steps run again after controlloCLIENT. A step whose probe succeeds only
            ' closes its connection, so the repeat adds just the probe queries.
            AggiornaDB()
            ' NumeroVagg receives the stored update number, or 0 when the read fails.
            NumeroVagg = VaggDB()

            controlloMODULI()

            ControlloDB()
            assegnaDatiHardware()
            controlloSecutityDEMO()

            controllaSECliente()
            ControlloUtenti()
            ' controllodataPC runs only when PRIMO is 0.
            If PRIMO = 0 Then
                controllodataPC()
            End If

        End If

        ' controlloMySql runs whether or not the database file exists.
        controlloMySql()

        ' The birthday check runs only when the clients menu is enabled after the previous steps.
        If ClientiToolStripMenuItem.Enabled = True Then

            compleanni()

        End If

    End Sub

    ''' <summary>
    ''' Reads Numero from the AggiornamentiV row with ID 1, the row that TabAGGxAGG seeds with 0
    ''' when it creates the table. A missing table or a missing row makes dr(0) throw, and the Catch
    ''' returns 0. The value is read as a string and converted to Integer on return, so "3" becomes
    ''' 3.
    ''' </summary>
    Function VaggDB() As Integer

        Try

            ' The shared connection is opened only if closed and is closed again before a
            ' successful return.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim cmd As New OleDbCommand("SELECT Numero FROM AggiornamentiV WHERE ID=1", objConnection)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()

            dr.Read()

            Dim VDB As String = dr(0)

            dr.Close()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            Return VDB

        Catch ex As Exception

            Return 0

        End Try

    End Function
    ''' <summary>
    ''' Returns True only when DatiSoftware has at least one row and its Sblocco value equals the
    ''' DatiHardware CodiceHD after each digit and dash is replaced by the matching codice0 value.
    ''' Each read takes the first row returned. On a runtime error the handler runs and the function
    ''' ends without setting a value, which the caller's comparison with True does not treat as
    ''' passing.
    ''' </summary>
    Function controlloDEMO()

        ' Any runtime error, including a missing table or an empty result read through dr(0),
        ' jumps to errohandler.
        On Error GoTo errohandler

        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim selezione As Object
        Dim val0 As String
        Dim val1 As String
        Dim val2 As Object
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection

        selezione = "SELECT Count(*) FROM DatiSoftware"
        cmd = New OleDbCommand(selezione, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        val2 = dr(0)
        dr.Close()

        ' val2 is an Object holding the count, so this comparison is late-bound. An empty
        ' DatiSoftware table returns False without reading either code.
        If val2 > 0 Then

            selezione = "SELECT Sblocco FROM DatiSoftware"
            Dim cmd5 As New OleDbCommand(selezione, objConnection)
            Dim dr5 As OleDbDataReader = cmd5.ExecuteReader()
            dr5.Read()
            val0 = (dr5(0))
            dr5.Close()

            selezione = "SELECT CodiceHD FROM DatiHardware"
            Dim cmd4 As New OleDbCommand(selezione, objConnection)
            Dim dr4 As OleDbDataReader = cmd4.ExecuteReader()
            dr4.Read()
            val1 = (dr4(0))
            dr4.Close()

            Dim prov As String
            prov = val1

            ' Replacements run in order from 0 to 9 and then the dash, each over the whole string.
            ' Any digit or dash brought in by an earlier replacement is therefore rewritten again
            ' by a later one.
            prov = Replace(prov, "0", codice0A)
            prov = Replace(prov, "1", codice0B)
            prov = Replace(prov, "2", codice0C)
            prov = Replace(prov, "3", codice0D)
            prov = Replace(prov, "4", codice0E)
            prov = Replace(prov, "5", codice0F)
            prov = Replace(prov, "6", codice0G)
            prov = Replace(prov, "7", codice0H)
            prov = Replace(prov, "8", codice0I)
            prov = Replace(prov, "9", codice0L)
            prov = Replace(prov, "-", codice0M)

            ' An empty Sblocco is compared as the string of nine zeros rather than as an empty
            ' string.
            If val0 = "" Then
                val0 = "000000000"
            End If

            If prov <> val0 Then

                Return False

            Else

                Return True

            End If

        Else

            Return False

        End If

        Exit Function
errohandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf &
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' The entry records day/month/year and hour:minute, the error number, the Erl value,
            ' the form name and the description, and is appended to Error.log in the startup
            ' folder after the message box.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString &
                " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Next
        End If

    End Function


    ''' <summary>
    ''' Activates the program modules only when controlloDEMO passes. With a JAZZ/INNO row in
    ''' Table19, each Modulo routine gets that row's Note1 text, the hardware code and the unlock
    ''' code. Without such a row, installs after a fixed cutoff date get a 20-space module text, and
    ''' older installs get no module call at all.
    ''' </summary>
    Private Sub AttivazioneModulare()

        If controlloDEMO() = True Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim dr4 As OleDbDataReader
            Dim selezione As String
            Dim cmd As OleDbCommand
            Dim val2 As Integer

            ' The count of matching Table19 rows decides which branch below supplies the module
            ' text.
            selezione = "SELECT Count(*) FROM Table19 WHERE (CODICE='JAZZ' AND CampoA5='INNO')"
            cmd = New OleDbCommand(selezione, objConnection)
            dr4 = cmd.ExecuteReader()
            dr4.Read()
            val2 = dr4(0)
            dr4.Close()

            Dim data As Date

            selezione = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
            Dim cmd6 As New OleDbCommand(selezione, objConnection)
            Dim dr6 As OleDbDataReader = cmd6.ExecuteReader()
            dr6.Read()
            ' DataInstall of the row with ID 0 is converted with CDate from its string form, so
            ' parsing follows the current culture's date format.
            data = CDate(dr6(0).ToString)
            dr6.Close()

            If val2 > 0 Then

                selezione = "SELECT Note1 FROM Table19 WHERE (CODICE='JAZZ' AND CampoA5='INNO')"
                ' Three readers are opened on the same connection before any is read, and the
                ' first row of each feeds every Modulo call below.
                Dim cmd1 As New OleDbCommand(selezione, objConnection)
                Dim dr1 As OleDbDataReader = cmd1.ExecuteReader()

                selezione = "SELECT CodiceHD FROM DatiHardware"
                Dim cmd2 As New OleDbCommand(selezione, objConnection)
                Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()

                selezione = "SELECT Sblocco FROM DatiSoftware"
                Dim cmd3 As New OleDbCommand(selezione, objConnection)
                Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()

                dr1.Read()
                dr2.Read()
                dr3.Read()

                Dim text1 As String

                ' Note1 is used only when it is longer than 17 characters. For example, a
                ' 10-character Note1 is replaced by the fixed 20-character string.
                If dr1(0).ToString.Length > 17 Then
                    text1 = dr1(0).ToString
                Else
                    text1 = "12345678901234567890"
                End If
                ' A pending value in TextModuli, flagged by TextModuliN = "1", overrides the
                ' module text once. The flag is reset to "0", so the next activation goes back to
                ' Note1 or the fixed string.
                If TextModuliN.Text = "1" Then
                    text1 = TextModuli.Text
                    TextModuliN.Text = "0"
                End If

                ModuloMultiAccount(text1, dr2(0).ToString, dr3(0).ToString)
                ModuloAnagrafica(text1, dr2(0).ToString, dr3(0).ToString)
                ModuloScadenzario(text1, dr2(0).ToString, dr3(0).ToString)
                ModuloMerceMagazzino(text1, dr2(0).ToString, dr3(0).ToString)
                ModuloOrdinazioniPreventivi(text1, dr2(0).ToString, dr3(0).ToString)
                ModuloContabilità(text1, dr2(0).ToString, dr3(0).ToString)

                ' ControlloMySql runs only on this branch, after every module routine has received
                ' the codes.
                ControlloMySql()

                dr1.Close()
                dr2.Close()
                dr3.Close()

            Else
                ' Se in modulo è vuoto gestione data da installazione

                If data > CDate("06/06/2011") Then ''''''''''''''' data previsioni modularità band

                    selezione = "SELECT CodiceHD FROM DatiHardware"
                    Dim cmd2 As New OleDbCommand(selezione, objConnection)
                    Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()

                    selezione = "SELECT Sblocco FROM DatiSoftware"
                    Dim cmd3 As New OleDbCommand(selezione, objConnection)
                    Dim dr3 As OleDbDataReader = cmd3.ExecuteReader()

                    dr2.Read()
                    dr3.Read()

                    ' Each module routine receives a 20-space string as its module text, with the
                    ' same hardware and unlock codes as in the other branch.
                    ModuloMultiAccount("                    ", dr2(0).ToString, dr3(0).ToString)
                    ModuloAnagrafica("                    ", dr2(0).ToString, dr3(0).ToString)
                    ModuloScadenzario("                    ", dr2(0).ToString, dr3(0).ToString)
                    ModuloMerceMagazzino("                    ", dr2(0).ToString, dr3(0).ToString)
                    ModuloOrdinazioniPreventivi("                    ", dr2(0).ToString, dr3(0).ToString)
                    ModuloContabilità("                    ", dr2(0).ToString, dr3(0).ToString)

                    dr2.Close()
                    dr3.Close()

                End If

            End If

        End If

    End Sub



    ''' <summary>
    ''' Runs each table upgrade in a fixed order. Each step checks its own table or column
    ''' separately, so an existing database only receives what it lacks. Order matters where steps
    ''' share a table: TabMercePrenotata creates MercePrenotata before TabMercePrenotata2 probes its
    ''' Ritirata column.
    ''' </summary>
    Private Sub AggiornaDB()

        TabFidelity()
        TabFatture()
        TabReteOnLine()
        TabAGG()
        TabOrdinazioni()
        TabAllarme()
        TabFattPrez3()
        TabStatDipTC()

        TabIvaFatture()
        TabIvaOrdinazioni()
        Tab19ModuloMOD2()

        TabStatDipCLi()
        TabStatMerceAgg1()
        TabStatTaglie()

        TabOrdinazioniconsegna()
        TabFornitoriDemerito()
        TabMeteo()
        TabRinnovo()

        TabStatDip01()

        TabMerceOrdinata()
        TabContOrdinIDMerce()
        TabMercePrenotata()
        TabMercePrenotata2()

        TabAGGxAGG()
        TabAGGxyz()

    End Sub
    ''' <summary>
    ''' Probes AggiornamentiV with a count. If the query throws for any reason, the table is created
    ''' with ID and Numero and seeded with the row ID 1, Numero 0, which VaggDB reads back. Errors
    ''' raised while creating or seeding propagate to the caller.
    ''' </summary>
    Private Sub TabAGGxAGG()
        ' Each schema step builds a fresh Jet 4.0 connection to the file named in TextBox5,
        ' separate from objConnection.
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(*) FROM AggiornamentiV"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            ' If the failure came after Open, the connection is still open, so it is reopened only
            ' when closed.
            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "create table AggiornamentiV (ID int primary key, Numero int)"
            Dim cmdw As New OleDbCommand(Sql, conn)
            cmdw.ExecuteScalar()

            Sql = "INSERT INTO AggiornamentiV (ID,Numero) values (1,0)"
            Dim cmdqEE As New OleDbCommand(Sql, conn)
            cmdqEE.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Probes the Ritirata column. When the probe fails, it adds RitirataSINO with default 'NO' and
    ''' a Ritirata date column, then explicitly sets RitirataSINO to 'NO' on every existing row.
    ''' </summary>
    Private Sub TabMercePrenotata2()
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(Ritirata) FROM MercePrenotata"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "alter table MercePrenotata add column RitirataSINO text default 'NO'"
            Dim cmd8 As New OleDbCommand(Sql, conn)
            cmd8.ExecuteScalar()

            Sql = "alter table MercePrenotata add column Ritirata date"
            Dim cmd9 As New OleDbCommand(Sql, conn)
            cmd9.ExecuteScalar()

            Sql = "UPDATE MercePrenotata SET RitirataSINO='NO'"
            Dim cmdqEE As New OleDbCommand(Sql, conn)
            cmdqEE.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Creates MercePrenotata with an autonumber ID when counting it fails. The new table has
    ''' Consegnata and Acconto but no Ritirata columns, which TabMercePrenotata2 adds in the next
    ''' step.
    ''' </summary>
    Private Sub TabMercePrenotata()
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(*) FROM MercePrenotata"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "create table MercePrenotata (ID Counter primary key, IDMerce int, IDMerceOrdinata int, IDCliente int, QtaPrenotata int, Consegnata text(2) default 'NO',Acconto double)"
            Dim cmdw As New OleDbCommand(Sql, conn)
            cmdw.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' When counting IDMerce in ContenutoOrdinazione fails, it adds the IDMerce and Caricata int
    ''' columns and then sets both to 0 on every existing row.
    ''' </summary>
    Private Sub TabContOrdinIDMerce()
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(IDMerce) FROM ContenutoOrdinazione"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "alter table ContenutoOrdinazione add column IDMerce int"
            Dim cmdq As New OleDbCommand(Sql, conn)
            cmdq.ExecuteScalar()

            Sql = "alter table ContenutoOrdinazione add column Caricata int"
            Dim cmdq2 As New OleDbCommand(Sql, conn)
            cmdq2.ExecuteScalar()

            Sql = "UPDATE ContenutoOrdinazione SET IDMerce=0, Caricata=0"
            Dim cmdqEE As New OleDbCommand(Sql, conn)
            cmdqEE.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Creates MerceOrdinata when counting it fails. IDPrenotazione defaults to 0, Consegnata
    ''' defaults to 'NO', and ID is an autonumber.
    ''' </summary>
    Private Sub TabMerceOrdinata()
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(*) FROM MerceOrdinata"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "create table MerceOrdinata (ID Counter primary key, IDOrdinazione int, IDPrenotazione int default 0, DataOrdinazione Date, DataConsegna Date, DataPrevista Date, IDMerce int, Qta int, Consegnata text(2) default 'NO')"
            Dim cmdw As New OleDbCommand(Sql, conn)
            cmdw.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' When counting IDMerce in StatDip fails, it adds IDMerce, NomeCli and NomeDip, then resets
    ''' those and IDDipendente on every row. IDDipendente is not added here, so the UPDATE needs it
    ''' to exist already. If the UPDATE fails, the added columns stay, and the next probe succeeds
    ''' without retrying the reset.
    ''' </summary>
    Private Sub TabStatDip01()
        Dim connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False"
        Dim conn As New OleDbConnection(connstr)
        Dim Sql As String

        Try

            If conn.State = ConnectionState.Closed Then conn.Open()
            Sql = "SELECT count(IDMerce) FROM StatDip"
            Dim cmd As New OleDbCommand(Sql, conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim res As Object = dr(0)
            dr.Close()

            If conn.State = ConnectionState.Open Then conn.Close()

        Catch ex As Exception

            If conn.State = ConnectionState.Closed Then conn.Open()

            Sql = "alter table StatDip add column IDMerce int"
            Dim cmdq As New OleDbCommand(Sql, conn)
            cmdq.ExecuteScalar()

            Sql = "alter table StatDip add column NomeCli text"
            Dim cmdq2 As New OleDbCommand(Sql, conn)
            cmdq2.ExecuteScalar()

            Sql = "alter table StatDip add column NomeDip text"
            Dim cmdq3 As New OleDbCommand(Sql, conn)
            cmdq3.ExecuteScalar()

            Sql = "UPDATE StatDip SET IDMerce=0,NomeCli='',IDDipendente=0,NomeDip=''"
            Dim cmdqEE As New OleDbCommand(Sql, conn)
            cmdqEE.ExecuteScalar()

            If conn.State = ConnectionState.Open Then conn.Close()

        End Try

    End Sub

End Class
