' Extends the main MDI form with startup checks and menu actions. ControlloOnLine registers this
' machine in a remote MySQL table, keyed by the C: volume serial and NomeProdotto, and reads back
' its permission state into TextBoxPermesso and SbloccoPermessi. ControlloAllarm queries the local
' Database.mdb for overdue and pending alarms and drives the alarm menu icon and Timer2. Both
' online steps act only after ConnessioneInternet has set Connessione and StatoInternet. Menu
' handlers open MDI child forms once controlli() returns 0, or store the background choice in
' Table19 and log it to the Operazioni table of the database named in TextBox5.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Security.AccessControl
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Registers or refreshes this installation's row in Utenze, then sets TextBoxPermesso from
    ''' Permessi. Everything from the connectivity test onward sits in one Try with an empty Catch,
    ''' so any network, SQL or conversion failure leaves TextBoxPermesso and SbloccoPermessi as they
    ''' were.
    ''' </summary>
    Private Sub ControlloOnLine()
        Dim IDComputer As Integer
        Dim serial As Integer
        Dim objConnection As OleDb.OleDbConnection
        Dim NumeroSer As Integer = 0
        Dim NumeroSer2 As Integer = 0
        Dim MyConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=DATABASE_NAME;User=DATABASE_USER;Password=DATABASE_PASSWORD;Connect Timeout=30;")
        objConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim Volume As String
        Dim Volum As String
        ' The buffers are filled with 255 spaces so the native call has room to write the volume
        ' and file system names.
        Volume = Space(255)
        Volum = Space(255)
        Dim t1 As String = "C:\"
        Dim t2 As String = Volume
        Dim t3 As Integer = 255
        ' Following the Win32 GetVolumeInformation parameter order, serial receives the volume
        ' serial number of C:\, which serves below as the machine key in both Utenze and Permessi.
        IDComputer = GetVolumeInformation(t1, t2, t3, serial, NumeroSer, NumeroSer2, Volum, 255)
        Dim Licenza2 As String
        Licenza2 = ""
        ' An NDEMO of "Demo" registers the install as DEMO. Any other value registers it as LICENZA.
        If NDEMO = "Demo" Then
            Licenza2 = "DEMO"
        Else
            Licenza2 = "LICENZA"
        End If
        Dim VerFormattata As String
        ' Builds a three-part version from NumeroV's digits, adding 6 to the fourth digit. For a
        ' NumeroV of 1234567 that gives 6+4=10, then "5", then "67", so the result is "10.5.67".
        ' This line sits before the Try, so a NumeroV shorter than seven characters throws to the
        ' caller.
        VerFormattata = "" & (6 + NumeroV.ToString.Substring(3, 1)) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & ""
        Try
            Dim Data1 As String
            Dim command As MySql.Data.MySqlClient.MySqlCommand
            Dim resultcommand As MySql.Data.MySqlClient.MySqlDataReader
            Dim MyReader As MySql.Data.MySqlClient.MySqlDataReader
            Dim Count As Integer

            ConnessioneInternet()
            ' The remote work runs only when a connection exists and StatoInternet is one of these
            ' four values; in every other case nothing is sent and TextBoxPermesso is left
            ' untouched.
            If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                If MyConnection2.State = ConnectionState.Closed Then
                    MyConnection2.Open()
                End If

                ' Counts the rows for this serial and product to decide between UPDATE and INSERT,
                ' so each machine and product keeps a single row.
                Dim selezione As Object = "SELECT count(*) FROM `Utenze` WHERE `Numero`=@Numero AND `Prodotto`=@Prodotto"
                command = New MySql.Data.MySqlClient.MySqlCommand(selezione, MyConnection2)
                command.Parameters.AddWithValue("@Numero", CStr(serial))
                command.Parameters.AddWithValue("@Prodotto", NomeProdotto)
                resultcommand = command.ExecuteReader
                resultcommand.Read()
                Count = resultcommand(0)

                resultcommand.Close()
                ' Month and day are not zero-padded, so single-digit values stay one digit in the
                ' year-month-day string.
                Data1 = "" & Date.Today.Year & "-" & Date.Today.Month & "-" & Date.Today.Day & ""
                If Count > 0 Then
                    selezione = "UPDATE `Utenze` SET `Data`=@Data,`DEMO`=@DEMO,`Vers`=@Vers WHERE `Numero`=@Numero AND `Prodotto`=@Prodotto"
                    Dim insert As New MySql.Data.MySqlClient.MySqlCommand(selezione, MyConnection2)
                    insert.Parameters.AddWithValue("@Data", Data1)
                    insert.Parameters.AddWithValue("@DEMO", Licenza2)
                    insert.Parameters.AddWithValue("@Vers", VerFormattata)
                    insert.Parameters.AddWithValue("@Numero", CStr(serial))
                    insert.Parameters.AddWithValue("@Prodotto", NomeProdotto)
                    Dim passo As MySql.Data.MySqlClient.MySqlDataAdapter
                    passo = insert.ExecuteScalar
                Else
                    ' PrimaData gets the same date as Data, and only here, because the UPDATE
                    ' branch never touches it; it therefore keeps the date of first registration.
                    selezione = "INSERT INTO `Utenze` (ID,Numero,Prodotto,Data,DEMO,Vers,PrimaData) VALUES (NULL,@Numero,@Prodotto,@Data,@DEMO,@Vers,@Data)"
                    Dim insert As New MySql.Data.MySqlClient.MySqlCommand(selezione, MyConnection2)
                    insert.Parameters.AddWithValue("@Numero", CStr(serial))
                    insert.Parameters.AddWithValue("@Prodotto", NomeProdotto)
                    insert.Parameters.AddWithValue("@Data", Data1)
                    insert.Parameters.AddWithValue("@DEMO", Licenza2)
                    insert.Parameters.AddWithValue("@Vers", VerFormattata)
                    Dim passo As MySql.Data.MySqlClient.MySqlDataAdapter
                    passo = insert.ExecuteScalar
                End If
                ' Counts the Permessi rows for this serial whose Sbloccato is NO or SOLODEMO. The
                ' same filter is repeated in the next query, so that query runs only when at least
                ' one row exists.
                selezione = "SELECT count(*) FROM `Permessi` WHERE `Identificativo`=@Identificativo AND (`Sbloccato`='NO' OR `Sbloccato`='SOLODEMO')"
                command = New MySql.Data.MySqlClient.MySqlCommand(selezione, MyConnection2)
                command.Parameters.AddWithValue("@Identificativo", CStr(serial))
                MyReader = command.ExecuteReader
                MyReader.Read()
                Count = MyReader(0)
                MyReader.Close()
                If Count > 0 Then
                    selezione = "SELECT Data,Sbloccato FROM `Permessi` WHERE `Identificativo`=@Identificativo AND (`Sbloccato`='NO' OR `Sbloccato`='SOLODEMO')"
                    command = New MySql.Data.MySqlClient.MySqlCommand(selezione, MyConnection2)
                    command.Parameters.AddWithValue("@Identificativo", CStr(serial))
                    resultcommand = command.ExecuteReader
                    ' Only the first matching row is read; when several match, which one comes
                    ' first is up to the server.
                    resultcommand.Read()
                    SbloccoPermessi = resultcommand(1).ToString
                    Dim DataPermessi As Date
                    DataPermessi = resultcommand(0)
                    ' The result is "1" only while the stored date is still in the future. A row
                    ' dated today or earlier gives "0".
                    If DataPermessi > Date.Today.Date Then
                        TextBoxPermesso.Text = "1"
                    Else
                        TextBoxPermesso.Text = "0"
                    End If
                    resultcommand.Close()
                Else
                    ' A serial with no NO or SOLODEMO row counts as permitted.
                    TextBoxPermesso.Text = "1"
                End If
                ' The connection is closed only when every step succeeded, since the Catch does
                ' not reach this line.
                If MyConnection2.State = ConnectionState.Open Then
                    MyConnection2.Close()
                End If
            End If
        Catch EX As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses On Error GoTo instead of Try, so any failure jumps to To_err, which closes the
    ''' connection, tells the user and appends a line to Error.log. Jet date literals are written
    ''' #month/day/year# whatever the machine culture.
    ''' </summary>
    Private Sub ControlloAllarm()
        On Error GoTo To_err
        Dim cmd1 As OleDb.OleDbCommand
        Dim cmd2 As OleDb.OleDbCommand
        Dim selezione As Object
        Dim data11 As String
        Dim condizioneOra As String
        Dim data2 As String
        Dim reader1 As OleDb.OleDbDataReader
        Dim reader2 As OleDb.OleDbDataReader
        Dim MyConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        If MyConnection2.State = ConnectionState.Closed Then
            MyConnection2.Open()
        End If
        ' Data1 earlier than tomorrow matches any alarm dated today or before.
        data11 = "Data1<#" & DateAdd(DateInterval.Day, 1, Date.Today).Month & "/" & DateAdd(DateInterval.Day, 1, Date.Today).Day & "/" & DateAdd(DateInterval.Day, 1, Date.Today).Year & "#"
        ' Minute of day of the next minute: at 14:30 that is 31 + 840 = 871, at 14:59 it is 900.
        ' This condition applies to today's alarms; those of an earlier day are due at any time.
        condizioneOra = "(Min1+(Ora1*60))<" & (Int(DateAdd(DateInterval.Minute, 1, (Date.Now)).Minute) + (Int(DateAdd(DateInterval.Minute, 1, (Date.Now)).Hour) * 60)) & ""


        ' Counts enabled alarms (OK=1) dated before today, or dated today with a time before the
        ' next minute, meaning alarms already past due.
        selezione = "SELECT count(*) FROM Allarme WHERE (OK=1 AND ((Data1<#" & Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year & "#) OR (" & data11 & " AND " & condizioneOra & ")))"
        cmd1 = New OleDb.OleDbCommand(selezione, MyConnection2)
        reader1 = cmd1.ExecuteReader()
        reader1.Read()
        ' Any overdue alarm triggers the warning and opens Allarm as an MDI child of this form.
        If reader1(0) > 0 Then
            MsgBox("ATTENZIONE!!!" & vbCr & "Ci sono degli allarmi che sono scaduti mentre il software non era attivo!", vbExclamation)
            Allarm.MdiParent = Me
            Allarm.Show()
        End If
        reader1.Close()

        ' Second pass: Data1 after yesterday, together with a minute of day later than the
        ' previous minute. At 14:30 the previous minute is 869, so an alarm at 14:45 (885)
        ' matches.
        data11 = "Data1>#" & DateAdd(DateInterval.Day, -1, Date.Today).Month & "/" & DateAdd(DateInterval.Day, -1, Date.Today).Day & "/" & DateAdd(DateInterval.Day, -1, Date.Today).Year & "#"
        condizioneOra = "(Min1+(Ora1*60))>" & (Int(DateAdd(DateInterval.Minute, -1, (Date.Now)).Minute) + (Int(DateAdd(DateInterval.Minute, -1, (Date.Now)).Hour) * 60)) & ""
        data2 = "Data1>#" & DateAdd(DateInterval.Day, 0, Date.Today).Month & "/" & DateAdd(DateInterval.Day, 0, Date.Today).Day & "/" & DateAdd(DateInterval.Day, 0, Date.Today).Year & "#"

        ' The OK=1 test applies only inside the first branch. Any row with Data1 after today is
        ' counted through data2 whatever its OK value.
        selezione = "SELECT count(*) FROM Allarme WHERE ((OK=1 AND ((" & data11 & ") AND (" & data11 & " AND " & condizioneOra & "))) OR " & data2 & " )"
        cmd2 = New OleDb.OleDbCommand(selezione, MyConnection2)
        reader2 = cmd2.ExecuteReader()
        reader2.Read()
        ' When something is pending, the menu shows PictureBox11's image and Timer2 ticks every
        ' second; otherwise it shows PictureBox10's image and the timer stops.
        If reader2(0) > 0 Then
            AllarmToolStripMenuItem.Image = ArcImg.PictureBox11.Image
            Timer2.Interval = 1000
            Timer2.Start()
        Else
            AllarmToolStripMenuItem.Image = ArcImg.PictureBox10.Image
            Timer2.Stop()
        End If

        reader2.Close()
        If MyConnection2.State = ConnectionState.Open Then
            MyConnection2.Close()
        End If
        Exit Sub
' Err.Number is non-zero whenever control reaches here through On Error, so this branch handles
' every trapped error. The log line records day/month/year, hour:minute, the error number, Erl,
' the form name and the description.
To_err:
        If Err.Number Then
            MyConnection2.Close()
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.", 0)
            Dim FINEsw As String
            FINEsw = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(FINEsw,
                      DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub AggiornamentoPerAggiornamenti()
        ' The update download starts only when LorviTia.exe is missing from the
        ' startup folder.
        If System.IO.File.Exists(Application.StartupPath & "\LorviTia.exe") = True Then
        Else
            ConnessioneInternet()
            If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
                ' RunWorkerAsync throws InvalidOperationException when the worker is already
                ' running, so a repeat call while a download is in progress does nothing.
                If Me.BackgroundWorker2.IsBusy <> True Then
                    Me.BackgroundWorker2.RunWorkerAsync()
                End If
            Else
                ' Without a usable connection the update menu item is disabled for this session,
                ' and the message shows the support number from numteltec.
                MsgBox("ATTENZIONE!!!" & vbCr & "Impossibile trovare il file Aggiornamenti" & vbCr & "La funzione Aggiornamento sarà inattiva." & vbCr & vbCr & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & "oppure contattare il fornitore al numero " & numteltec, vbCritical)
                AggiornamentoSoftwareToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 holds the chosen printer name. It preselects that printer, and the dialog result is
    ''' not checked, so whatever name the settings hold after the dialog, even on Cancel, is written
    ''' back.
    ''' </summary>
    Private Sub OpzioniDiStampaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniDiStampaToolStripMenuItem.Click
        PrintDialog1 = New PrintDialog
        If TextBox8.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = TextBox8.Text
        End If
        PrintDialog1.ShowDialog()
        TextBox8.Text = PrintDialog1.PrinterSettings.PrinterName
    End Sub


    ''' <summary>
    ''' controlli() must return 0 before the child form opens. ReFunControlli is reset to 0
    ''' afterwards whether or not the check passed.
    ''' </summary>
    Private Sub NuovaOrdinazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuovaOrdinazioneToolStripMenuItem.Click
        If controlli() = 0 Then
            InsOrdinazione.MdiParent = Me
            InsOrdinazione.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    Private Sub ModificaOrdinazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaOrdinazioneToolStripMenuItem.Click
        If controlli() = 0 Then
            RevOrdinazione.MdiParent = Me
            RevOrdinazione.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CancellaOrdinazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaOrdinazioneToolStripMenuItem.Click
        If controlli() = 0 Then
            DelOrdinazione.MdiParent = Me
            DelOrdinazione.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ListaOrdinazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaOrdinazioniToolStripMenuItem.Click
        If controlli() = 0 Then
            VisualOrdinazione.MdiParent = Me
            VisualOrdinazione.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Stores the default background choice under CODICE 'Sfondo' in Table19 on the form's
    ''' objConnection. The same flow as the custom background handler follows: upsert the row, set
    ''' the image, then log the action.
    ''' </summary>
    Private Sub PredefinitoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PredefinitoToolStripMenuItem.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim selezione As Object
        Dim cmd As OleDb.OleDbCommand
        Dim conta As Object
        selezione = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
        cmd = New OleDb.OleDbCommand(selezione, objConnection)
        Dim reader1 As OleDb.OleDbDataReader = cmd.ExecuteReader
        reader1.Read()
        conta = reader1(0)
        reader1.Close()
        ' Count first, then UPDATE or INSERT, so Table19 keeps one 'Sfondo' row. CampoA2 is
        ' emptied because the default image needs no file extension.
        If conta > 0 Then
            selezione = "UPDATE Table19 SET CampoA1='SfondoBase',CampoA2='' WHERE CODICE='Sfondo'"
            Dim insert As New OleDb.OleDbCommand(selezione, objConnection)
            Dim passo As OleDb.OleDbDataAdapter
            passo = insert.ExecuteScalar
        Else
            selezione = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoBase','')"
            Dim insert As New OleDb.OleDbCommand(selezione, objConnection)
            Dim passo As OleDb.OleDbDataAdapter
            passo = insert.ExecuteScalar
        End If

        Me.BackgroundImage = My.Forms.ArcImg.PictureBox8.Image
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The operation log lives in the database whose path is in TextBox5, not in Database.mdb.
        ' The user name from TextBox6 has its single quotes doubled because it is concatenated
        ' into the SQL text.
        Dim MyConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If MyConnection2.State = ConnectionState.Closed Then
            MyConnection2.Open()
        End If
        Dim messaggio As String
        messaggio = TextBox6.Text
        messaggio = messaggio.Replace("'", "''")
        ' Hour and minute are not padded, so 9:05 is stored as "9:5". Now.Date is converted to
        ' text with the current culture's format.
        selezione = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Selezionato lo Sfodno Predefinito','" & messaggio & "');"
        'INSERIMENTO In DB
        Dim insert2 As New OleDb.OleDbCommand(selezione, MyConnection2)
        Dim passo2 As OleDb.OleDbDataAdapter
        passo2 = insert2.ExecuteScalar
        If MyConnection2.State = ConnectionState.Open Then
            MyConnection2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen image into the startup folder as Sfondo plus its extension, records the
    ''' extension in Table19, shows the image as background and logs the change.
    ''' </summary>
    Private Sub PersonalizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonalizzaToolStripMenuItem.Click

        Dim DATILocali As New OpenFileDialog
        DATILocali.ShowReadOnly = True

        DATILocali.Title = "Seleziona Sfondo"
        DATILocali.Filter = "Bitmap(*.bmp)|*.bmp|Jpeg(*.jpg)|*.jpg|Png(*.png)|*.png"
        'When the user select a file to insert
        If DATILocali.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim MyFullPath As String
            MyFullPath = DATILocali.FileName
            Dim temp As Integer
            ' Everything after the last backslash is the file name, and everything after the last
            ' dot is the extension. For C:\img\foto.jpg this gives "foto.jpg" and "jpg".
            temp = MyFullPath.LastIndexOf("\")
            Dim file1 As String
            file1 = MyFullPath.Remove(0, temp + 1)
            temp = MyFullPath.LastIndexOf(".")
            Dim estensione As String
            estensione = MyFullPath.Remove(0, temp + 1)
            ' Overwrites any earlier custom background with the same extension. Storing the
            ' extension in CampoA2 lets the path Sfondo.<extension> be rebuilt later.
            File.Copy(MyFullPath, Application.StartupPath & "\" & "Sfondo." & estensione, True)

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim selezione As Object
            Dim cmd As OleDb.OleDbCommand
            Dim conta As Object
            selezione = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
            cmd = New OleDb.OleDbCommand(selezione, objConnection)
            Dim reader1 As OleDb.OleDbDataReader = cmd.ExecuteReader
            reader1.Read()
            conta = reader1(0)
            reader1.Close()
            If conta > 0 Then
                ' OleDb binds ? placeholders by position, not by name, so the "@CampoA2" name is
                ' ignored and only the order of Parameters matters.
                selezione = "UPDATE Table19 SET CampoA1='SfondoPersonalizzato',CampoA2=? WHERE CODICE='Sfondo'"
                Dim insert As New OleDb.OleDbCommand(selezione, objConnection)
                insert.Parameters.AddWithValue("@CampoA2", estensione)
                Dim passo As OleDb.OleDbDataAdapter
                passo = insert.ExecuteScalar
            Else
                selezione = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoPersonalizzato',?)"
                Dim insert As New OleDb.OleDbCommand(selezione, objConnection)
                insert.Parameters.AddWithValue("@CampoA2", estensione)
                Dim passo As OleDb.OleDbDataAdapter
                passo = insert.ExecuteScalar
            End If

            ' The picture is loaded from the copied file, not from the original, so it stays valid
            ' if the source file later moves.
            My.Forms.ArcImg.PictureBox9.Load(Application.StartupPath & "\" & "Sfondo." & estensione)
            Me.BackgroundImage = My.Forms.ArcImg.PictureBox9.Image
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Dim MyConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            If MyConnection2.State = ConnectionState.Closed Then
                MyConnection2.Open()
            End If
            Dim messaggio As String
            messaggio = TextBox6.Text
            messaggio = messaggio.Replace("'", "''")
            selezione = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Selezionato uno Sfodno Personalizzato','" & messaggio & "');"
            'INSERIMENTO In DB
            Dim insert2 As New OleDb.OleDbCommand(selezione, MyConnection2)
            Dim passo2 As OleDb.OleDbDataAdapter
            passo2 = insert2.ExecuteScalar
            If MyConnection2.State = ConnectionState.Open Then
                MyConnection2.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing SelROL first means the next reference through the default instance yields a fresh
    ''' form, so the window reopens in its initial state instead of reusing an open one.
    ''' </summary>
    Private Sub SelReteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelReteToolStripMenuItem.Click
        If controlli() = 0 Then
            SelROL.Close()
            SelROL.MdiParent = Me
            SelROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

End Class
