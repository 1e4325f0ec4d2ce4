Imports System.IO
Imports System.Net
Imports System.Data.OleDb
Imports System.Text
Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "SERVER CLIENT"
    ''' <summary>
    ''' Switches this station between server and client mode. The mode is a row with CODICE 'NET' in
    ''' Table19 of the database on objConnection: no row means server, and a row holding the encoded
    ''' path of a shared database means client. Either switch rewrites DataInstall and then restarts
    ''' the program.
    ''' </summary>
    Private Sub ServerClientToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerClientToolStripMenuItem.Click

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim esisteNet As Integer
        Dim command As OleDbCommand
        Dim reader As OleDbDataReader

        ' Only zero versus nonzero matters here, so duplicate NET rows still read as client.
        Dim sql = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        command = New OleDbCommand(sql, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        Dim esiste = reader(0)
        esisteNet = CInt(esiste)
        reader.Close()

        If esisteNet = 0 Then ' SERVER

            If MsgBox("Questa postazione è attualmente impostata come SERVER." & Chr(13) & "Si desidera modificarla in modalità CLIENT?", MsgBoxStyle.YesNo) = vbYes Then

                ' The filter label says text files, but only .mdb files are listed.
                OpenFileDialog1.InitialDirectory = "C:\"
                OpenFileDialog1.Filter = "Text Files (*.mdb)|*.mdb"
                Dim sceltaFile As DialogResult = OpenFileDialog1.ShowDialog()

                ' The dialog must be confirmed and the chosen name must contain "Database"; any
                ' other pick cancels with no change.
                If sceltaFile = DialogResult.OK And OpenFileDialog1.FileName.Contains("Database") = True Then

                    If MsgBox("ATTENZIONE !!!" & Chr(13) & "Si sta per impostare il percorso di rete del cliente." & Chr(13) & "PROCEDERE?", MsgBoxStyle.YesNo) = vbYes Then

                        Dim pp As String
                        pp = ""

                        ' TextBox5 holds the database path that compleanni, ControlloMeteo and
                        ' AutoAGG use for their own connections or copies.
                        TextBox5.Text = OpenFileDialog1.FileName

                        ' Built here but opened only after the NET row is written, so an error
                        ' opening it comes after the row is already stored.
                        Dim objConnectionNet As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

                        ' Each character code of the path is raised by three before storing, so
                        ' "C:\" becomes "F=_".
                        For i As Integer = 0 To (OpenFileDialog1.FileName.Length) - 1
                            pp = pp & Chr((Asc(OpenFileDialog1.FileName.Substring(i, 1))) + 3)
                        Next

                        ' Inserting the NET row makes the count at the top nonzero, so the next
                        ' start runs as client.
                        sql = "INSERT INTO Table19 (note1,CODICE) VALUES (?,'NET')"
                        Dim comando As OleDbCommand = New OleDbCommand(sql, objConnection)
                        comando.Parameters.AddWithValue("@note1", pp)
                        Dim adattatore As OleDbDataAdapter = comando.ExecuteScalar()

                        If objConnectionNet.State = ConnectionState.Closed Then objConnectionNet.Open()

                        ' Only the first row is read, which is the operation with the lowest ID;
                        ' an empty Operazioni table makes the read of reader1(0) throw.
                        sql = "SELECT Data FROM Operazioni ORDER BY ID"
                        Dim command1 As OleDbCommand
                        Dim reader1 As OleDbDataReader
                        command1 = New OleDbCommand(sql, objConnectionNet)
                        reader1 = command1.ExecuteReader


                        reader1.Read()
                        Dim UltimoMov As Date = reader1(0)
                        reader1.Close()

                        If objConnectionNet.State = ConnectionState.Open Then objConnectionNet.Close()

                        ' The date goes in as month/day/year with no padding, so day 7 of month 3
                        ' is written as 3/7/ followed by the year.
                        sql = "UPDATE DatiSoftware SET DataInstall='" & UltimoMov.Month & "/" & UltimoMov.Day & "/" & UltimoMov.Year & "' WHERE ID=0"
                        Dim command2 As OleDbCommand
                        Dim reader2 As OleDbDataAdapter
                        command2 = New OleDbCommand(sql, objConnection)
                        reader2 = command2.ExecuteScalar


                        MsgBox("Postazione impostata come CLIENT." & Chr(13) & "Il software sarà riavviato per rendere effettive le modifiche.", MsgBoxStyle.Information)
                        ' A new instance is started before this form closes, so the program comes
                        ' back up in the new mode.
                        Process.Start(Application.ExecutablePath)
                        Me.Close()


                    Else
                        MsgBox("Operazione annullata!", MsgBoxStyle.Information)

                    End If
                Else
                    MsgBox("Operazione Annullata!" & Chr(13) & "Collegamento non effettuato.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Nessuna modifica apportata.", MsgBoxStyle.Information)
            End If

        Else ' CLIENT

            If MsgBox("Questa postazione è attualmente impostata come CLINET." & Chr(13) & "Si desidera modificarla in modalità SERVER?", MsgBoxStyle.YesNo) = vbYes Then

                ' Removing every NET row brings the count back to zero, so the next start runs as
                ' server.
                sql = "DELETE FROM Table19 WHERE CODICE='NET'"
                Dim comando As OleDbCommand = New OleDbCommand(sql, objConnection)
                Dim adattatore As OleDbDataAdapter = comando.ExecuteScalar()

                ' In this branch the date comes from the database on objConnection, not from a
                ' chosen network file.
                sql = "SELECT Data FROM Operazioni ORDER BY ID"
                Dim command1 As OleDbCommand
                Dim reader1 As OleDbDataReader
                command1 = New OleDbCommand(sql, objConnection)
                reader1 = command1.ExecuteReader


                reader1.Read()
                Dim UltimoMov As Date = reader1(0)
                reader1.Close()

                sql = "UPDATE DatiSoftware SET DataInstall='" & UltimoMov.Month & "/" & UltimoMov.Day & "/" & UltimoMov.Year & "' WHERE ID=0"
                Dim command2 As OleDbCommand
                Dim reader2 As OleDbDataAdapter
                command2 = New OleDbCommand(sql, objConnection)
                reader2 = command2.ExecuteScalar

                ' Server mode points TextBox5 back at Database.mdb in the program's own folder.
                TextBox5.Text = Application.StartupPath & "\Database.mdb"

                MsgBox("Postazione impostata come SERVER." & Chr(13) & "Il software sarà riavviato per rendere effettive le modifiche.", MsgBoxStyle.Information)
                Process.Start(Application.ExecutablePath)
                Me.Close()

            Else
                MsgBox("Nessuna modifica apportata.", MsgBoxStyle.Information)
            End If
        End If

        ' Still reached after Me.Close, since Close does not end this method.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
#End Region


#Region "COMPLEANNI"
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim sec As String
        Dim min As String
        Dim hour As String
        hour = ""
        min = ""
        sec = ""
        ' Each part below 10 gets a leading zero, so 9:05:07 shows as "09 : 05 : 07".
        If Date.Now.Hour < 10 Then hour = "0"
        If Date.Now.Minute < 10 Then min = "0"
        If Date.Now.Second < 10 Then sec = "0"
        ClockToolStripMenuItem.Text = hour & Date.Now.Hour & " : " & min & Date.Now.Minute & " : " & sec & Date.Now.Second
    End Sub
    ''' <summary>
    ''' The first click starts a one-second timer, and the next click stops it and restores the
    ''' "Orario" label.
    ''' </summary>
    Private Sub ClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClockToolStripMenuItem.Click
        If Timer1.Enabled = False Then
            Timer1.Interval = 1000
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            ClockToolStripMenuItem.Text = "Orario"
        End If
    End Sub
#End Region


    Private Sub StoricoMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoricoMerceToolStripMenuItem.Click
        ' A zero result from controlli opens the child inside this MDI window; ReFunControlli is
        ' reset to 0 afterwards on both paths.
        If controlli() = 0 Then
            StoricoMerce.MdiParent = Me
            StoricoMerce.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Builds one message listing the people in Anagrafica whose birth month and day match today,
    ''' ignoring the year. It opens its own connection to the path in TextBox5 and reads the rows
    ''' ordered by Cognome.
    ''' </summary>
    Private Sub compleanni()
        Dim command As OleDbCommand
        Dim oggi As Date
        Dim dataNascita As Date
        Dim dataProva As Date
        Dim reader As OleDbDataReader
        Dim giorno As Integer
        Dim mese As Integer
        Dim totale As Integer
        Dim connessioneLocale As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        oggi = Date.Now.Date
        Dim sql
        ' The first ten characters of the current date-time string form the date shown in the
        ' header.
        Dim messaggio As String = "Compleanni di oggi " & Date.Now.ToString.Substring(0, 10) & " :" & Chr(13) & Chr(13)

        If connessioneLocale.State = ConnectionState.Closed Then connessioneLocale.Open()

        ' The count sets how many rows the loop reads, so the loop calls Read exactly that many
        ' times.
        sql = "SELECT Count(*) FROM Anagrafica"
        command = New OleDbCommand(sql, connessioneLocale)
        reader = command.ExecuteReader
        reader.Read()
        totale = CInt(reader(0))
        reader.Close()

        If totale > 0 Then
            sql = "SELECT * FROM Anagrafica ORDER BY Cognome"
            Dim command1 As OleDbCommand
            Dim reader1 As OleDbDataReader
            command1 = New OleDbCommand(sql, connessioneLocale)
            reader1 = command1.ExecuteReader

            For i As Integer = 0 To totale - 1
                reader1.Read()
                ' A customer without a birth date has no birthday to show.
                If IsDBNull(reader1(5)) Then Continue For
                ' Column 5 is read as the birth date; all fields are read by position, so the
                ' column order of Anagrafica matters.
                dataNascita = CDate(reader1(5))

                If Date.TryParse(dataNascita.Month.ToString & "/" & dataNascita.Day.ToString & "/" & dataNascita.Year.ToString, dataProva) Then
                    giorno = dataNascita.Day
                    mese = dataNascita.Month
                Else
                    mese = dataNascita.Month
                    giorno = dataNascita.Day
                End If

                ' Only month and day are compared, so someone born on day 29 of month 2 is listed
                ' only in leap years.
                If oggi.Month = mese And oggi.Day = giorno Then
                    ' A non-blank column 1 is shown in parentheses ahead of columns 2 and 3.
                    If reader1(1).ToString.TrimEnd(" "c).Length > 0 Then
                        messaggio = messaggio & "(" & reader1(1).ToString & ")" & reader1(2).ToString & " " & reader1(3).ToString & Chr(13)
                    Else
                        messaggio = messaggio & reader1(2).ToString & " " & reader1(3).ToString & Chr(13)
                    End If
                End If
            Next

            messaggio = messaggio & Chr(13) & "Tanti Auguri anche da TORVALIO!"
            ' The header and closing line come to 65 characters on their own (33 plus 32), so the
            ' box appears only when at least one name was added.
            If messaggio.Length > 65 Then
                MsgBox(messaggio, MsgBoxStyle.Information, "Avviso Compleanni")
            End If
            reader1.Close()
        End If

        If connessioneLocale.State = ConnectionState.Open Then connessioneLocale.Close()
    End Sub

    Private Sub StatisticheMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticheMerceToolStripMenuItem.Click
        If controlli() = 0 Then
            StatisticheMerce.MdiParent = Me
            StatisticheMerce.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Runs the start-up checks in this order; On Error Resume Next lets the later steps run even
    ''' when an earlier one fails, for example without a network.
    ''' </summary>
    Private Sub Principale_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        On Error Resume Next

        ImpostaIva()

        CercaAGGxAGG()

        ControlloAllarm()

        ControlloOnLine()

        CercaAGG()

        ControlloNumeroV()

        ControlloMeteo()


    End Sub
#Region "IVA"
    ''' <summary>
    ''' Copies columns 1 to 4 of the OpzioniIva row with ID 0 into IVA1 to IVA4; if that row is
    ''' missing, the reads throw.
    ''' </summary>
    Private Sub ImpostaIva()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim command As OleDbCommand
        Dim reader As OleDbDataReader

        sql = _
        "SELECT * FROM OpzioniIva " & _
"WHERE ID=0"

        command = New OleDbCommand(sql, objConnection)
        reader = command.ExecuteReader

        reader.Read()

        IVA1.Text = reader.Item(1).ToString
        IVA2.Text = reader.Item(2).ToString
        IVA3.Text = reader.Item(3).ToString
        IVA4.Text = reader.Item(4).ToString

        reader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub
#End Region

#Region "CERCA AGG AGG"
    ''' <summary>
    ''' Downloads a version list and compares its first line with NumeroVagg. When the list is
    ''' newer, it starts BackgroundWorker1 if the connection check passes, otherwise disables the
    ''' update menu, and in both cases stores the new number through MODVaggDB. Any failure from
    ''' download to parsing is caught and ignored.
    ''' </summary>
    Private Sub CercaAGGxAGG()

        Dim url As String = "http://www.software-updates.example/public/Software/Vagg.txt"

        Dim wcFile As WebClient = New WebClient()

        Try
            Dim strFile As String = System.Text.Encoding.ASCII.GetString(wcFile.DownloadData(New Uri(url)))

            Dim separatore() As String = {vbCrLf}            ' vbCrLf per accapo locale
            ' The text is split on CR LF with blank entries dropped, so the first non-empty line
            ' is taken as the version number.
            Dim ElencoVersioni() As String = strFile.Split(separatore, StringSplitOptions.RemoveEmptyEntries)

            ' Int of text that is not a number throws, which lands in the empty Catch and skips
            ' everything below.
            If NumeroVagg < Int(ElencoVersioni(0).ToString) Then
                ConnessioneInternet()
                ' Connessione and StatoInternet are set by ConnessioneInternet; only these four
                ' status values count as online.
                If Connessione = True And (StatoInternet = &H51 Or StatoInternet = &H12 Or StatoInternet = &H52 Or StatoInternet = &H56) Then
                    ' The IsBusy check keeps RunWorkerAsync from being called while the worker is
                    ' still running, which would throw.
                    If BackgroundWorker1.IsBusy <> True Then BackgroundWorker1.RunWorkerAsync()
                Else
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Aggiornamenti" & Chr(13) & "La funzione Aggiornamento sarà inattiva." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical)
                    AggiornamentoSoftwareToolStripMenuItem.Enabled = False
                End If
                ' The new number is stored whether the worker started or the menu was disabled.
                MODVaggDB(Int(ElencoVersioni(0).ToString))
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes the given number into Numero of row ID 1 in AggiornamentiV; any error is ignored.
    ''' </summary>
    Private Sub MODVaggDB(ByVal NewNumV As Integer)
        Try

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim sql = "UPDATE AggiornamentiV SET Numero=" & NewNumV & " WHERE ID=1"
            Dim command As OleDbCommand
            Dim adapter As OleDbDataAdapter
            command = New OleDbCommand(sql, objConnection)
            adapter = command.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "METEO ON"
    ''' <summary>
    ''' When online, starts BackgroundWorker3. If the worker is already running, it instead makes
    ''' sure MeteoOnLine has a row for today, inserted with CheckData 0.
    ''' </summary>
    Private Sub ControlloMeteo()

        ConnessioneInternet()


        If Connessione = True And (StatoInternet = &H51 Or StatoInternet = &H12 Or StatoInternet = &H52 Or StatoInternet = &H56) Then
            If BackgroundWorker3.IsBusy <> True Then
                BackgroundWorker3.RunWorkerAsync()
            Else


                ' This local connection hides the objConnection field inside the block, so the
                ' shared connection is not touched here.
                Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()

                ' Today's date is concatenated as text in the current culture's format, and the
                ' insert below uses the same form, so the lookup matches it.
                Dim sql = "SELECT count(*) FROM MeteoOnLine WHERE DataOggi='" & Date.Today.Date & "'"
                Dim command As OleDbCommand
                Dim reader As OleDbDataReader

                command = New OleDbCommand(sql, objConnection)
                reader = command.ExecuteReader
                reader.Read()
                Dim esisteCheckMeteo As String = reader(0)
                reader.Close()

                If esisteCheckMeteo = 0 Then

                    sql = "INSERT INTO MeteoOnLine (DataOggi,CheckData) VALUES ('" & Date.Today.Date & "',0)"
                    Dim comando As OleDbCommand = New OleDbCommand(sql, objConnection)
                    Dim adattatore As OleDbDataAdapter = comando.ExecuteScalar()

                End If

                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End If


        End If
    End Sub
#End Region

    ''' <summary>
    ''' Works like CercaAGGxAGG, but against NumeroV and a different list, and it asks the user
    ''' before running AutoAGG.
    ''' </summary>
    Private Sub CercaAGG()

        Dim url As String = "http://www.software-updates.example/public/Software/TORVALIOAbbigliamento/V.txt"

        Dim wcFile As WebClient = New WebClient()

        Try
            Dim strFile As String = System.Text.Encoding.ASCII.GetString(wcFile.DownloadData(New Uri(url)))

            Dim separatore() As String = {vbCrLf}            ' vbCrLf per accapo locale
            Dim ElencoVersioni() As String = strFile.Split(separatore, StringSplitOptions.RemoveEmptyEntries)

            If NumeroV < Int(ElencoVersioni(0).ToString) Then
                ' The shown version is 6 plus the digit at position 3, then digit 4, then digits 5
                ' and 6, so "1234567" shows as 10.5.67. Text shorter than seven characters throws
                ' and ends silently in the Catch.
                If MsgBox("State utilizzando la versione " & 6 + NumeroV.ToString.Substring(3, 1) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & " " & Chr(13) & Chr(10) & "E' disponibile l'aggiornamento alla versione " & 6 + ElencoVersioni(0).Substring(3, 1) & "." & ElencoVersioni(0).Substring(4, 1) & "." & ElencoVersioni(0).Substring(5, 2) & " " & Chr(13) & Chr(10) & "Si desidera aggiornare il software ora?", MsgBoxStyle.YesNo) = vbYes Then
                    AutoAGG()
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Requires LorviTia.exe in the program folder; without it, only a message is shown.
    ''' </summary>
    Private Sub AutoAGG()
        If System.IO.File.Exists(Application.StartupPath & "/LorviTia.exe") = False Then
            MsgBox("Il supporto per l'aggiornamento automatico non è stato installato.")
        Else

            ' Backups are named by year followed by unpadded month, so month 3 of year Y gives
            ' "Y3.mdb"; the copy from the same month of the previous year is deleted first.
            If System.IO.File.Exists(Application.StartupPath & "\AutoBackup\" & Date.Today.Year - 1 & Date.Today.Month & ".mdb") Then
                System.IO.File.Delete(Application.StartupPath & "\AutoBackup\" & Date.Today.Year - 1 & Date.Today.Month & ".mdb")
            End If
            ' This month's copy is made only once, and OneSave is set to 1 only when a new copy is
            ' written.
            If System.IO.File.Exists(Application.StartupPath & "\AutoBackup\" & Date.Today.Year & Date.Today.Month & ".mdb") Then
            Else
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                Dim sFilePath As String = TextBox5.Text
                ' Copies the database file named in TextBox5; overwrite is allowed, although the
                ' target was just found absent.
                System.IO.File.Copy(sFilePath, Application.StartupPath & "\AutoBackup\" & Date.Today.Year & Date.Today.Month & ".mdb", True)
                OneSave = 1
            End If

            Dim myProcess As Object
            Dim programTorun As String

            programTorun = Application.StartupPath & "/LorviTia.exe"
            ' Shell starts the updater without waiting, and then this form closes.
            myProcess = Shell(programTorun, vbNormalFocus, False, -1)

            Me.Close()

        End If

    End Sub
    ''' <summary>
    ''' Compares NumeroV with the number kept in row ID 0 of TABNumeroV and keeps that stored number
    ''' at the highest value seen.
    ''' </summary>
    Private Sub ControlloNumeroV()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim command As OleDbCommand
        Dim reader As OleDbDataReader

        sql = "SELECT count(*) FROM TABNumeroV"
        command = New OleDbCommand(sql, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        Dim esiste = reader(0)
        reader.Close()

        ' An empty table gets this program's NumeroV as its first row.
        If esiste = 0 Then

            sql = "INSERT INTO TABNumeroV (ID,NumeroV ) VALUES (0," & NumeroV & ")"
            Dim comando As OleDbCommand = New OleDbCommand(sql, objConnection)
            Dim adattatore As OleDbDataAdapter = comando.ExecuteScalar()

        Else
            sql = "SELECT NumeroV FROM TABNumeroV WHERE ID=0"
            Dim comando As OleDbCommand = New OleDbCommand(sql, objConnection)
            Dim Reader2 As OleDbDataReader = comando.ExecuteReader
            Reader2.Read()
            Dim NumsecondoDBNV = Reader2(0)
            Reader2.Close()

            ' A larger stored number offers AutoAGG, a smaller one is raised to NumeroV, and equal
            ' numbers change nothing.
            If NumsecondoDBNV > NumeroV Then
                If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si consiglia di aggiornare la versione del software prima di continuare." & Chr(13) & Chr(13) & "Aggiornare automaticamente ora?", MsgBoxStyle.YesNo, "Sincronizzazione Aggionramenti per uso di rete") = vbYes Then
                    AutoAGG()
                End If
            ElseIf NumsecondoDBNV < NumeroV Then
                Dim sqlx = "UPDATE TABNumeroV SET NumeroV=" & NumeroV & " WHERE ID=0"
                Dim comando2 As OleDbCommand = New OleDbCommand(sqlx, objConnection)
                Dim adattatore As OleDbDataAdapter = comando2.ExecuteScalar()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
