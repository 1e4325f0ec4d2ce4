Imports System.IO

Public Class Form1
    'Database
    Dim objConnection As New OleDb.OleDbConnection( _
                       "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                       "Data Source=" & Application.StartupPath & "\Database.mdb;" & _
                       "Persist Security Info=False")

    'Connessione Internet
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
        (ByRef Description As Integer, _
        ByVal ReservedValue As Integer) As Boolean
    ''' <summary>
    ''' Holds the flags that InternetGetConnectedState fills in; the worker compares them against
    ''' four accepted values before it updates.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ''' <summary>
    ''' Holds the program name without extension, read from TABAGG; it builds every path:
    ''' nomefile.exe, the staged nomefileAGG.exe and the dated backup in OLD.
    ''' </summary>
    Dim nomefile As String = ""
    ''' <summary>
    ''' Holds the progress percentage, written by the worker thread and copied into ProgressBar1 by
    ''' Timer1 each second; reaching 100 is what lets FormClosing allow the close.
    ''' </summary>
    Dim Valore As Integer = 0
    ''' <summary>
    ''' Only indexes 1 to 5 are used, one status line per phase, mirrored into Label2 to Label6 by
    ''' the timer.
    ''' </summary>
    Dim Scritta(10) As String
    Public WithEvents ClientDownload As New System.Net.WebClient

    ''' <summary>
    ''' Cancels the close only while both Valore is under 100 and the worker is still running; if
    ''' either is false, the form closes normally.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Valore < 100 And BackgroundWorker1.IsBusy Then
            e.Cancel = True
            MsgBox("Aggiornamento non completato!" & vbCr & "Attendere...", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ConnessioneInternet()
        'Controlla se il computer è connesso o meno a
        'Internet 
        Dim Desc As Integer

        'Controlla se il computer è connesso ad Internet
        Connessione = InternetGetConnectedState(Desc, 0)

        'registra lo stato 
        StatoInternet = Desc
    End Sub


    ''' <summary>
    ''' Runs on the background worker thread in five phases, each inside its own Try; a failing
    ''' phase marks its line FALLITO, calls Problema and exits, so no later phase runs after a
    ''' failure.
    ''' </summary>
    Private Sub aggiornamento()
        Scritta(1) = "Fase 1 - Inizializzazione   IN ESECUZIONE"

        Dim URL As String = ""

        Valore = 10
        Scritta(1) = "Fase 1 - Inizializzazione   FATTO"

        'LEGGERE DATABASE
        Try
            Scritta(2) = "Fase 2 - Ricerca URL        IN ESECUZIONE"

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Valore = 15
            ' Row ID=0 is read by column position: column 1 is the download URL and column 2 is
            ' the program name, so the table's column order matters.
            Dim oCmd As New OleDb.OleDbCommand("SELECT * FROM TABAGG WHERE ID=0", objConnection)

            Dim oread As OleDb.OleDbDataReader
            oread = oCmd.ExecuteReader()
            ' The result of Read is not tested; with no row, reading oread(1) throws and the Catch
            ' sends control to Problema while URL is still empty.
            oread.Read()
            URL = oread(1).ToString() 'LEGGE URL
            nomefile = oread(2).ToString() 'NOME DEL FILE DA CERCARE

            oread.Close()
            Valore = 20

            Scritta(2) = "Fase 2 - Ricerca URL        FATTO"
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch ex As Exception 'Errore nella lettura del Database
            Scritta(2) = "Fase 2 - Ricerca URL        FALLITO"
            Problema(URL)
            Exit Sub
        End Try

        'ATTENDE LA CHIUSURA DEL PROGRAMMA, ORA CHE IL SUO NOME E' NOTO
        Dim Count0 As Integer = 0
        Dim Istanze As Process()
        ' Waits up to about four seconds for running copies of nomefile to exit: it polls, sleeps
        ' one second, and stops after Count0 reaches 4. It continues whether they exited or not.
        Do
            Istanze = Process.GetProcessesByName(nomefile) 'ELENCO DELLE ISTANZE
            If Istanze.Length <= 0 Then Exit Do
            Threading.Thread.Sleep(1000)
            Count0 = Count0 + 1
            If Count0 > 3 Then Exit Do
        Loop

        Try
            Scritta(3) = "Fase 3 - Copia di BackUp    IN ESECUZIONE"

            ' The OLD folder and its marker file Old.txt are created only when the marker is
            ' absent.
            If Not File.Exists(Application.StartupPath & "\OLD\Old.txt") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\OLD")
                File.Create(Application.StartupPath & "\OLD\Old.txt")
            End If
            Valore = 25

            'CANCELLA LA VECCHIA COPIA DI BACKUP
            If File.Exists(Application.StartupPath & "\OLD\" & nomefile & Date.Today.ToString.Substring(0, 10).Replace("/", "") & ".exe") Then
                File.Delete(Application.StartupPath & "\OLD\" & nomefile & Date.Today.ToString.Substring(0, 10).Replace("/", "") & ".exe")
            End If
            Valore = 30

            'COPIA VECCHIO FILE NELLA CARTELLA BACKUP
            If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") Then
                File.Copy(Application.StartupPath & "\" & nomefile & ".exe", Application.StartupPath & "\OLD\" & nomefile & Date.Today.ToString.Substring(0, 10).Replace("/", "") & ".exe")
            End If
            Valore = 35

            Scritta(3) = "Fase 3 - Copia di BackUp    FATTO"
        Catch ex As Exception
            Scritta(3) = "Fase 3 - Copia di BackUp    FALLITO"
            Problema(URL)
            Exit Sub
        End Try

        'DOWNLOAD FILE
        Try
            Scritta(4) = "Fase 4 - Download File      IN ESECUZIONE (Attendere!)"

            ' Downloads into a separate nomefileAGG.exe, so the current executable stays untouched
            ' until the download has finished; the loop below then polls up to about four seconds
            ' for the file to appear.
            ClientDownload.DownloadFile(URL, Application.StartupPath & "\" & nomefile & "AGG.exe")

            Dim Count4 As Integer = 0
            Do
                If File.Exists(Application.StartupPath & "\" & nomefile & "AGG.exe") Then Exit Do
                Threading.Thread.Sleep(1000)
                Count4 = Count4 + 1
                If Count4 > 3 Then Exit Do
            Loop

            Valore = 40
            Scritta(4) = "Fase 4 - Download File      FATTO"
        Catch ex As Exception
            Scritta(4) = "Fase 4 - Download File      FALLITO"
            Problema(URL)
            Exit Sub
        End Try

        'CANCELLA VECCHIO FILE E RINOMINA NUOVO FILE
        Try
            Scritta(5) = "Fase 5 - Completamento      IN ESECUZIONE"

            ' The old executable must be gone before the copy below, because File.Copy without
            ' overwrite fails on an existing target; hence the poll of up to about four seconds.
            ' The AGG file is left in the folder afterwards.
            File.Delete(Application.StartupPath & "\" & nomefile & ".exe")
            Valore = 65

            Dim Count5 As Integer = 0
            Do
                If Not File.Exists(Application.StartupPath & "\" & nomefile & ".exe") Then Exit Do
                Threading.Thread.Sleep(1000)
                Count5 = Count5 + 1
                If Count5 > 3 Then Exit Do
            Loop

            Valore = 80

            File.Copy(Application.StartupPath & "\" & nomefile & "AGG.exe", Application.StartupPath & "\" & nomefile & ".exe")

            Valore = 100
            Scritta(5) = "Fase 5 - Completamento      FATTO"
        Catch ex As Exception
            Scritta(5) = "Fase 5 - Completamento      FALLITO"
            Problema(URL)
            Exit Sub
        End Try


        MsgBox("Aggiornamento Terminato" & vbCr & nomefile & " si riavvierà automaticamente.")
        ' Restarts the program with the argument "open".
        Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
    End Sub

    ''' <summary>
    ''' Recovery path with three branches: restart the existing executable if it is present;
    ''' otherwise restore today's backup; otherwise download straight to nomefile.exe. Each branch
    ''' sets Valore to 100 before closing, so FormClosing does not cancel.
    ''' </summary>
    Private Sub Problema(ByVal URL As String)
        MsgBox("Problema durante l'aggiornamento automatico." & vbCr & "Provare l'aggiornamento manualmente.", MsgBoxStyle.Critical)

        If File.Exists(Application.StartupPath & "/" & nomefile & ".exe") Then
            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
        ElseIf File.Exists(Application.StartupPath & "\OLD\" & nomefile & Date.Today.ToString.Substring(0, 10).Replace("/", "") & ".exe") Then
            File.Copy(Application.StartupPath & "\OLD\" & nomefile & Date.Today.ToString.Substring(0, 10).Replace("/", "") & ".exe", Application.StartupPath & "\" & nomefile & ".exe")

            Dim Count6 As Integer = 0
            Do
                If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") Then Exit Do
                Threading.Thread.Sleep(1000)
                Count6 = Count6 + 1
                If Count6 > 3 Then Exit Do
            Loop


            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
            Valore = 100
            Me.Close()
        Else
            ' Unlike phase 4, this download goes directly to the final name, with no AGG staging
            ' file.
            ClientDownload.DownloadFile(URL, Application.StartupPath & "\" & nomefile & ".exe")

            Dim Count7 As Integer = 0
            Do
                If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") Then Exit Do
                Threading.Thread.Sleep(1000)
                Count7 = Count7 + 1
                If Count7 > 3 Then Exit Do
            Loop

            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
            Valore = 100
            Me.Close()
        End If

        Valore = 100
        Me.Close()
    End Sub

    ''' <summary>
    ''' The texts are reset and the one-second timer is started before the worker, so the first tick
    ''' already shows the reset texts.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Scritta(1) = "Fase 1 - Inizializzazione      - "
        Scritta(2) = "Fase 2 - Ricerca URL           - "
        Scritta(3) = "Fase 3 - Copia di BackUp       - "
        Scritta(4) = "Fase 4 - Download File         - "
        Scritta(5) = "Fase 5 - Completamento         - "
        Timer1.Interval = 1000
        Timer1.Start()
        AGG()
    End Sub

    Private Sub AGG()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Every value the code assigns to Valore lies between 0 and 100, within the bar's range.
        ProgressBar1.Value = Valore
        Label2.Text = Scritta(1)
        Label3.Text = Scritta(2)
        Label4.Text = Scritta(3)
        Label5.Text = Scritta(4)
        Label6.Text = Scritta(5)
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Call ConnessioneInternet()
        'COMUNICA SE CONNESSO AD INTERNET SI OPPURE NO
        If Connessione And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
            aggiornamento()
        Else
            'NOME DEL PROGRAMMA DA RIAVVIARE
            Try
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                ' Reads only the Nome column. Any error is swallowed, so nomefile can stay an
                ' empty string.
                Dim oread As OleDb.OleDbDataReader = New OleDb.OleDbCommand("SELECT Nome FROM TABAGG WHERE ID=0", objConnection).ExecuteReader()
                If oread.Read() Then nomefile = oread(0).ToString()
                oread.Close()
                objConnection.Close()
            Catch ex As Exception
            End Try
            MsgBox("Nessun Collegamento Internet!" & vbCr & "Impossibile Aggiornare il Software " & nomefile, MsgBoxStyle.Critical)
            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
            ' Sets Valore to 100 before calling Close, so FormClosing lets the form close.
            Valore = 100
            Me.Close()
        End If
    End Sub
End Class
