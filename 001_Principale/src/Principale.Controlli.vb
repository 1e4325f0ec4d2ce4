' Runs the main form's startup checks against the Access database in the program folder. It
' confirms the database file exists, records the C: volume serial number, compares it with the
' serial saved at first run, enforces a trial period counted from the install date, and checks a
' stored activation code against a digit-substituted form of that serial. controlli chains these
' steps in a fixed order, and each step shares objConnection, opening it if closed and closing it
' before returning. Failures are reported through the shared ReFunControlli flag set to 1, which
' controlli hands back to its caller, while ControlloSfondo separately picks the form's background
' image from a settings row.
#Region "Imports"

Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Media
Imports System.Math
Imports System.Data.OleDb

#End Region

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Variabili Form"

#End Region

#Region "Private Sub/Function"

    ''' <summary>
    ''' Chooses the form background: a Table19 row with CODICE 'Sfondo' whose CampoA1 is not
    ''' "SfondoBase" loads Sfondo.&lt;CampoA2&gt; from the program folder, while no row or
    ''' "SfondoBase" falls back to the built-in image held by ArcImg.PictureBox8.
    ''' </summary>
    Private Sub ControlloSfondo()
        ' Any runtime error, such as a missing image file or a null column, jumps to errHandle,
        ' which shows a message and appends a line to Error.log instead of raising the error to
        ' the caller.
        On Error GoTo errHandle

        'Controllo aggiornamento dello sfondo inserendo l'immagine da file
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
        Dim objCommandA As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        ' The row is counted first so the second query only runs when one exists; reading columns
        ' on an empty result would fail.
        Dim objReaderA1 As OleDbDataReader = objCommandA.ExecuteReader()
        objReaderA1.Read()
        Dim x1 As Object
        x1 = objReaderA1(0)
        objReaderA1.Close()

        ' x1 is an Object, so this comparison relies on late-bound conversion of the count value.
        If x1 > 0 Then
            Dim TipoSfondo As String
            Dim EstensioneSfondo As String
            strSQL = "SELECT CampoA1,CampoA2 FROM Table19 WHERE CODICE='Sfondo'"
            Dim objCommandA1 As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim objReaderA2 As OleDbDataReader = objCommandA1.ExecuteReader()
            objReaderA2.Read()
            TipoSfondo = objReaderA2(0)
            EstensioneSfondo = objReaderA2(1)
            objReaderA2.Close()

            If TipoSfondo = "SfondoBase" Then
                BackgroundImage = ArcImg.PictureBox8.Image
            Else
                ' The extension is taken verbatim from CampoA2, so a value of jpg makes this load
                ' StartupPath\Sfondo.jpg.
                ArcImg.PictureBox9.Load(Application.StartupPath & "\Sfondo." & EstensioneSfondo)
                BackgroundImage = ArcImg.PictureBox9.Image
            End If
        Else
            BackgroundImage = ArcImg.PictureBox8.Image
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

errHandle:

        'La maggior parte degli errori rientrano in questa casistica:
        'Set this text Item to your own default for unexpected errors.  
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & _
                        Name.ToString + vbCrLf + _
                        "Contattare il Fornitore del Software per segnalare l'errore.")

        'Log del problema
        Dim fileCorrente1 As String = Application.StartupPath & "\Error.log"
        Dim stringaerrore1 As String

        ' Builds one log line from day/month/year and hour:minute with no zero padding, followed
        ' by the error number, form name and description.
        stringaerrore1 = System.DateTime.Now.Day.ToString _
        & "/" & System.DateTime.Now.Month.ToString _
        & "/" & System.DateTime.Now.Year.ToString _
        & " Ora:" & System.DateTime.Now.Hour _
        & ":" & System.DateTime.Now.Minute _
        & " - Error Number: " & Err.Number _
        & " Line:" & Err.Erl _
        & " in Form " & Name.ToString _
        & " - Descrizione Tecnica: " & Err.Description() + vbCrLf

        ' AppendAllText creates Error.log when absent and appends otherwise, so entries accumulate
        ' across runs.
        System.IO.File.AppendAllText(fileCorrente1, stringaerrore1)
        'Scrive le stesse informazioni nel Log generale di errore

    End Sub

    ''' <summary>
    ''' Order matters: assegnaDatiHardware must write the current serial to DatiHardware before
    ''' controlloSecutityDEMO and controllaSECliente read CodiceHD from it. Only the database check
    ''' ends the chain early; the other checks report through ReFunControlli, which is returned as
    ''' it stands at the end.
    ''' </summary>
    Public Function controlli() As Object

        ControlloDB()
        ' Without the database the window closes, and no other check opens it.
        If ReFunControlli = 1 Then Return ReFunControlli

        assegnaDatiHardware()

        controlloSecutityDEMO()

        controllaSECliente()

        'solo ad avvio del programma
        If PRIMO = 0 Then
            controllodataPC()
        End If

        Return ReFunControlli
    End Function

#Region "controlli"

    ''' <summary>
    ''' A missing Database.mdb shows error 5059, sets ReFunControlli to 1 and closes the form;
    ''' otherwise the file's attributes are reset to Normal, clearing read-only so the later INSERT
    ''' and UPDATE statements can write to it.
    ''' </summary>
    Private Sub ControlloDB()
        'CONTROLLA ESISTENZA DB
        If File.Exists(Application.StartupPath & "\Database.mdb") = False Then
            MsgBox("ERRORE 5059" + Chr(13) + _
                   "Contattare il fornitore al numero : " + numtel + Chr(13) + _
                   "per richiedere assistenza tecnica.", MsgBoxStyle.OkOnly)
            ReFunControlli = 1
            Me.Close()
        Else
            File.SetAttributes(Application.StartupPath & "\Database.mdb", FileAttributes.Normal)
        End If
    End Sub

    ''' <summary>
    ''' Reads the C: volume serial with GetVolumeInformation, shows it in SERIALC, and keeps it as
    ''' the single DatiHardware row with ID 0, inserting that row when the table is empty and
    ''' updating it otherwise, so the table always reflects the disk the program is running on now.
    ''' </summary>
    Private Sub assegnaDatiHardware()
        'Crea un oggetto Command per la query sullo stato del pagamento
        Dim strSQL As String
        Dim commandDatiSoftware As System.Data.OleDb.OleDbCommand
        Dim objReaderDatiSoftware As OleDbDataReader
        Dim ValConto As Integer
        'DATI HARDWARE
        Dim nBuff, nVolumeSerialNumber As Integer
        Dim sVolumeName, sSerialNumber As String
        ' The API writes names into caller-supplied string buffers, so both are pre-filled with
        ' 255 spaces to match the 255 sizes passed in.
        sVolumeName = Space(255)
        sSerialNumber = Space(255)

        ' The serial arrives through the ByRef Integer; since Integer is signed, a serial with its
        ' top bit set comes out negative, and its decimal text, minus sign included, becomes the
        ' stored code.
        nBuff = GetVolumeInformation("C:\", sVolumeName, 255, nVolumeSerialNumber, 0, 0, sSerialNumber, 255)

        SERIALC.Text = CStr(nVolumeSerialNumber)

        'FINE DATI HARDWARE
        Dim mycommand As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mycommand.Connection = objConnection

        strSQL = "SELECT count(*) FROM DatiHardware"
        commandDatiSoftware = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        objReaderDatiSoftware = commandDatiSoftware.ExecuteReader()
        objReaderDatiSoftware.Read()
        ValConto = objReaderDatiSoftware(0)
        objReaderDatiSoftware.Close()
        ' The row is fixed at ID 0 on insert so the later UPDATE, which filters on ID = 0, always
        ' hits the same row.
        If ValConto = 0 Then
            'VERRA INSERITI I DATI DEL PRIMO ACCESSO 
            strSQL = "INSERT INTO DatiHardware (ID,CodiceHD) VALUES (0,'" & nVolumeSerialNumber & "')"
            Dim mycommand2 As OleDbCommand
            mycommand2 = New OleDbCommand(strSQL, objConnection)
            Dim ris5 As OleDbDataAdapter
            ris5 = mycommand2.ExecuteScalar()
        Else
            'AGGIORNA LA TABELLA
            strSQL = "UPDATE DatiHardware SET CodiceHD=" & nVolumeSerialNumber & " WHERE ID = 0"
            Dim commandeAggiorna As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim ris5 As OleDbDataAdapter
            ris5 = commandeAggiorna.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' On the first run, when DatiSoftware is empty, it stores today's date, the current serial,
    ''' Sblocco '0000000000' and Licenza -1, then returns. Later runs fail the check if the stored
    ''' serial differs from the current one or the earliest operation predates installation;
    ''' otherwise a copy inside the trial without a matching code runs as demo, and one past the
    ''' trial must enter an activation code.
    ''' </summary>
    Private Sub controlloSecutityDEMO()

        Dim nBuff2, nVolumeSerialNumber2 As Integer
        Dim sVolumeName2, sSerialNumber2 As String
        sVolumeName2 = Space(255)
        sSerialNumber2 = Space(255)

        ' This fresh serial is used only by the first-run INSERT; the later comparisons read
        ' serials from the two tables instead.
        nBuff2 = GetVolumeInformation("C:\", sVolumeName2, 255, nVolumeSerialNumber2, 0, 0, sSerialNumber2, 255)
        Dim ValConto As Integer
        Dim strSQL As String
        Dim DataStatoModifica As Date
        Dim DataOggi As Date
        Dim commandDatiSoftware As System.Data.OleDb.OleDbCommand
        Dim objReaderDatiSoftware As OleDbDataReader
        Dim EstrattoAdEmbrionali As String
        Dim CodiceHD As String
        Dim CalcolaStringacodice As String

        Dim mycommand As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mycommand.Connection = objConnection
        strSQL = "SELECT count(*) FROM DatiSoftware"
        commandDatiSoftware = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        objReaderDatiSoftware = commandDatiSoftware.ExecuteReader()
        objReaderDatiSoftware.Read()
        ValConto = objReaderDatiSoftware(0)
        objReaderDatiSoftware.Close()
        If ValConto = 0 Then
            'VERRA INSERITI I DATI DEL PRIMO ACCESSO
            Dim DataInstall As System.DateTime = System.DateTime.Now
            ' The date is turned into text with the current culture's format and quoted, so Access
            ' has to parse it back under that same format.
            strSQL = "INSERT INTO DatiSoftware (ID,DataInstall,CodiceHD,Sblocco,Licenza) VALUES (0,'" & DataInstall.Date & "','" & nVolumeSerialNumber2 & "','0000000000',-1)"
            Dim mycommand2 As OleDbCommand
            mycommand2 = New OleDbCommand(strSQL, objConnection)
            Dim ris5 As OleDbDataAdapter
            ris5 = mycommand2.ExecuteScalar()
            ' Returning here means the first launch skips every comparison below, the activation
            ' prompt included.
            objConnection.Close()
            Exit Sub

        Else
            'CONTROLLO CODICE HARDWARE PER COMPATIBILITA'
            'prende il dato dell'HD nell'HD
            strSQL = "SELECT CodiceHD FROM DatiSoftware"
            Dim CommandeAccessoDLL As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim ReaderCodiceHDdll As OleDbDataReader = CommandeAccessoDLL.ExecuteReader()
            ReaderCodiceHDdll.Read()
            Dim CodiceHDdll As String = ReaderCodiceHDdll(0)
            ReaderCodiceHDdll.Close()

            'dato sull'hd
            strSQL = "SELECT CodiceHD FROM DatiHardware"
            Dim Commande As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim Reader As OleDbDataReader = Commande.ExecuteReader()
            Reader.Read()
            CodiceHD = Reader(0)
            Reader.Close()

            ' DatiSoftware keeps the serial recorded at first run while DatiHardware was just
            ' refreshed by assegnaDatiHardware, so running on a different C: volume makes the two
            ' strings differ.
            If CodiceHDdll <> CodiceHD Then
                MsgBox("Rilevata incompatibilità Hardware." + Chr(13) + "Contattare il fornitore al numero : " + numtel, MsgBoxStyle.OkOnly)
                ReFunControlli = 1
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                ' On this failure path, DatiInterniToolStripMenuItem is the only one of these
                ' three items left enabled.
                DatiInterniToolStripMenuItem.Enabled = True
                DatiInterniToolStripMenuItem1.Enabled = False
                EsportaToolStripMenuItem.Enabled = False
                Exit Sub
            End If

            strSQL = "SELECT Count(*) FROM Operazioni"
            Dim command0Operazioni As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim reader0Operazioni As OleDbDataReader = command0Operazioni.ExecuteReader()
            reader0Operazioni.Read()
            Dim Operazioni0 As Integer = reader0Operazioni(0)
            reader0Operazioni.Close()

            'Controllo validità data del PC da paragonare con un campo data  di una tabella non importante per benino
            If Operazioni0 > 0 Then 'solo se ci sono operazioni
                strSQL = "SELECT DataInstall FROM DatiSoftware"
                Dim commandInizio As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
                Dim readerInizio As OleDbDataReader = commandInizio.ExecuteReader()
                readerInizio.Read()
                Dim DataInstall As Date = readerInizio(0)
                readerInizio.Close()

                ' Ascending order puts the earliest operation first, and only that first row is
                ' read.
                strSQL = "SELECT Data FROM Operazioni ORDER BY Data"
                Dim commandOp As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
                Dim readerOp As OleDbDataReader = commandOp.ExecuteReader()
                readerOp.Read()
                Dim DataOpMior As Date = readerOp(0)
                readerOp.Close()

                ' Only calendar dates are compared, ignoring time: an install on the 10th with an
                ' operation dated the 8th is treated as database damage, while one dated the 10th
                ' passes.
                If DataOpMior.Date < DataInstall.Date Then
                    MsgBox("Rilevato un grave danneggiamento del DataBase." + Chr(13) + "Contattare il fornitore al numero : " + numtel, MsgBoxStyle.OkOnly)
                    ReFunControlli = 1
                    If objConnection.State = ConnectionState.Open Then objConnection.Close()
                    DatiInterniToolStripMenuItem.Enabled = True
                    DatiInterniToolStripMenuItem1.Enabled = False
                    EsportaToolStripMenuItem.Enabled = False
                    Exit Sub
                End If

            End If

            strSQL = "SELECT DataInstall FROM DatiSoftware"
            Dim command0 As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim reader0 As OleDbDataReader = command0.ExecuteReader()
            reader0.Read()
            DataStatoModifica = reader0(0)
            reader0.Close()
            DataOggi = Now
            ' DataInstall was stored as a date at midnight, so subtracting it from today's date
            ' gives whole elapsed days, for example 12 when installed twelve days ago.
            Dim TimeSpan0 As TimeSpan = DataOggi.Date.Subtract(DataStatoModifica)

            strSQL = "SELECT Sblocco FROM DatiSoftware"
            Dim command0sblocco As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
            Dim reader0sblocco As OleDbDataReader = command0sblocco.ExecuteReader()
            reader0sblocco.Read()
            EstrattoAdEmbrionali = reader0sblocco(0)
            reader0sblocco.Close()

            ' The expected activation code is the stored serial with every digit and minus sign
            ' replaced by its codice0 string; the Replace calls run one after another over the
            ' whole text, so any digit an earlier substitution introduces is rewritten by the
            ' later ones.
            CalcolaStringacodice = CodiceHD
            CalcolaStringacodice = Replace(CalcolaStringacodice, "0", codice0A)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "1", codice0B)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "2", codice0C)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "3", codice0D)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "4", codice0E)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "5", codice0F)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "6", codice0G)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "7", codice0H)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "8", codice0I)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "9", codice0L)
            CalcolaStringacodice = Replace(CalcolaStringacodice, "-", codice0M)
            If EstrattoAdEmbrionali = "0" Then EstrattoAdEmbrionali = "000000000"

            ' Demo mode needs both conditions: fewer elapsed days than DurataDEMO and a code that
            ' does not match. With DurataDEMO at 30, for example, day 25 runs as demo and, since
            ' 25 > 20, warns that 5 days remain; day 30 falls through to the activation check.
            If TimeSpan0.Days < DurataDEMO And CalcolaStringacodice <> EstrattoAdEmbrionali Then
                ' TextBoxDEMO is set to "1" only on this path.
                TextBoxDEMO.Text = "1"

                If TimeSpan0.Days > DurataDEMO - 10 Then
                    MsgBox("La versione Demo si bloccherà tra giorni  " & DurataDEMO - TimeSpan0.Days & Chr(13) + "Per acquistare il prodotto contattare il fornitore al numero : " + numtel, MsgBoxStyle.OkOnly)
                End If
                objConnection.Close()
                ' Leaving here means no activation code is asked for while the trial is still
                ' running.
                Exit Sub
            End If
        End If

        ' Reached only when the trial has run out or the stored code already matches, because both
        ' the first-run and the demo branches have returned by now.
        If EstrattoAdEmbrionali = CalcolaStringacodice Then
            ToolStripMenuItem57.Enabled = False
        End If

        ' Sblocco is read again and the expected code rebuilt from the same CodiceHD, giving the
        ' same comparison as above on fresh values.
        strSQL = "SELECT Sblocco FROM DatiSoftware"
        Dim commands As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim readers As OleDbDataReader = commands.ExecuteReader()
        readers.Read()
        EstrattoAdEmbrionali = readers(0)
        readers.Close()

        Dim CalcolaStringacodice2 As String
        CalcolaStringacodice2 = CodiceHD
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "0", codice0A)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "1", codice0B)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "2", codice0C)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "3", codice0D)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "4", codice0E)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "5", codice0F)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "6", codice0G)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "7", codice0H)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "8", codice0I)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "9", codice0L)
        CalcolaStringacodice2 = Replace(CalcolaStringacodice2, "-", codice0M)
        If EstrattoAdEmbrionali = "0" Then EstrattoAdEmbrionali = "000000000"

        ' A mismatch here means the trial is over without a valid code: answering Yes opens
        ' InsSbloccoDEMO as an MDI child and then rechecks Sblocco, while answering No closes the
        ' main form.
        If CalcolaStringacodice2 <> EstrattoAdEmbrionali Then 'sprotetto
            Dim CodiceAccessodll As String

            If MsgBox("Richiesto codice di attivazione valido." & Chr(13) & _
            "Si dispone del codice d'attivazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'INSERISCE IL CODICE
                objConnection.Close()
                InsSbloccoDEMO.MdiParent = Me 'setta il modulo padre della MDI
                InsSbloccoDEMO.Show()
                InsSbloccoDEMO.Close()
                objConnection.Open()

                ' Sblocco is re-read after the child form so a code it may have stored is what
                ' gets compared.
                strSQL = "SELECT Sblocco FROM DatiSoftware"
                Dim commandAccessoDLL As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
                Dim ReaderAccessoDLL As OleDbDataReader = commandAccessoDLL.ExecuteReader()
                ReaderAccessoDLL.Read()
                CodiceAccessodll = ReaderAccessoDLL(0)
                ReaderAccessoDLL.Close()

                If CodiceAccessodll = CalcolaStringacodice2 Then
                    MsgBox("Codice Corretto." & Chr(13) & _
                    "Demo sbloccata!", MsgBoxStyle.OkOnly)

                    ' On a correct code Licenza moves from the first-run value -1 to -2 on the
                    ' single ID 0 row.
                    strSQL = "UPDATE DatiSoftware SET Licenza=-2 WHERE ID=0"
                    Dim commandSEcomplet As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
                    Dim ReaderSEcomplet As OleDbDataAdapter = commandSEcomplet.ExecuteScalar()

                    ToolStripMenuItem57.Enabled = False
                Else
                    MsgBox("Codice Errato", MsgBoxStyle.OkOnly)
                    ToolStripMenuItem57.Enabled = True
                    If objConnection.State = ConnectionState.Open Then objConnection.Close()
                    ' A wrong code closes the main form with ToolStripMenuItem57 left enabled.
                    Me.Close()
                End If

            Else
                MsgBox("Per ottenere il codice di accesso," + Chr(13) + _
                "contattare il fornitore" + Chr(13) + _
                "al numero telefonico : " + numtel, MsgBoxStyle.OkOnly)
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Me.Close()
                Exit Sub
            End If
        End If 'NON SPROTETTO

        CodiceHD = CalcolaStringacodice2
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Sets the menus from the activation state: when the stored Sblocco equals the code derived
    ''' from the current DatiHardware serial, ToolStripMenuItem57 is disabled,
    ''' ServerClientToolStripMenuItem enabled and controlloRinnovo called; otherwise the opposite
    ''' two settings apply.
    ''' </summary>
    Private Sub controllaSECliente()
        Dim mycommand As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        mycommand.Connection = objConnection
        Dim EstrattoAdEmbrionali As String
        Dim CodiceHDA As String
        Dim strSQL As String
        strSQL = "SELECT Sblocco FROM DatiSoftware"
        Dim command0sblocco As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim reader0sblocco As OleDbDataReader = command0sblocco.ExecuteReader()
        reader0sblocco.Read()
        EstrattoAdEmbrionali = reader0sblocco(0)
        reader0sblocco.Close()

        strSQL = "SELECT CodiceHD FROM DatiHardware"
        Dim commandHDI As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim readerHDI As OleDbDataReader = commandHDI.ExecuteReader()
        readerHDI.Read()
        ' The serial comes from DatiHardware, the copy refreshed on this launch, so the result
        ' follows the current disk rather than the one recorded at install.
        CodiceHDA = readerHDI(0)
        readerHDI.Close()

        Dim CalcolaStringacodice As String
        CalcolaStringacodice = CodiceHDA
        CalcolaStringacodice = Replace(CalcolaStringacodice, "0", codice0A)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "1", codice0B)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "2", codice0C)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "3", codice0D)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "4", codice0E)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "5", codice0F)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "6", codice0G)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "7", codice0H)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "8", codice0I)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "9", codice0L)
        CalcolaStringacodice = Replace(CalcolaStringacodice, "-", codice0M)

        If EstrattoAdEmbrionali = "" Then EstrattoAdEmbrionali = "000000000"
        If CalcolaStringacodice <> EstrattoAdEmbrionali Then 'sprotetto
            ToolStripMenuItem57.Enabled = True
            ServerClientToolStripMenuItem.Enabled = False
        Else
            ToolStripMenuItem57.Enabled = False
            ServerClientToolStripMenuItem.Enabled = True
            ' controlloRinnovo runs only for a matching code and while the connection is still
            ' open; the close after this block runs once it returns.
            controlloRinnovo()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
#End Region

#End Region

#Region "Friend Form"
#End Region

End Class
