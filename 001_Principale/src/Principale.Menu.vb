' Handles the main window's menu commands. Nearly every item first calls controlli() and opens the
' matching form as an MDI child of this window only when it returns 0; otherwise it shows a
' database warning. Each guarded handler then sets the shared ReFunControlli field back to zero,
' whether the check passed or failed. A few items differ: the manual and remote-support items
' launch files found beside the executable, the exit item copies Database.mdb into an AutoBackup
' folder once a month before closing, and the import item skips the check when IMPORT1 is not
' zero. The remote-support item also writes a row to the Operazioni table through a second OleDb
' connection.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    '****************************************************************************************************************************************
    '       F U N Z I O N I   A P E R T U R E   F O R M   ( M A G A Z Z I N O)
    '****************************************************************************************************************************************

    Private Sub ElencoUtentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElencoUtentiToolStripMenuItem.Click

        ' controlli() is the gate for every guarded menu action here. A result of 0 lets the form
        ' open, and any other value leads to the warning instead. Each form is reached through its
        ' VB default instance, so repeated clicks address the same form object while that instance
        ' is alive.
        If controlli() = 0 Then

            ' MdiParent is assigned before Show so the form appears inside this window as an MDI
            ' child rather than as a separate top-level window.
            ElencoUtenti.MdiParent = Me
            ElencoUtenti.Show()


        Else
            ' Shown for any non-zero result of the check; no form is opened in that case.
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ' The reset runs after both branches, so a non-zero value in this shared field does not
        ' remain for the next menu command.
        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Opens DisattivaUtente with the same check-then-show sequence. The menu item is known only by
    ''' its generated name ToolStripMenuItem51.
    ''' </summary>
    Private Sub ToolStripMenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem51.Click

        If controlli() = 0 Then

            DisattivaUtente.MdiParent = Me
            DisattivaUtente.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Counterpart of the handler above, opening RiattivaUtente under the same database gate.
    ''' </summary>
    Private Sub ToolStripMenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem52.Click

        If controlli() = 0 Then

            RiattivaUtente.MdiParent = Me
            RiattivaUtente.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Even the About form goes through controlli(), so it cannot be opened while the check reports
    ''' a problem.
    ''' </summary>
    Private Sub ToolStripMenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem56.Click

        If controlli() = 0 Then

            About.MdiParent = Me
            About.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Needs no database check and leaves ReFunControlli alone. It looks for Manuale.pdf in the
    ''' startup folder and hands that path to Process.Start, with "open" passed as the second
    ''' argument.
    ''' </summary>
    Private Sub ToolStripMenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem55.Click

        ' The manual sits next to the executable, as the backup and support files do.
        If File.Exists(IO.Path.Combine(Application.StartupPath, "Manuale.pdf")) = False Then
            ' Reported as critical when the file is absent, and nothing is launched.
            MsgBox("Manuale non disponibile!", MsgBoxStyle.Critical)
        Else
            Process.Start(IO.Path.Combine(Application.StartupPath, "Manuale.pdf"), "open")
        End If


    End Sub

    ''' <summary>
    ''' Warehouse section: this handler and the next three open InsMagazzino, ModMagazzino,
    ''' DelMagazzino and InventarioMagazzini. Each opens its form only after controlli() returns 0,
    ''' and none passes any data to the form besides its MDI parent.
    ''' </summary>
    Private Sub InserisciMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciMagazzinoToolStripMenuItem.Click

        If controlli() = 0 Then

            InsMagazzino.MdiParent = Me
            InsMagazzino.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Same guarded sequence for ModMagazzino.
    ''' </summary>
    Private Sub ModificaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMagazzinoToolStripMenuItem.Click

        If controlli() = 0 Then

            ModMagazzino.MdiParent = Me
            ModMagazzino.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Same guarded sequence for DelMagazzino.
    ''' </summary>
    Private Sub CancellaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaMagazzinoToolStripMenuItem.Click

        If controlli() = 0 Then

            DelMagazzino.MdiParent = Me
            DelMagazzino.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub InventarioMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventarioMagazzinoToolStripMenuItem.Click
        ' Same guarded sequence for InventarioMagazzini.
        If controlli() = 0 Then

            InventarioMagazzini.MdiParent = Me
            InventarioMagazzini.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub CaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaricoToolStripMenuItem.Click

        ' Goods section: CaricoMerce here, then ModMerce, ScaricoMerce, SpostaMerce and
        ' RicercaMerce. Each is opened by an identical check, show and reset sequence.
        If controlli() = 0 Then

            CaricoMerce.MdiParent = Me
            CaricoMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ModificaMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMerceToolStripMenuItem.Click

        ' Opens ModMerce after a passing check.
        If controlli() = 0 Then

            ModMerce.MdiParent = Me
            ModMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ScaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaricoToolStripMenuItem.Click

        ' Opens ScaricoMerce after a passing check.
        If controlli() = 0 Then

            ScaricoMerce.MdiParent = Me
            ScaricoMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub SpostamentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpostamentiToolStripMenuItem.Click

        ' Opens SpostaMerce after a passing check.
        If controlli() = 0 Then

            SpostaMerce.MdiParent = Me
            SpostaMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub RicercaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RicercaToolStripMenuItem.Click

        ' Opens RicercaMerce after a passing check.
        If controlli() = 0 Then

            RicercaMerce.MdiParent = Me
            RicercaMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub DatiFatturazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiFatturazioneToolStripMenuItem.Click
        ' Opens DatiFatt; a failing check shows the same generic database message as every other
        ' guarded item.
        If controlli() = 0 Then

            DatiFatt.MdiParent = Me
            DatiFatt.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    '****************************************************************************************************************************************
    '       F U N Z I O N E   A P E R T U R E   F O R M   M A S C H E R E   ( E N T I A ' )
    '****************************************************************************************************************************************

    Private Sub ClientiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientiToolStripMenuItem1.Click

        ' Registry section: clients, suppliers, employees, representatives, phone book and
        ' Scadenzario all share the same gate and reset.
        If controlli() = 0 Then

            AnagraficaClienti.MdiParent = Me
            AnagraficaClienti.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0
    End Sub

    Private Sub AnagraficaFornitoriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaFornitoriToolStripMenuItem.Click

        ' Opens AnagraficaFornitori under the database gate.
        If controlli() = 0 Then

            AnagraficaFornitori.MdiParent = Me
            AnagraficaFornitori.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub AnagraficaDipendentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaDipendentiToolStripMenuItem.Click

        ' Opens AnagraficaDipendenti under the database gate.
        If controlli() = 0 Then

            AnagraficaDipendenti.MdiParent = Me
            AnagraficaDipendenti.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub AnagraficaRappresentantiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaRappresentantiToolStripMenuItem.Click

        ' Opens AnagraficaRappresentanti under the database gate.
        If controlli() = 0 Then

            AnagraficaRappresentanti.MdiParent = Me
            AnagraficaRappresentanti.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub RubricaTelefonicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RubricaTelefonicaToolStripMenuItem.Click

        ' Opens RubricaTelefonica under the database gate.
        If controlli() = 0 Then

            RubricaTelefonica.MdiParent = Me
            RubricaTelefonica.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0
    End Sub

    Private Sub ScadenzarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScadenzarioToolStripMenuItem.Click

        ' Opens Scadenzario under the database gate.
        If controlli() = 0 Then

            Scadenzario.MdiParent = Me
            Scadenzario.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    '****************************************************************************************************************************************
    '       F U N Z I O N E   A P E R T U R E   F O R M   E - M A I L 
    '****************************************************************************************************************************************


    Private Sub InviaEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InviaEmailToolStripMenuItem.Click

        ' The e-mail composer ScriviMailM is gated like the data forms, so a failing check blocks
        ' writing mail as well.
        If controlli() = 0 Then

            ScriviMailM.MdiParent = Me
            ScriviMailM.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0


    End Sub
    '****************************************************************************************************************************************
    '                      F U N Z I O N E   A P E R T U R A   C A L E N D A R I O
    '****************************************************************************************************************************************
    Private Sub CalendarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalendarioToolStripMenuItem.Click

        ' Opens Calendario only after a passing check, then resets the shared field.
        If controlli() = 0 Then

            Calendario.MdiParent = Me
            Calendario.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0
    End Sub
    '****************************************************************************************************************************************
    '       F U N Z I O N E   U S C I T A    (  O P E R A Z I O N E    D I   B A C K   U P  )
    '****************************************************************************************************************************************
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        ' Exit goes through the check too. If controlli() does not return 0, the warning is shown
        ' and the program stays open with no backup taken.
        If controlli() = 0 Then

            ' Only Yes leads to the backup and Close; No falls through and leaves everything as it
            ' was.
            Select Case MsgBox("Uscire dal programma?", MsgBoxStyle.YesNo)

                Case MsgBoxResult.Yes

                    '****************************************************************************************************************************************
                    '       F U N Z I O N E    B A C K   U P
                    '****************************************************************************************************************************************

                    If System.IO.File.Exists(Application.StartupPath + "\AutoBackup\" + (Date.Today.Year - 1).ToString + (Date.Today.Month).ToString + ".mdb") Then
                        ' Backup files are named by the year followed by the month number without
                        ' zero padding, so month 11 of year N gives N11.mdb. Before this year's
                        ' copy is made, the copy for the same month of the previous year,
                        ' (N-1)11.mdb, is deleted.
                        System.IO.File.Delete(Application.StartupPath + "\AutoBackup\" + (Date.Today.Year - 1).ToString + (Date.Today.Month).ToString + ".mdb")
                    End If

                    ' If a copy for this month already exists it is left untouched, so only the
                    ' first confirmed exit of each month captures the database.
                    If System.IO.File.Exists(Application.StartupPath + "\AutoBackup\" + (Date.Today.Year).ToString + (Date.Today.Month).ToString + ".mdb") Then

                    Else

                        ' CreateDirectory raises no error when AutoBackup already exists, so it
                        ' can run before every copy.
                        System.IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")

                        Dim strDbPath As String
                        ' The source is Database.mdb in the startup folder. If it is missing,
                        ' File.Copy throws and leaves the handler before Me.Close runs, so the
                        ' program does not exit.
                        strDbPath = Application.StartupPath + "\Database.mdb"

                        ' The overwrite flag is True, although this branch is reached only when
                        ' the target file does not yet exist.
                        System.IO.File.Copy(strDbPath, Application.StartupPath + "\AutoBackup\" + (Date.Today.Year).ToString + (Date.Today.Month).ToString + ".mdb", True)

                    End If

                    ' Closing comes last, so the window stays open until the copy has finished.
                    Me.Close()

                Case MsgBoxResult.No

            End Select

        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' The reset also runs after Me.Close has been called.
        ReFunControlli = 0
    End Sub

    '****************************************************************************************************************************************
    '       F U N Z I O N E   A P E R T U R E   F O R M   M A S C H E R E   ( F A T T U R A )
    '****************************************************************************************************************************************

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        ' Invoice section: InsFattura here, then ModFattura, DelFattura and VisualFattura, on
        ' items known only by generated names.
        If controlli() = 0 Then

            InsFattura.MdiParent = Me
            InsFattura.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        ' Opens ModFattura after a passing check.
        If controlli() = 0 Then

            ModFattura.MdiParent = Me
            ModFattura.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        ' Opens DelFattura after a passing check.
        If controlli() = 0 Then

            DelFattura.MdiParent = Me
            DelFattura.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click

        ' Opens VisualFattura after a passing check.
        If controlli() = 0 Then

            VisualFattura.MdiParent = Me
            VisualFattura.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    '****************************************************************************************************************************************
    '       F U N Z I O N E   A P E R T U R E   F O R M   M A S C H E R E   ( D D T )
    '****************************************************************************************************************************************

    Private Sub EmettiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmettiToolStripMenuItem.Click

        ' DDT section: InsDDT, ModDDT, DelDDT and VisualDDT, each behind the same gate and reset.
        If controlli() = 0 Then

            InsDDT.MdiParent = Me
            InsDDT.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ModificaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaToolStripMenuItem.Click

        ' Opens ModDDT after a passing check.
        If controlli() = 0 Then

            ModDDT.MdiParent = Me
            ModDDT.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub CancellaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaToolStripMenuItem.Click

        ' Opens DelDDT after a passing check.
        If controlli() = 0 Then

            DelDDT.MdiParent = Me
            DelDDT.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ListaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaToolStripMenuItem.Click

        ' Opens VisualDDT after a passing check.
        If controlli() = 0 Then

            VisualDDT.MdiParent = Me
            VisualDDT.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub
    '****************************************************************************************************************************************
    '       F U N Z I O N E   / A P E R T U R A   M A S C H E R E   : Codici Iva / Tipo pagamento / Misura
    '****************************************************************************************************************************************

    Private Sub ArtIvaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArtIvaToolStripMenuItem.Click

        ' Table maintenance: GestArtIva, GestPagamento and GestMisura are opened only when the
        ' database check returns 0.
        If controlli() = 0 Then

            GestArtIva.MdiParent = Me
            GestArtIva.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub TipoPagamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoPagamentoToolStripMenuItem.Click
        ' Opens GestPagamento; the reset below runs on both outcomes.
        If controlli() = 0 Then

            GestPagamento.MdiParent = Me
            GestPagamento.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0
    End Sub

    Private Sub MisureToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MisureToolStripMenuItem1.Click

        If controlli() = 0 Then

            ' Opens GestMisura under the same gate.
            GestMisura.MdiParent = Me
            GestMisura.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub
    '****************************************************************************************************************************************
    '       F U N Z I O N E   A P E R T U R A   M A S C H E R E   : DATI FATTURAZIONE - INSERIMENTO ARTICOLI
    '****************************************************************************************************************************************
    Private Sub DatiEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiEmailToolStripMenuItem.Click

        ' Opens DatiMail after a passing check.
        If controlli() = 0 Then

            DatiMail.MdiParent = Me
            DatiMail.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click

        ' Opens DatiMerce after a passing check.
        If controlli() = 0 Then

            DatiMerce.MdiParent = Me
            DatiMerce.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    '****************************************************************************************************************************************
    '        F U N Z I O N E   P E R   E S P O R T A R E   I L   D A T A B A S E
    '****************************************************************************************************************************************
    Private Sub EsportaToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportaToolStripMenuItem.Click

        ' Only shows the Backup form and writes no file itself, unlike the exit handler, which
        ' copies the database directly.
        If controlli() = 0 Then

            Backup.MdiParent = Me
            Backup.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    '****************************************************************************************************************************************
    '           F U N Z I O N E   P E R   I M P O R T A R E   I L   D A T A B A S E
    '****************************************************************************************************************************************
    Private Sub ImportaToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaToolStripMenuItem.Click

        ' When IMPORT1 is 0, the usual check gates the import form. Any other value opens ImportDB
        ' at once, skipping controlli() and leaving ReFunControlli as it is.
        If IMPORT1 = 0 Then

            If controlli() = 0 Then

                ImportDB.MdiParent = Me
                ImportDB.Show()

            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0

        Else

            ' No database check on this path, so ImportDB opens whatever the check would return.
            ImportDB.MdiParent = Me
            ImportDB.Show()


        End If

    End Sub

    '****************************************************************************************************************************************
    '         F U N Z I O N E   P E R   I L   S U P P O R T O   R E M O T O
    '****************************************************************************************************************************************
    Private Sub AssistenzaRemotaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssistenzaRemotaToolStripMenuItem.Click

        ' The support program must sit in the startup folder. The path is joined with a forward
        ' slash, which Windows file APIs accept as a separator.
        If System.IO.File.Exists(Application.StartupPath + "/TORVALIOAssistenza.exe") = False Then

            ' When the program is missing, the message gives download and contact details and
            ' nothing is launched or logged.
            MsgBox("Il supporto per l'assistenza remota non è stato installato." _
            + Chr(13) + Chr(13) _
            + "Scaricare il supporto dal link " _
            + "http://assistenza.example/servizi/assistenzaremota/TORVALIOAssistenza.exe" _
            + Chr(13) + Chr(13) _
            + "Oppure contattare il fornitore al numero telefonico 0123/456789 " _
            + "o via e-mail all'indirizzo di posta elettronica info@assistenza.example", MsgBoxStyle.Critical)

        Else

            ' The support program is started first, and the log row below is written only after
            ' Process.Start returns without throwing.
            Process.Start(Application.StartupPath + "/TORVALIOAssistenza.exe", "open")
            ' The shared objConnection is opened here if closed and is closed at the end of the
            ' handler. It therefore ends up closed even if it was open before this click.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim StrSQLp2 As String
            ' A separate connection is built from the database path held in TextBox5. The log row
            ' goes through this connection, not through objConnection.
            Dim objConnectionp2 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                                                                      & TextBox5.Text & ";Persist Security Info=False")

            If objConnectionp2.State = ConnectionState.Closed Then
                objConnectionp2.Open()
            End If

            Dim objCommandp2 As OleDbCommand
            Dim objDataAdapterp2 As OleDbDataAdapter
            ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls must
            ' stay in the order Data, Ora, Utente. The apostrophe in the fixed text is doubled to
            ' keep it inside the SQL string literal.
            StrSQLp2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,'Avviato il procedimento per l''assistenza remota',?);"
            objCommandp2 = New OleDbCommand(StrSQLp2, objConnectionp2)
            ' The date is stored as text through CStr, so its format follows the machine's
            ' regional settings.
            objCommandp2.Parameters.AddWithValue("@Data", CStr(Now.Date))
            ' Hour and minute are joined without zero padding, so 9:05 is stored as 9:5.
            objCommandp2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            ' The user written to the log is whatever TextBox6 holds at the moment of the click.
            objCommandp2.Parameters.AddWithValue("@Utente", TextBox6.Text)
            objDataAdapterp2 = objCommandp2.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' The log connection is closed only after the insert has run, so each click opens and
            ' releases its own connection.
            If objConnectionp2.State = ConnectionState.Open Then
                objConnectionp2.Close()
            End If

        End If

    End Sub


    '****************************************************************************************************************************************
    '         F U N Z I O N E   A P E R T U R A   F O R M   ( P R O D O T T I   M A G A Z Z I N O )
    '****************************************************************************************************************************************
    Private Sub ProdottiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProdottiToolStripMenuItem1.Click

    End Sub

    ''' <summary>
    ''' One handler serves two menu items, SchedaAttivitàToolStripMenuItem and ToolStripMenuItem6,
    ''' and both open Vendita under the same gate.
    ''' </summary>
    Private Sub SchedaAttivitàToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchedaAttivitàToolStripMenuItem.Click, ToolStripMenuItem6.Click

        If controlli() = 0 Then

            Vendita.MdiParent = Me
            Vendita.Show()


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Calls the five module routines one after another in a fixed order: ModuloFidelity,
    ''' ModuloPrimaNota, ModuloRicercaOnLine, ModuloFatturePlus and ModuloSMS. It reads no result
    ''' from any of them.
    ''' </summary>
    Private Sub controlloMODULI()

        ModuloFidelity()
        ModuloPrimaNota()
        ModuloRicercaOnLine()
        ModuloFatturePlus()
        ModuloSMS()

    End Sub
End Class
