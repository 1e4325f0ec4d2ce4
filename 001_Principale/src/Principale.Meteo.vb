' Parses the weather page loaded in WebBrowser1 into fourteen daily forecasts and saves them to an
' Access (Jet) database; the rest of the file is menu handlers of the main MDI form. The page
' handler cuts the HTML into one fragment per day in HTMLmeteo, reads each day's minimum, maximum
' and icon name into Giorno, then inserts or updates one DatiMeteo row per date. It also records
' the run in MeteoOnLine and sets the shared Fatto flag so the work happens once. Most menu
' handlers call controlli and open their child form only when it returns 0, then reset
' ReFunControlli.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        'Apri la Connessione al database
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")

        Dim cmd, gettoday As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim sdr As OleDbDataReader

        Dim Sql As Object, Count As String
        Dim gettoday0, cmd0 As OleDbCommand
        Dim getri As OleDbDataReader
        Dim adp0 As OleDbDataAdapter
        Dim I As Integer
        Try
            '_________________________________________________________________________________________
            If Fatto = 1 Then
                Exit Sub
            Else
                ' Slot 0 keeps the whole page; slots 1 to 14 each receive one day's fragment.
                HTMLmeteo(0) = WebBrowser1.DocumentText
                '_________________________________________________________________________________________

                '_________________________________________________________________________________________
                Dim ip1, ip2 As Integer
                ip1 = HTMLmeteo(0).IndexOf("<br/>Oggi</p>")

                Dim k As Integer
                ip2 = HTMLmeteo(0).IndexOf("<div id=""1")
                ' Each fragment runs from the "<div id=" marker numbered k up to the marker
                ' numbered k+1, so div 0 lands in HTMLmeteo(1) and div 12 in HTMLmeteo(13).
                For k = 0 To 13
                    ip1 = HTMLmeteo(0).IndexOf("<div id=""" & k)
                    ip2 = HTMLmeteo(0).IndexOf("<div id=""" & (k + 1))
                    HTMLmeteo(k + 1) = HTMLmeteo(0).Substring(ip1, ip2 - ip1)
                Next
                ' The last slot is re-cut from div 13 up to the voting text, because no following
                ' div marker closes it.
                ip1 = HTMLmeteo(0).IndexOf("<div id=""13")
                ip2 = HTMLmeteo(0).IndexOf("Per esprimere il tuo voto")
                HTMLmeteo(14) = HTMLmeteo(0).Substring(ip1, ip2 - ip1)
                '_________________________________________________________________________________________


                '_________________________________________________________________________________________
                'Estrazione dei dati dal primo giorno
                Giorno(1).data = System.DateTime.Today.Date

                ' The value starts 12 characters past the first `class="min`, just after its
                ' closing `">`, and stops 5 characters before the first "C</span>". Example: start
                ' 40 with "C</span>" at 47 gives length 47-5-40 = 2, so two digits. CInt throws on
                ' non-numeric text, which ends the handler through the Catch.
                Giorno(1).Min = CInt(HTMLmeteo(1).Substring(HTMLmeteo(1).IndexOf("class=" + """" + "min") + 12, HTMLmeteo(1).IndexOf("C</span>") - 5 - (HTMLmeteo(1).IndexOf("class=" + """" + "min") + 12)))
                ' Max skips 13 characters, one more than Min, and ends at "C</span></p>" rather
                ' than "C</span>", so its end is not taken from the min value's marker.
                Giorno(1).Max = CInt(HTMLmeteo(1).Substring(HTMLmeteo(1).IndexOf("class=" + """" + "max") + 13, HTMLmeteo(1).IndexOf("C</span></p>") - 5 - (HTMLmeteo(1).IndexOf("class=" + """" + "max") + 13)))
                ' Tipo is the image file name between "loc_medium/" (11 characters) and ".jpg",
                ' without the extension.
                Giorno(1).Tipo = HTMLmeteo(1).Substring(HTMLmeteo(1).IndexOf("loc_medium/") + 11, HTMLmeteo(1).IndexOf(".jpg") - (HTMLmeteo(1).IndexOf("loc_medium/") + 11))
                For k = 2 To 14
                    ' Day k is today plus k-1 days, so Giorno(14) is 13 days ahead.
                    Giorno(k).data = System.DateTime.Today.Date.AddDays(k - 1)
                    Giorno(k).Min = CInt(HTMLmeteo(k).Substring(HTMLmeteo(k).IndexOf("class=" + """" + "min") + 12, HTMLmeteo(k).IndexOf("C</span>") - 5 - (HTMLmeteo(k).IndexOf("class=" + """" + "min") + 12)))
                    Giorno(k).Max = CInt(HTMLmeteo(k).Substring(HTMLmeteo(k).IndexOf("class=" + """" + "max") + 13, HTMLmeteo(k).IndexOf("C</span></p>") - 5 - (HTMLmeteo(k).IndexOf("class=" + """" + "max") + 13)))
                    Giorno(k).Tipo = HTMLmeteo(k).Substring(HTMLmeteo(k).IndexOf("loc_medium/") + 11, HTMLmeteo(k).IndexOf(".jpg") - (HTMLmeteo(k).IndexOf("loc_medium/") + 11))
                Next
                '_________________________________________________________________________________________


                '_________________________________________________________________________________________
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                'Esplora le giornate estratte
                '_________________________________________________________________________________________


                '_________________________________________________________________________________________
                'PARTE2_0
                '___________________________________________________________
                Dim n0 As Integer
                n0 = 0
                Dim test0 As String
                test0 = ""
                For I = 1 To 14
                    '_________________________________________________________________________________________________
                    'PARTE2_2
                    'Verifica se è già registrata
                    test0 = "SELECT count(*) FROM " & "DatiMeteo" & " WHERE " & "DataMeteo" & "=#" & Giorno(I).data.Month & "/" & Giorno(I).data.Day & "/" & Giorno(I).data.Year & "#"
                    gettoday0 = New OleDbCommand(test0, conn)
                    getri = gettoday0.ExecuteReader
                    getri.Read()
                    ' The count decides below whether this date gets an UPDATE or an INSERT, so
                    ' each date keeps a single row when the page is processed again.
                    n0 = getri(0)
                    getri.Close()
                    '_________________________________________________________________________________________________

                    '_________________________________________________________________________________________________
                    If n0 > 0 Then
                        ' The temperatures are concatenated into the SQL text; only Tipologia is
                        ' passed through the ? placeholder.
                        test0 = "UPDATE " & "DatiMeteo" & " SET " & "MaxC" & "=" & Giorno(I).Max & ", " & "MinC=" & Giorno(I).Min & ", " & "Tipologia=?" & " WHERE " & "DataMeteo" & "=#" & Giorno(I).data.Month & "/" & Giorno(I).data.Day & "/" & Giorno(I).data.Year & "#"
                    Else
                        ' Here the date goes in as a quoted string from Date's implicit
                        ' conversion, which follows the current culture, unlike the #M/D/Y# form
                        ' used for the lookup.
                        test0 = "INSERT INTO " & "DatiMeteo" & " (" & "DataMeteo" & "," & "MaxC" & "," & "MinC" & "," & "Tipologia) VALUES ('" & Giorno(I).data & "'," & Giorno(I).Max & "," & Giorno(I).Min & ",?)"
                    End If

                    cmd0 = New OleDbCommand(test0, conn)
                    ' OleDb binds parameters by position, so this one value fills the single ? in
                    ' whichever statement was built; the name plays no part in matching.
                    cmd0.Parameters.AddWithValue("@Tipologia", Giorno(I).Tipo)
                    adp0 = cmd0.ExecuteScalar()
                Next
                '_________________________________________________________________________________________________

                '_________________________________________________________________________________________________
                'marca conferma
                Sql = "SELECT count(*) FROM " & "MeteoOnLine" & " WHERE " & "DataOggi" & "=#" & Today.Month & "/" & Today.Day & "/" & Today.Year & "#"
                gettoday = New OleDbCommand(Sql, conn)
                sdr = gettoday.ExecuteReader
                sdr.Read()
                Count = sdr(0)
                sdr.Close()
                '_________________________________________________________________________________________________

                '_________________________________________________________________________________________________
                'Start SQL
                If Count > 0 Then
                    ' This UPDATE has no WHERE clause, so it sets CheckData to 1 on every row of
                    ' MeteoOnLine, not only today's.
                    Sql = "UPDATE " + "MeteoOnLine" + " SET " + "CheckData" + "=1"
                Else
                    ' As with DatiMeteo, the date is inserted as a culture-formatted string while
                    ' the lookup above uses the #M/D/Y# literal.
                    Sql = "INSERT INTO " & "MeteoOnLine" & " (" & "DataOggi" & "," & "CheckData" & ") VALUES ('" & System.DateTime.Today.Date & "',1)"
                End If
                '_________________________________________________________________________________________________


                '_________________________________________________________________________________________________
                cmd = New OleDbCommand(Sql, conn)
                adp = cmd.ExecuteScalar()
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If

                ' This is reached only when parsing and all writes succeeded. Any exception skips
                ' it and is swallowed by the empty Catch, so a later DocumentCompleted event runs
                ' the whole parse again.
                Fatto = 1
            End If

            '_________________________________________________________________________________________________
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The handler body is empty, so this menu item does nothing.
    ''' </summary>
    Private Sub VetrinaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VetrinaToolStripMenuItem.Click

    End Sub

    Private Sub OpzioniStrategieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniStrategieToolStripMenuItem.Click
        ' Only a return value of 0 from controlli opens the form; any other value shows the
        ' database warning instead.
        If controlli() = 0 Then
            OpzioniStrategie.MdiParent = Me
            OpzioniStrategie.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' ReFunControlli is reset after every attempt, whether or not the form opened.
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Unlike the other entries, this form opens with no controlli check.
    ''' </summary>
    Private Sub InserisciCodiceValiditàToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciCodiceValiditàToolStripMenuItem.Click
        InsRinnovoProdotto.MdiParent = Me
        InsRinnovoProdotto.Show()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        If Me.controlli = 0 Then
            Marketing.MdiParent = Me
            Marketing.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub StrategiaAcquistiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrategiaAcquistiToolStripMenuItem.Click

        If Me.controlli = 0 Then
            StrategiaAcquisti.MdiParent = Me
            StrategiaAcquisti.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub MerceOrdinataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MerceOrdinataToolStripMenuItem.Click

        If Me.controlli = 0 Then
            MerceOrdinata.MdiParent = Me
            MerceOrdinata.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub StrategiaVenditeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrategiaVenditeToolStripMenuItem.Click

        If Me.controlli = 0 Then
            StrategieVendite.MdiParent = Me
            StrategieVendite.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub GestioneCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneCardToolStripMenuItem.Click
        ' The caption is set before the check, so it changes even when the database warning is
        ' shown instead of the form.
        BoxTessereFidelity.Text = "Menu"

        If Me.controlli = 0 Then
            TessereFidelity.MdiParent = Me
            TessereFidelity.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub AnagraficaTessereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaTessereToolStripMenuItem.Click

        If Me.controlli = 0 Then
            AnagraficaFidelity.MdiParent = Me
            AnagraficaFidelity.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    '_________________________________________________________________________________________________
#Region "Finestra_sotto_a_livello_Menu"
#End Region

    ''' <summary>
    ''' Holds one forecast day: the date, minimum and maximum temperature as whole numbers, and the
    ''' icon name that is stored in Tipologia.
    ''' </summary>
    Public Structure Giornata
        Public data As Date
        Public Min As Integer
        Public Max As Integer
        Public Tipo As String
    End Structure
End Class
