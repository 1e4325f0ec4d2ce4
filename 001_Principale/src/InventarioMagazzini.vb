' Prints a list of articles from the rows of DataGridView1 page by page through PrintDocument1,
' and lets Button1 rebuild that list for the chosen date. Each PrintPage call can draw a header
' from DatiFatture, then a page counter, then the grid rows between STARTC and ENDC, and on the
' last page the totals. The form's counter fields carry the position from one page to the next,
' and they are reset after the last page or after an error. Every database read goes through
' objConnection, which is opened on demand.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InventarioMagazzini
    Inherits System.Windows.Forms.Form

    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 when this form is created, so a path
    ''' changed later is not seen by this instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Total number of grid rows to print. It is reloaded from the grid's row count after the last
    ''' page.
    ''' </summary>
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' 1-based number of the page being drawn. It also shifts every row's vertical position back by
    ''' the rows of earlier pages.
    ''' </summary>
    Dim NumPagParziale As Integer
    ''' <summary>
    ''' STARTC and ENDC bound the current page's grid rows as a half-open range: STARTC is included
    ''' and ENDC is excluded.
    ''' </summary>
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    ''' <summary>
    ''' Rows already drawn. Its value before a row is drawn gives that item's number and the indent
    ''' width of its second and third lines.
    ''' </summary>
    Dim RIGHEfatte As Integer
    ''' <summary>
    ''' Set to 1 once the missing-header warning is queued. The shown code never clears it, so the
    ''' warning appears once per form instance.
    ''' </summary>
    Dim SAllert As Integer
    ''' <summary>
    ''' Items per page, left untyped. It is used in both the page-range and the y-offset arithmetic.
    ''' </summary>
    Dim SRighe
    ''' <summary>
    ''' Chooses the reload path in Button1_Click. Only the value 1 lets today's date go through
    ''' NUOVORIEMPI.
    ''' </summary>
    Private controlloDUE_ZERO As Integer

    ''' <summary>
    ''' Draws one page, then either asks for another page or ends the job, so the fields above must
    ''' hold the state left by the previous page. On Error sends any failure to L0.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error GoTo L0

        Dim sSQL As String

        Dim limitepre As Integer
        Dim decimali As String

        Dim z As Integer

        Dim riga
        Dim valore As String


        Dim myCommand3 As OleDbCommand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        myCommand3.Connection = objConnection


        limitepre = 0
        Dim PrintFont5 As New Font("Arial", 8)
        Dim printfont6 As New Font("Arial", 9, FontStyle.Bold)
        Dim PrintFont7 As New Font("Arial", 8)
        Dim PrintFont8 As New Font("Arial", 10, FontStyle.Bold)

        riga = 18


        If CheckBox1.Checked = True Then


            ' The header is drawn only if DatiFatture has a row. WHERE 1 adds no filter, so the
            ' count covers the whole table.
            sSQL = "Select count(*) FROM DatiFatture WHERE 1"
            Dim commandcontaintestaz As OleDbCommand = New OleDbCommand(sSQL, objConnection)
            Dim resultcontaintestaz As OleDbDataReader
            resultcontaintestaz = commandcontaintestaz.ExecuteReader()
            resultcontaintestaz.Read()
            Dim containtestaz = resultcontaintestaz(0)
            resultcontaintestaz.Close()
            If containtestaz > 0 Then


                Dim datavar As Date
                ' Rebuilds the picked date from its day, month and year, so no time part is kept.
                ' CDate reads this text in the current culture's date order.
                datavar = CDate(DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Year)

                sSQL = "Select * FROM DatiFatture WHERE 1"

                Dim myCommand4 As OleDbCommand = New OleDbCommand(sSQL, objConnection)
                Dim myReader4 As OleDbDataReader = myCommand4.ExecuteReader()
                ' Only the first row is used. Column 1 is the top-left text, and columns 2 to 5
                ' and 7 form the address line below it.
                myReader4.Read()
                Dim STAMPAIntestaz As String = myReader4(1).ToString()
                e.Graphics.DrawString(STAMPAIntestaz, PrintFont8, Brushes.Black, 40, 25)
                STAMPAIntestaz = "Data " & datavar
                e.Graphics.DrawString(STAMPAIntestaz, PrintFont8, Brushes.Black, 600, 25)

                STAMPAIntestaz = "Via " & myReader4(2).ToString() & " N° " & myReader4(3).ToString() & " , " & myReader4(5).ToString() & " - " & myReader4(4).ToString() & "   P.iva: " & myReader4(7).ToString()

                e.Graphics.DrawString(STAMPAIntestaz, PrintFont8, Brushes.Black, 40, 50)



                myReader4.Close()
            Else


                If SAllert = 0 Then

                    ' Shown once the page is drawn: a message box inside the preview's drawing makes
                    ' it draw again inside its own drawing, which Mono does not survive.
                    BeginInvoke(Sub() MsgBox("Impossibile Stampare l'intestazione." & Chr(13) & "I dati non sono ancora stati inseriti!", MsgBoxStyle.Exclamation))
                    SAllert = 1
                End If
            End If
        End If

        Dim stampaNumeropag As String = NumPagParziale & "/" & NumPagine

        e.Graphics.DrawString(stampaNumeropag, PrintFont5, Brushes.Black, 700, 1125)


        ' Advances the row window. On page 1 ENDC is 0, so with SRighe 10 the window is rows 0 to
        ' 9. On the last page it ends at NumeroRighe, so a short final page does not run past the
        ' grid.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            STARTC = ENDC
            ENDC = ENDC + SRighe
        End If

        Dim linee = 0
        Dim rigapag = 0


        Dim COMM As OleDbCommand
        Dim RDR As OleDbDataReader
        ' Table04's row with ID 1 holds the captions for the six extra columns. Without it, all
        ' six use default names.
        sSQL = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""
        COMM = New OleDbCommand(sSQL, objConnection)
        RDR = COMM.ExecuteReader()
        RDR.Read()
        Dim conta As Integer = RDR(0)
        RDR.Close()

        Dim NomiCaratteris(7) As String
        If conta > 0 Then
            sSQL = "SELECT * FROM Table04 WHERE ID=" & 1 & ""
            COMM = New OleDbCommand(sSQL, objConnection)
            RDR = COMM.ExecuteReader()
            RDR.Read()


            ' Spaces are trimmed. An empty caption falls back to a default name, and so does a
            ' null column, which ToString turns into an empty string.
            NomiCaratteris(1) = RDR(2).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(1) = "" Then
                NomiCaratteris(1) = "Dato 01"
            End If
            NomiCaratteris(2) = RDR(3).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(2) = "" Then
                NomiCaratteris(2) = "Dato 02"
            End If
            NomiCaratteris(3) = RDR(4).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(3) = "" Then
                NomiCaratteris(3) = "Dato 03"
            End If
            NomiCaratteris(4) = RDR(5).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(4) = "" Then
                NomiCaratteris(4) = "Dato 04"
            End If
            NomiCaratteris(5) = RDR(6).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(5) = "" Then
                NomiCaratteris(5) = "Dato 05"
            End If
            NomiCaratteris(6) = RDR(7).ToString().TrimStart(" ").TrimEnd(" ")
            If NomiCaratteris(6) = "" Then
                NomiCaratteris(6) = "Dato 06"
            End If
            RDR.Close()
        Else


            NomiCaratteris(1) = "Dato 01"
            NomiCaratteris(2) = "Dato 02"
            NomiCaratteris(3) = "Dato 03"
            NomiCaratteris(4) = "Dato 04"
            NomiCaratteris(5) = "Dato 05"
            NomiCaratteris(6) = "Dato 06"
        End If


        ' Each item takes three text lines of riga (18) points plus a separator.
        For z = STARTC To ENDC - 1

            ' This is the same test as RIGHEfatte < NumeroRighe.
            If (RIGHEfatte - 1) < (NumeroRighe - 1) Then

                Dim qtà = "Q.tà: " & DataGridView1.Rows(z).Cells(1).Value


                Dim Prezzo
                Dim pnum
                If CheckBox4.Checked = True Then

                    Prezzo = "  COD BAR: " & DataGridView1.Rows(z).Cells(2).Value

                Else
                    Prezzo = ""
                End If

                Dim Nome = " Des: " & DataGridView1.Rows(z).Cells(4).Value

                If CheckBox2.Checked = True Then

                    pnum = "  Prezzo A.: " & DataGridView1.Rows(z).Cells(5).Value


                    If UBound(Split(pnum, ",")) = 1 Then
                        limitepre = 20
                        decimali = ""

                    Else
                        limitepre = 0
                        decimali = ",00"
                    End If
                Else
                    pnum = ""
                End If
                Dim codfornitore
                If CheckBox5.Checked = True Then

                    codfornitore = "  Cod.Int: " & DataGridView1.Rows(z).Cells(3).Value
                Else
                    codfornitore = ""
                End If

                Dim NCar1
                Dim NCar2
                Dim NCar3
                Dim NCar4
                Dim NCar5
                Dim NCar6
                Dim VTOT
                Dim codice
                ' CheckBox9 to CheckBox11 and CheckBox12 to CheckBox14 add cells 6 to 8 and 11 to
                ' 13, each labelled with its caption from Table04.
                If CheckBox9.Checked = True Then

                    NCar1 = "  " & NomiCaratteris(1) & ": " & DataGridView1.Rows(z).Cells(6).Value
                Else
                    NCar1 = ""
                End If
                If CheckBox10.Checked = True Then

                    NCar2 = "  " & NomiCaratteris(2) & ": " & DataGridView1.Rows(z).Cells(7).Value
                Else
                    NCar2 = ""
                End If
                If CheckBox11.Checked = True Then

                    NCar3 = "  " & NomiCaratteris(3) & ": " & DataGridView1.Rows(z).Cells(8).Value
                Else
                    NCar3 = ""
                End If

                Dim pven
                ' CheckBox7 also adds the supplier name from cell 15.
                If CheckBox7.Checked = True Then

                    codice = "  Cod.Est: " & DataGridView1.Rows(z).Cells(9).Value
                Else
                    codice = ""
                End If

                If CheckBox3.Checked = True Then

                    pven = "  PrezzoV: " & DataGridView1.Rows(z).Cells(10).Value


                    If UBound(Split(pven, ",")) = 1 Then
                        limitepre = 20
                        decimali = ""

                    Else
                        limitepre = 0
                        decimali = ",00"
                    End If
                Else
                    pven = ""
                End If
                If CheckBox12.Checked = True Then

                    NCar4 = "  " & NomiCaratteris(4) & ": " & DataGridView1.Rows(z).Cells(11).Value
                Else
                    NCar4 = ""
                End If
                If CheckBox13.Checked = True Then

                    NCar5 = "  " & NomiCaratteris(5) & ": " & DataGridView1.Rows(z).Cells(12).Value
                Else
                    NCar5 = ""
                End If
                If CheckBox14.Checked = True Then

                    NCar6 = "  " & NomiCaratteris(6) & ": " & DataGridView1.Rows(z).Cells(13).Value
                Else
                    NCar6 = ""
                End If

                If CheckBox6.Checked = True Then
                    VTOT = ""

                Else
                    VTOT = ""
                End If

                Dim nomefornitore
                If CheckBox7.Checked = True Then
                    nomefornitore = "   Fornitore: " & DataGridView1.Rows(z).Cells(15).Value
                Else
                    nomefornitore = ""
                End If

                ' linee counts lines from the top of the whole list: z item slots, plus two extra
                ' lines for each item already on this page. On page 1 the second item (z 1,
                ' rigapag 2) gets linee 3, so its y is 100 + 3×18 = 154.
                linee = z + rigapag

                Dim stringaspazi As String = ""

                ' The value is quantity (cell 1) times price (cell 5). It is computed only when
                ' both cells have text, and the multiplication runs on the cell objects through
                ' late binding.
                If DataGridView1.Rows(z).Cells(1).Value.ToString <> "" And DataGridView1.Rows(z).Cells(5).Value.ToString <> "" Then
                    Dim calcolo
                    calcolo = (DataGridView1.Rows(z).Cells(1).Value * DataGridView1.Rows(z).Cells(5).Value) * 1
                    valore = "  Valore Tot:" & calcolo.ToString
                Else


                    valore = "  Valore Tot: NON NOTO!"
                End If
                ' The last term removes the lines of earlier pages. On page 2 with SRighe 10, the
                ' first item has z 10 and rigapag 0, so y = 100 + 10×18 − 1×10×18 = 100, the same
                ' top as page 1.
                e.Graphics.DrawString(RIGHEfatte + 1 & ") " & qtà & codfornitore & Nome & valore, PrintFont5, Brushes.Black, 40, 100 + (linee * riga) - ((NumPagParziale - 1) * SRighe * riga))


                ' The loop runs length + 1 times. RIGHEfatte 9 gives 4 spaces and 10 gives 6,
                ' which keeps the next two lines clear of the wider item number.
                For i As Integer = 0 To RIGHEfatte.ToString.Length
                    stringaspazi = stringaspazi & "  "
                Next
                e.Graphics.DrawString(stringaspazi & Prezzo & nomefornitore & codice & pnum & pven, PrintFont5, Brushes.Black, 40, 100 + ((linee + 1) * riga) - ((NumPagParziale - 1) * SRighe * riga))


                e.Graphics.DrawString(stringaspazi & VTOT & NCar1 & NCar2 & NCar3 & NCar4 & NCar5 & NCar6, PrintFont5, Brushes.Black, 40, 100 + ((linee + 2) * riga) - ((NumPagParziale - 1) * SRighe * riga))
                e.Graphics.DrawLine(Pens.Black, 30, 100 + ((linee + 2) * riga) + 13 - ((NumPagParziale - 1) * SRighe * riga), 720, 100 + ((linee + 2) * riga) + 13 - ((NumPagParziale - 1) * SRighe * riga))
                ' Adds the two lines of each item beyond the one that z already counts.
                rigapag = rigapag + 2
                ' Taken from z, not incremented, so it equals the rows drawn so far in grid order.
                RIGHEfatte = z + 1
            End If
        Next



        ' The totals cover every grid row, not only this page.
        If NumPagParziale = NumPagine Then
            Dim totvalore As Double = 0
            Dim calcolovalore As Double = 0
            Dim righeSenzaValore As Integer = 0
            Dim righeMancanti As String = ""
            Dim VTOTALE As Integer = 0


            For x As Integer = 0 To DataGridView1.Rows.Count - 1

                ' If() evaluates the product only when both cells are numeric. The cell texts are
                ' converted for the multiplication and the result is turned back into text, so
                ' price 3 and quantity 4 give "12".
                Dim valoreriga As String = If(IsNumeric(DataGridView1.Rows(x).Cells(5).Value) And IsNumeric(DataGridView1.Rows(x).Cells(1).Value), DataGridView1.Rows(x).Cells(5).Value.ToString() * DataGridView1.Rows(x).Cells(1).Value.ToString(), "")
                If Double.TryParse(valoreriga, calcolovalore) = True Then

                    totvalore = totvalore + calcolovalore

                Else

                    ' Rows with no numeric product are listed by their 1-based position, so rows 2
                    ' and 5 give " 2, 5,".
                    righeSenzaValore = righeSenzaValore + 1
                    righeMancanti = righeMancanti & " " & x + 1 & ","


                End If
                ' N° Articoli sums the quantity cells, so it counts units rather than rows:
                ' quantities 2 and 3 give 5.
                VTOTALE = VTOTALE + DataGridView1.Rows(x).Cells(1).Value
            Next
            ' Rounds to cents, with halves going away from zero, so 0.125 becomes 0.13.
            totvalore = Math.Round(totvalore, 2, MidpointRounding.AwayFromZero)

            If righeSenzaValore = 0 Then
                e.Graphics.DrawString("Totale valore €" & totvalore, PrintFont5, Brushes.Black, 40, 1066)
            Else
                e.Graphics.DrawString("Totale valore €" & totvalore & "  (N°" & righeSenzaValore & " articoli non hanno un valore indicato!)", PrintFont5, Brushes.Black, 40, 1066)
                e.Graphics.DrawString("Articoli mancanti : " & righeMancanti, PrintFont5, Brushes.Black, 40, 1110)



            End If

            e.Graphics.DrawString("N° Articoli : " & VTOTALE, PrintFont5, Brushes.Black, 600, 1090)

            ' Ending the job also resets the counters, so the next preview or print starts at row
            ' 0 and page 1 with the grid's current row count.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count

            ' This is a ceiling of rows over SRighe. With SRighe 10, 20 rows give Int(2.99)=2
            ' pages, 21 rows give Int(3.09)=3, and 0 rows give the one page that is printed.
            NumPagine = Math.Max(1, Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01)))
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            ' The next PrintPage call draws the following window of rows.
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


' This label is also reached when the page ends normally. Err.Number is then 0, so nothing more
' happens.
L0:
        If Err.Number Then
            ' The next print starts again from the first row and page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            ' Unless HasMorePages was already set to true, the print job ends with this page.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error also appends one line to Error.log in the startup folder, holding the
            ' date, time, error number, form name and description.
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the list by calling clearlista and then a fill method. For a date other than today
    ''' it first asks for confirmation, and answering No leaves the list as it was.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When controlloDUE_ZERO is not 1, the date is not checked and no confirmation is asked.
        If controlloDUE_ZERO = 1 Then

            ' Only the date parts are compared, so the time held by the picker does not matter.
            If DateTimePicker1.Value.Date = DateTime.Today.Date Then
                clearlista()
                NUOVORIEMPI()
            Else


                Dim mrs As New Microsoft.VisualBasic.MsgBoxResult
                mrs = MsgBox("ATTENZIONE!!!" & Chr(13) & "Si è selezionato un inventario retroattivo." & Chr(13) & "L'operazione potrebbe richiedere molto tempo." & Chr(13) & Chr(13) & "Proseguire?", MsgBoxStyle.YesNo)

                If mrs = MsgBoxResult.Yes Then

                    clearlista()
                    riempilista()
                End If


            End If
        Else
            clearlista()
            riempilista()
        End If
    End Sub


End Class
