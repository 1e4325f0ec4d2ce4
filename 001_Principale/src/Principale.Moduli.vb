' Decides at startup which optional modules of the main form are unlocked, and which database path
' the program uses. Each Modulo routine reads Sblocco from row 0 of DatiSoftware through the
' shared objConnection. It then counts Table19 rows whose code and flag columns match and whose
' Note column equals Sblocco joined to a fixed text, and closes the connection. The result enables
' or disables menu items, or writes flag values into textboxes that other routines read back, such
' as TextBoxSMS in the SMS file checks. controlloCLIENT writes the chosen database path into
' TextBox5, and TabSMS later stores whatever path TextBox5 holds into the SMS table.
Imports System.IO

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes "SI" or "NO" into TextBox7 according to the Table19 row with CODICE 'FP' and CampoA1
    ''' 'Q'.
    ''' </summary>
    Private Sub ModuloFatturePlus()
        ' With On Error Resume Next, a failing step (closed database, missing DatiSoftware row) is
        ' skipped and execution goes on, so varr keeps 0 and the result falls to "NO" unless
        ' Sblocco was read and matches the literal below.
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer
        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        ' Assigning a DBNull to the String raises an error that Resume Next skips, leaving
        ' DataSblocco as Nothing.
        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()

        'Controlla che nella tabella dati sia attivo il modulo 
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='FP' AND CampoA1='Q') and Note2=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        ' OleDb parameters are positional, so the "?" name is ignored and only the order counts;
        ' with Sblocco "ABC" the value compared with Note2 is "ABCYLK".
        Data_command.Parameters.AddWithValue("?", DataSblocco & "YLK")
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        ' The test below needs exactly one matching row, so two duplicate rows count as not
        ' active.
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The module counts as active either when the Table19 check matched or when Sblocco equals
        ' the fixed literal, independently of Table19.
        If varr = 1 Or DataSblocco = "0000000000" Then
            TextBox7.Text = "SI"
        Else
            TextBox7.Text = "NO"
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern with CODICE 'MK' and column Note3, and drives
    ''' StrategieToolStripMenuItem plus the "1"/"0" flag in TextBoxMarketing.
    ''' </summary>
    Private Sub ModuloMarketing()
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer

        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()

        'Controlla che nella tabella dati sia attivo il modulo 
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='MK' AND CampoA1='1') and Note3=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        ' Here the fixed text is a prefix rather than a suffix: Sblocco "ABC" is compared as
        ' "MKTABC".
        Data_command.Parameters.AddWithValue("?", "MKT" & DataSblocco)
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If varr = 1 Or DataSblocco = "0000000000" Then
            StrategieToolStripMenuItem.Enabled = True
            TextBoxMarketing.Text = "1"
        Else
            StrategieToolStripMenuItem.Enabled = False
            TextBoxMarketing.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Checks the module with CODICE '6GR' and suffix "ZAK", then checks the SMS support files and
    ''' records the database path in the SMS table.
    ''' </summary>
    Private Sub ModuloSMS()
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer

        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()

        'Controlla che nella tabella dati sia attivo il modulo
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='6GR' AND CampoA2='5') and Note2=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        ' With Sblocco "ABC" the Note2 value looked for is "ABCZAK".
        Data_command.Parameters.AddWithValue("?", DataSblocco & "ZAK")
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Unlike the other modules, there is no literal bypass here: only a count of exactly one
        ' activates SMS.
        If varr = 1 Then
            ' TextBoxSMS is set to "1" before the file check, so a missing file without a usable
            ' connection makes ControllaFileSMSIniziale show its warning and return False instead
            ' of passing silently.
            TextBoxSMS.Text = ("1")
            ' The function returns an Object holding a Boolean, and it returns True as soon as any
            ' needed downloads have been handed to background workers, so TabSMS can run before
            ' those files exist.
            If ControllaFileSMSIniziale() = True Then
                TabSMS()
            Else
                TextBoxSMS.Text = "0"
            End If
        Else
            TextBoxSMS.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' Uses its own connection to Database.mdb in the startup folder rather than objConnection, and
    ''' stores TextBox5's path in row 0 of the SMS table.
    ''' </summary>
    Private Sub TabSMS()
        Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\Database.mdb;" + "Persist Security Info=False")
        Dim Data As String
        Try
            If cn.State = ConnectionState.Closed Then cn.Open()
            Dim NumeroMax As Object
            ' If the SMS table does not exist this query throws, and control moves to the Catch
            ' branch, which creates the table.
            Data = "SELECT count(*) FROM SMS"
            Dim cmd1 As New OleDb.OleDbCommand(Data, cn)
            Dim rs As OleDb.OleDbDataReader
            rs = cmd1.ExecuteReader
            rs.Read()
            NumeroMax = rs.Item(0)
            rs.Close()

            ' An UPDATE that finds no row with ID 0 changes nothing and raises no error, so the
            ' path is stored only if row 0 already exists.
            Data = "UPDATE SMS SET Percorso=? WHERE ID=0"
            Dim cmd As New OleDb.OleDbCommand(Data, cn)
            cmd.Parameters.AddWithValue("?", TextBox5.Text)
            Dim adp As OleDb.OleDbDataAdapter
            adp = cmd.ExecuteScalar
            If cn.State = ConnectionState.Open Then cn.Close()
        Catch ex As Exception
            ' An error raised inside this Catch block leaves TabSMS; ModuloSMS's On Error Resume
            ' Next then continues with its next statement.
            If cn.State = ConnectionState.Closed Then cn.Open()
            ' Jet DDL: the memo column holds path text without the length limit of a text column.
            Data = "create table SMS (ID int primary key, Percorso memo)"
            Dim cmd As New OleDb.OleDbCommand(Data, cn)
            Dim adp As OleDb.OleDbDataAdapter
            adp = cmd.ExecuteScalar

            ' Seeds row 0 so later calls reach the UPDATE path.
            Data = "INSERT INTO SMS (ID, Percorso) VALUES (0,?)"
            Dim cmd2 As New OleDb.OleDbCommand(Data, cn)
            cmd2.Parameters.AddWithValue("?", TextBox5.Text)
            Dim adp2 As OleDb.OleDbDataAdapter
            adp2 = cmd2.ExecuteScalar
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the three SMS files in the startup folder in turn and, for each missing one,
    ''' downloads it synchronously when the connection status allows; returns False only when a file
    ''' is missing, the connection is unusable and TextBoxSMS is "1".
    ''' </summary>
    Public Function ControllaFileSMS() As Object
        Try

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe") Then
            Else
                ' Refreshes Connessione and StatoInternet, which the next condition reads.
                ConnessioneInternet()
                ' Only the four StatoInternet codes listed here count as a usable connection; And
                ' and Or evaluate every operand here.
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    downloadSMS1()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Sms_Pub.exe" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe.config") Then
            Else
                ConnessioneInternet()
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    downloadSMS2()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Sms_Pub.exe.config" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Dati_SMS.mdb") Then
            Else
                ConnessioneInternet()
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    downloadSMS3()
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Dati_SMS.mdb" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            ' Assigning to the function name sets the return value, reached only when no check
            ' returned early.
            ControllaFileSMS = True
        Catch ex As Exception
            ' Any exception, including one from the download routines, ends the check with False.
            ControllaFileSMS = False
        End Try
    End Function

    ''' <summary>
    ''' Performs the same three checks as ControllaFileSMS, but hands each download to its own
    ''' background worker and returns without waiting for it.
    ''' </summary>
    Public Function ControllaFileSMSIniziale() As Object
        Try
            If File.Exists(Application.StartupPath & "\Sms_Pub.exe") Then
            Else
                ConnessioneInternet()
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    ' Starting a BackgroundWorker that is still busy throws
                    ' InvalidOperationException, so the worker is started only when idle.
                    If BackgroundWorker4.IsBusy <> True Then
                        BackgroundWorker4.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Sms_Pub.exe" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Sms_Pub.exe.config") Then
            Else
                ConnessioneInternet()
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    ' BackgroundWorker5 is dedicated to the config file, so it runs independently
                    ' of the worker for the executable.
                    If BackgroundWorker5.IsBusy <> True Then
                        BackgroundWorker5.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Sms_Pub.exe.config" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            If File.Exists(Application.StartupPath & "\Dati_SMS.mdb") Then
            Else
                ConnessioneInternet()
                If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                    ' BackgroundWorker6 fetches Dati_SMS.mdb; the three workers can run at the
                    ' same time.
                    If BackgroundWorker6.IsBusy <> True Then
                        BackgroundWorker6.RunWorkerAsync()
                    End If
                ElseIf TextBoxSMS.Text = "1" Then
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Dati_SMS.mdb" & Chr(13) & "Il menu SMS sarà inattivo." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero " & numteltec, MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            ControllaFileSMSIniziale = True
        Catch ex As Exception
            ControllaFileSMSIniziale = False
        End Try
    End Function

    ''' <summary>
    ''' Declared Friend so other code in the assembly can re-run it; drives
    ''' ProdottiToolStripMenuItem1 and ToolStripSeparator10 from the 'TF' row with suffix "X1X".
    ''' </summary>
    Friend Sub ModuloFidelity()
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer

        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()


        'Controlla che nella tabella dati sia attivo il modulo
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='TF' AND CampoA1='C') and Note2=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        ' With Sblocco "ABC" the Note2 value looked for is "ABCX1X".
        Data_command.Parameters.AddWithValue("?", DataSblocco & "X1X")
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If varr = 1 Or DataSblocco = "0000000000" Then
            ProdottiToolStripMenuItem1.Enabled = True
            ToolStripSeparator10.Visible = True
        Else
            ProdottiToolStripMenuItem1.Enabled = False
            ToolStripSeparator10.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both MenuStrip handlers have empty bodies, so these events trigger nothing here.
    ''' </summary>
    Private Sub MenuStrip_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip.MouseEnter
    End Sub

    Private Sub MenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked
    End Sub

    ''' <summary>
    ''' Checks the 'PN' row with CampoA3 'W' against Note3 with suffix "FR", and shows or hides the
    ''' PrimaNota menu item and its separator together.
    ''' </summary>
    Private Sub ModuloPrimaNota()
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer

        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()

        'Controlla che nella tabella dati sia attivo il modulo 
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='PN' AND CampoA3='W') and Note3=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_command.Parameters.AddWithValue("?", DataSblocco & "FR")
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If varr = 1 Or DataSblocco = "0000000000" Then
            ToolStripSeparator12.Visible = True
            PrimaNotaToolStripMenuItem.Enabled = True
        Else
            ToolStripSeparator12.Visible = False
            PrimaNotaToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks the 'ROL' row with suffix "MMS"; when it is active, also loads the ReteOnLine
    ''' identity and four Table19 fields into textboxes for later use.
    ''' </summary>
    Private Sub ModuloRicercaOnLine()
        On Error Resume Next
        Dim Data, DataSblocco As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Data_command As System.Data.OleDb.OleDbCommand
        Dim Data_reader, Data_reader1 As System.Data.OleDb.OleDbDataReader
        Dim varr As Integer

        Data = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"

        Data_command = New OleDb.OleDbCommand(Data, objConnection)
        Data_reader1 = Data_command.ExecuteReader
        Data_reader1.Read()

        DataSblocco = Data_reader1.Item(0)
        Data_reader1.Close()

        'Controlla che nella tabella dati sia attivo il modulo 
        Data = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        Data_command = New System.Data.OleDb.OleDbCommand(Data, objConnection)
        Data_command.Parameters.AddWithValue("?", DataSblocco & "MMS")
        Data_reader = Data_command.ExecuteReader
        Data_reader.Read()
        varr = (Data_reader.Item(0))
        Data_reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' No literal bypass here: only one exact match enables the item and loads the extra data.
        If varr = 1 Then
            ToolStripSeparator17.Visible = True
            RicercaOnLineToolStripMenuItem.Enabled = True

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Data = "SELECT ID,NomeLocale FROM ReteOnLine Where CODICE=0"
            Dim Data_command1 As New OleDb.OleDbCommand(Data, objConnection)
            Dim Data_reader3 As OleDb.OleDbDataReader
            Data_reader3 = Data_command1.ExecuteReader
            Data_reader3.Read()
            ' An ID of 0 leaves TextBoxROL and TextBoxLocal with their previous contents.
            If Data_reader3.Item(0) <> 0 Then
                TextBoxROL.Text = Data_reader3.Item(0)
                TextBoxLocal.Text = Data_reader3.Item(1)
            End If
            Data_reader3.Close()

            ' Re-reads the same Table19 row matched by the count, this time for its data columns.
            Data = "SELECT CampoA6,CampoA1,CampoA3,CampoA4 FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
            Dim Data_command2 As New OleDb.OleDbCommand(Data, objConnection)
            Data_command2.Parameters.AddWithValue("?", DataSblocco & "MMS")
            Dim Data_reader4 As OleDb.OleDbDataReader
            Data_reader4 = Data_command2.ExecuteReader
            Data_reader4.Read()
            ' ToString turns DBNull into an empty string, so empty columns give blank textboxes
            ' instead of errors.
            TextBoxDominioMySql.Text = Data_reader4.Item(0).ToString
            TextBoxDataBaseMySql.Text = Data_reader4.Item(1).ToString
            TextBoxUserMySql.Text = Data_reader4.Item(2).ToString
            TextBoxPassMySql.Text = Data_reader4.Item(3).ToString
            Data_reader4.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            ' The separator stays visible in both branches; only the item's Enabled state differs.
            ToolStripSeparator17.Visible = True
            RicercaOnLineToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the PrimaNota form as an MDI child of this form only when controlli() returns 0, and
    ''' resets ReFunControlli to 0 after either outcome.
    ''' </summary>
    Private Sub PrimaNotaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimaNotaToolStripMenuItem.Click
        If controlli() = 0 Then
            ' Uses VB's default form instance, so repeated clicks show the same form.
            PrimaNota.MdiParent = Me
            PrimaNota.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Decides between server and client mode and writes the database path into TextBox5 and the
    ''' mode into the window title, using the Table19 rows with CODICE 'NET'.
    ''' </summary>
    Private Sub controlloCLIENT()
        Dim NumeroNETWORK, Password As Integer
        Dim Data As String
        Dim Password_command As System.Data.OleDb.OleDbCommand
        Dim Password_reader As System.Data.OleDb.OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Data = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        Password_command = New OleDb.OleDbCommand(Data, objConnection)
        Password_reader = Password_command.ExecuteReader
        Password_reader.Read()
        NumeroNETWORK = Password_reader.Item(0)
        Password_reader.Close()

        Dim i, x As Integer
        ' With no NET row at all, the Else at the end selects server mode with the local
        ' Database.mdb.
        If NumeroNETWORK > 0 Then
            ' In SQL, a Null note1 fails the <> '' test just like an empty one, so only rows with
            ' real text are counted.
            Data = "SELECT count(*) FROM Table19 WHERE CODICE='NET' AND note1<>''"
            Dim Password_command0 As New OleDb.OleDbCommand(Data, objConnection)
            Dim Password_reader0 As OleDb.OleDbDataReader
            Password_reader0 = Password_command0.ExecuteReader
            Password_reader0.Read()
            Password = Password_reader0.Item(0)
            Password_reader0.Close()
            If Password > 0 Then
                ' Reads note1 from the first NET row the reader returns.
                Data = "SELECT note1 FROM Table19 WHERE CODICE='NET'"
                Dim Password_command1 As New OleDb.OleDbCommand(Data, objConnection)
                Dim Password_reader1 As OleDb.OleDbDataReader
                Password_reader1 = Password_command1.ExecuteReader
                Password_reader1.Read()
                Dim stringa As String
                stringa = Password_reader1.Item(0)
                Password_reader1.Close()
                ' The array gets Length+1 slots; the last is never filled or read, because both
                ' loops stop at Length-1.
                Dim testo1(stringa.Length) As String
                For i = 0 To stringa.Length - 1
                    testo1(i) = Chr(Asc(stringa.Substring(i, 1)) - 3)
                Next i
                TextBox5.Text = ""
                For x = 0 To stringa.Length - 1
                    TextBox5.Text = TextBox5.Text & testo1(x)
                Next x
                ' The decoded path is used only if the file is reachable now; otherwise the
                ' program falls back to the local database.
                If File.Exists(TextBox5.Text) Then
                    MsgBox("Client Collegato.", MsgBoxStyle.Information)
                    Me.Text = "TORVALIO Abbigliamento - modalità Client"
                Else
                    MsgBox("Impossibile trovare il Database del Server remoto." & Chr(13) & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Critical)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Abbigliamento - modalità Server"
                End If
            Else
                ' A NET row exists but no path is stored, so a password is asked before a network
                ' path can be set.
                Dim TestoInserito As String
                TestoInserito = InputBox("", "Inserire la password", "", -1, -1)
                ' The expected password is built from today's month and day with no zero padding,
                ' so its length changes with the date.
                Dim TestoRich As String = "27" & Today.Month & "1676" & Today.Day
                If TestoInserito = TestoRich Then
                    OpenFileDialog1.InitialDirectory = "C:\"
                    OpenFileDialog1.Filter = "Text Files (*.mdb)|*.mdb"
                    OpenFileDialog1.ShowDialog()
                    ' CheckFileExists is the dialog's own setting, not a test of this file, so the
                    ' outcome mainly depends on whether the chosen name contains "Database", a
                    ' case-sensitive test.
                    If OpenFileDialog1.CheckFileExists And OpenFileDialog1.FileName.Contains("Database") Then
                        Dim VisualDialogo As MsgBoxResult, Risposta As String
                        VisualDialogo = MsgBox("ATTENZIONE !!!" & Chr(13) & "Si sta per impostare il percorso di rete del cliente." & Chr(13) & "PROCEDERE?", MsgBoxStyle.YesNo)
                        If VisualDialogo = MsgBoxResult.Yes Then
                            Risposta = ""
                            TextBox5.Text = OpenFileDialog1.FileName
                            For x = 0 To OpenFileDialog1.FileName.Length - 1
                                ' Shifts each character code up by 3 before saving: "C:\" becomes
                                ' "F=_" because 'C' 67 becomes 70, ':' 58 becomes 61 and '\' 92
                                ' becomes 95.
                                Risposta = Risposta & Chr(Asc(OpenFileDialog1.FileName.Substring(x, 1)) + 3)
                            Next x
                            ' Has no further condition, so every NET row receives the same encoded
                            ' path.
                            Data = "UPDATE Table19 SET note1=? WHERE CODICE='NET'"
                            Dim Data_command_2 As New OleDb.OleDbCommand(Data, objConnection)
                            Data_command_2.Parameters.AddWithValue("?", Risposta)
                            Dim Data_adapter_2 As OleDb.OleDbDataAdapter : Data_adapter_2 = Data_command_2.ExecuteScalar
                            MsgBox("Client Collegato.", MsgBoxStyle.Information)
                            Me.Text = "TORVALIO Abbigliamento - modalità Client"
                        Else
                            MsgBox("Operazione annullata!" & Chr(13) & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                            TextBox5.Text = Application.StartupPath & "\Database.mdb"
                            Me.Text = "TORVALIO Abbigliamento - modalità Server"
                        End If
                    Else
                        MsgBox("Operazione Annullata!" & Chr(13) & "Collegamento non effettuato." & Chr(13) & Chr(13) & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                        TextBox5.Text = Application.StartupPath & "\Database.mdb"
                        Me.Text = "TORVALIO Abbigliamento - modalità Server"
                    End If
                Else
                    MsgBox("Password Errata!" & Chr(13) & "Il software sarà avviato in modalità Server.", MsgBoxStyle.Information)
                    TextBox5.Text = Application.StartupPath & "\Database.mdb"
                    Me.Text = "TORVALIO Abbigliamento - modalità Server"
                End If
            End If
        Else
            ' Server mode: the local database in the startup folder.
            TextBox5.Text = Application.StartupPath & "\Database.mdb"
            Me.Text = "TORVALIO Abbigliamento - modalità Server"
        End If
        ' Closes the shared connection whichever branch ran, provided no earlier step threw.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

End Class
