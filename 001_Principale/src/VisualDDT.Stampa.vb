' Draws a transport document one printed page per call of the PrintPage handler. Each page gets
' the same header: letterhead text from the first DatiDDT row, with a logo when column 10 holds an
' existing file path, then recipient, document and transport details taken from form controls.
' Below the header come up to 20 rows of DataGridView1, and on the final page the tax-bucket
' totals. Paging state is shared across calls through the fields STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe and RIGHEfatte. These must hold sensible values before the first page,
' and the handler resets them after the last page or after an error. Amounts are laid out by
' looking for a comma in their text, so the layout expects a comma decimal separator. The
' remaining handlers block typing in three combo boxes and open ModCliente.
Partial Class VisualDDT
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' The PrintDocument calls this handler once per page. Each call continues from the paging
   ''' fields left by the previous call, and e.HasMorePages decides whether another call follows.
   ''' </summary>
   Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the logo step switches error handling, any failing statement is skipped and the
        ' next one runs, so a failure opening the connection does not stop the page.
        On Error Resume Next
        Dim DATEformat As Date, importoEsente As Double, importo4 As Double, importo10 As Double, importo20 As Double, ivaPiePag As String
        Dim risultato As Object, risultato_formattato As String, stringasconto20 As String, spaziostringa As String, imponibilelordo As Double
        Dim imponibilenetto As Double, iva84 As Double, fattor1perc As Double, fattor2perc As Double, fattor3perc As Double, fattor4perc As Double, iva103 As Double, iva104 As Double, porto As Double, porto_formattato As String, RigheDataGrid As Integer
        Dim imponibElement4 As String, ivaElement4 As String, ivaElement10 As String, stringapercsconto1 As String, ivatotale As Double, stringapercsconto2 As String, totaleimp_iva As Object, stringapercsconto3 As String
        Dim spazio As Integer, totale_formattato As String
        Dim rs As New OleDb.OleDbCommand

        ' The connection is opened here only when it is closed, and it is closed again near the
        ' end on the normal path, so every page opens and closes it.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        rs.Connection = objConnection
        spazio = 0
        Dim FontDescrizione As New Font("Arial", 8) 'Create Font
        Dim FontNumDDT As New Font("Arial", 10) 'Create Font
        Dim FontNumFatt As New Font("Arial", 11, FontStyle.Bold) 'Create Font
        Dim FontNum As New Font("Arial", 10) 'Create Font
        Dim FontNumDDT16 As New Font("Arial", 16, FontStyle.Bold) 'Create Font
        Dim fontSmall7 As New Font("Arial", 7, FontStyle.Bold)

        '*** STAMPA I DATI DEL MITTENTE ***
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        '*** Logo ditta***
ESEGUI_LOGO:
        ' From here on, any runtime error jumps to okbin2, which resets paging and logs the error
        ' instead of continuing to draw.
        On Error GoTo okbin2

        Dim strSQLLOGO As String = "Select * FROM DatiDDT"

        Dim commandLOGO As OleDb.OleDbCommand
        commandLOGO = New OleDb.OleDbCommand(strSQLLOGO, objConnection)
        Dim rsLOGO As OleDb.OleDbDataReader = commandLOGO.ExecuteReader

        Dim dati As String
ESEGUI_LOGO_OKBASE:
        ' Only the first row of DatiDDT is read: columns 1 to 9 give the letterhead lines and
        ' column 10 the logo path.
        rsLOGO.Read()
        Dim LOGO As String = CType(rsLOGO(10), String)
        ' With a logo file, the image fills a 200 by 100 box at the top left, and five 7-point
        ' lines follow below it 10 units apart from y 111. Without one, the same five lines are
        ' drawn in 11-point bold, 25 units apart from y 20.
        If System.IO.File.Exists(LOGO) Then

            '*** Carica Immagine in File ***
            Using logoImmagine = System.Drawing.Bitmap.FromFile(LOGO)
                ' The Using block disposes the loaded bitmap as soon as it has been drawn.
                e.Graphics.DrawImage(logoImmagine, 40, 10, 200, 100)
            End Using
            '***********************************
            dati = rsLOGO(1).ToString
            e.Graphics.DrawString(dati, fontSmall7, System.Drawing.Brushes.Black, 40, 111) 'Scrive il testo

            '***********************************
            dati = (rsLOGO(2).ToString + "   N° " + rsLOGO(3).ToString)
            e.Graphics.DrawString(dati, fontSmall7, System.Drawing.Brushes.Black, 40, 121) 'Scrive il testo

            '***********************************
            dati = ("CAP " + rsLOGO(4).ToString + " - " + rsLOGO(5).ToString + " - " + rsLOGO(6).ToString)
            e.Graphics.DrawString(dati, fontSmall7, System.Drawing.Brushes.Black, 40, 131) 'Scrive il testo

            '***********************************
            dati = ("Piva " + rsLOGO(7).ToString + " - CF " + rsLOGO(8).ToString)
            e.Graphics.DrawString(dati, fontSmall7, System.Drawing.Brushes.Black, 40, 141) 'Scrive il testo

            '*** Reg. Sanità ***
            dati = ("Reg. Sanità N° " + rsLOGO(9).ToString)
            e.Graphics.DrawString(dati, fontSmall7, System.Drawing.Brushes.Black, 40, 151) 'Scrive il testo
            '***********************************
        Else
            '*** Nome Azienda ***
            dati = rsLOGO(1).ToString
            e.Graphics.DrawString(dati, FontNumFatt, System.Drawing.Brushes.Black, 40, 20) 'Scrive il testo
            '***********************************
            '*** Via e n.civ ***
            dati = (rsLOGO(2).ToString + "   N° " + rsLOGO(3).ToString)
            e.Graphics.DrawString(dati, FontNumFatt, System.Drawing.Brushes.Black, 40, 45) 'Scrive il testo
            '***********************************
            '*** CAP CITTA' E PROVINCIA ***
            dati = ("CAP " + rsLOGO(4).ToString + " - " + rsLOGO(5).ToString + " - " + rsLOGO(6).ToString)
            e.Graphics.DrawString(dati, FontNumFatt, System.Drawing.Brushes.Black, 40, 70) 'Scrive il testo
            '***********************************
            '*** P IVA E C.F. ***
            dati = ("Piva " + rsLOGO(7).ToString + " - CF " + rsLOGO(8).ToString)
            e.Graphics.DrawString(dati, FontNumFatt, System.Drawing.Brushes.Black, 40, 95) 'Scrive il testo
            '***********************************
            '*** Reg. Sanità ***
            dati = ("Reg. Sanità N° " + rsLOGO(9).ToString)
            e.Graphics.DrawString(dati, FontNumFatt, System.Drawing.Brushes.Black, 40, 120) 'Scrive il testo
        End If
        ' The reader is closed here, before anything else is drawn.
        rsLOGO.Close()
        '*****************************
        dati = (TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text)
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 450, 40) 'Scrive il testo
        '******************************************************************************
        dati = ("Via " + TextBox4.Text + " N° " + TextBox5.Text)
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 450, 60) 'Scrive il testo
        '******************************************************************************
        dati = (TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")")
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 450, 80) 'Scrive il testo
        '******************************************************************************
        dati = TextBox8.Text 'Commessa
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 505, 175) 'Scrive il testo
        '******************************************************************************
        dati = TextBox9.Text 'Articolo DDT
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 640, 175) 'Scrive il testo
        '******************************************************************************
        DATEformat = (CStr(GIORNO) + "/" + ComboBox9.Text + "/" + ComboBox1.Text)
        dati = ("DDT") 'Causale Trasporto
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 40, 175) 'Scrive il testo
        dati = ComboBox7.Text 'Numero documento
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 210, 175) 'Scrive il testo
        dati = CStr(DATEformat) 'Data DDT
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 280, 175) 'Scrive il testo
        ' The page marker, such as "2/3", comes from the shared paging fields.
        dati = (NumPagParziale & "/" & NumPagine)
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 375, 175) 'Scrive il testo

        '******************************************************************************
        dati = ("Motivo del DDT : " & TextBox23.Text)
        e.Graphics.DrawString(dati, FontNumDDT, System.Drawing.Brushes.Black, 280, 235) 'Scrive il testo
        '******************************************************************************
        dati = ("Vettore : " & TextBox26.Text)
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 40, 205) 'Scrive il testo
        '******************************************************************************
        dati = ("Porto : " & TextBox25.Text)
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 280, 205) 'Scrive il testo
        '******************************************************************************
        dati = ("Destinazione : " & TextBox24.Text)
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 505, 205) 'Scrive il testo
        '******************************************************************************
        dati = ("Inizio Trasporto : " & DateTimePicker1.Value.Date.Day.ToString() & "/" & DateTimePicker1.Value.Date.Month.ToString() & "/" & DateTimePicker1.Value.Date.Year.ToString())
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 40, 240) 'Scrive il testo
        '******************************************************************************

        dati = ("Timbro e Firma")
        e.Graphics.DrawString(dati, FontDescrizione, System.Drawing.Brushes.Black, 390, 860) 'Scrive il testo

        '*** STAMPA DATI PRODOTTI DATAGRID ***
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Rows are 25 units apart. Subtracting (page − 1) × 20 × 25 restarts every page at y 280,
        ' so row 20 on page 2 is drawn at 280 + 500 − 500 = 280.
        For i = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already printed. Once it reaches NumeroRighe, any later
            ' index in the range is skipped.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                '*** Codice Prodotto ***
                e.Graphics.DrawString(CType(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, String), FontNumDDT, System.Drawing.Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                '*** Descrizione Prodotto ***
                e.Graphics.DrawString(CType(DataGridView1.Rows(i).Cells(2).Value, String), FontNumDDT, System.Drawing.Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                '*** Codice Iva ***
                e.Graphics.DrawString(CType(DataGridView1.Rows(i).Cells(3).Value, String), FontNumDDT, System.Drawing.Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                '*** Prezzo Prodotto ***
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    ' Text with exactly one comma already has decimals and is shifted 20 units
                    ' right; otherwise ",00" is appended. The x of 580 − length × 5 roughly
                    ' right-aligns the value: "12,5" lands at 580 − 20 + 20 = 580, and "12" prints
                    ' as "12,00" at 570.
                    spazio = 20
                    spaziostringa = ""
                Else
                    spazio = 0
                    spaziostringa = ",00"
                End If
                e.Graphics.DrawString(CType(DataGridView1.Rows(i).Cells(4).Value & spaziostringa, String), FontNumDDT, System.Drawing.Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + spazio, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                '*** Quantità Prodotto ***
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    ' Cell 5 uses the same comma rule and is aligned around x 700.
                    spazio = 20
                    spaziostringa = ""
                Else
                    spazio = 0
                    spaziostringa = ",00"
                End If
                e.Graphics.DrawString(CType(DataGridView1.Rows(i).Cells(5).Value & spaziostringa, String), FontNumDDT, System.Drawing.Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + spazio, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Records how many rows are done, so the guard above stops at the true row count
                ' on the last page.
                RIGHEfatte = i + 1

            End If
        Next
        '*******************************************************************************

        '*** STAMPA IMPONIBILI LORDI ***

        If NumPagParziale = NumPagine Then
            ' Totals are drawn only on the last page. Every accumulator restarts at zero here, so
            ' nothing from earlier calls is carried over.
            importoEsente = 0 : importo4 = 0 : importo10 = 0 : importo20 = 0 : imponibilenetto = 0
            iva84 = 0 : iva103 = 0 : iva104 = 0 : imponibilelordo = 0 : fattor1perc = 0
            fattor2perc = 0 : fattor3perc = 0 : fattor4perc = 0
            risultato_formattato = "" : porto_formattato = ""

            ' Every grid row is summed, not just this page's rows. Cell 6 picks the bucket: "0"
            ' and "Esente" share one, and "4", "10" and "20" each have their own. Cell 5 adds to
            ' the matching importo and cell 7 to the matching fattor sum. A row with any other
            ' cell-6 text adds only to imponibilelordo, which is rebuilt after the loop.
            For RigheDataGrid = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(RigheDataGrid).Cells(6).Value.ToString()
                    Case "0"
                        importoEsente = importoEsente + DataGridView1.Rows(RigheDataGrid).Cells(5).Value
                        fattor1perc = fattor1perc + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                    Case "Esente"
                        importoEsente = importoEsente + DataGridView1.Rows(RigheDataGrid).Cells(5).Value
                        fattor1perc = fattor1perc + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                    Case "4"
                        importo4 = importo4 + DataGridView1.Rows(RigheDataGrid).Cells(5).Value
                        fattor2perc = fattor2perc + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                    Case "10"
                        importo10 = importo10 + DataGridView1.Rows(RigheDataGrid).Cells(5).Value
                        fattor3perc = fattor3perc + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                    Case "20"
                        importo20 = importo20 + DataGridView1.Rows(RigheDataGrid).Cells(5).Value
                        fattor4perc = fattor4perc + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                End Select
                imponibilelordo = imponibilelordo + DataGridView1.Rows(RigheDataGrid).Cells(7).Value
                ' The footer block runs once, right after the row at index ENDC − 1 is summed. On
                ' the last page ENDC is NumeroRighe, so when that equals the grid's row count
                ' every bucket is complete.
                If RigheDataGrid = ENDC - 1 Then
                    ' The text is cut one character past the comma, and the result only sets the x
                    ' offset. For 12,5 it keeps "12,5" (length 4). A whole number such as 12 has
                    ' no comma, so IndexOf gives −1 and only "1" is kept.
                    stringasconto20 = importoEsente.ToString.Substring(0, importoEsente.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(importoEsente), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString("Esente " & ComboBox6.Text, FontNumDDT, System.Drawing.Brushes.Black, 54, 873) 'Scrive il testo
                    e.Graphics.DrawString(importoEsente & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 210 - (Int(stringasconto20.ToString.Length) * 5) + spazio, 873) 'Scrive il testo

                    spazio = 0
                    ' CDbl parses "0,00" with the current culture. The drawn text then appends
                    ' ",00" directly to that number.
                    imponibilenetto = CDbl("0,00")
                    e.Graphics.DrawString(imponibilenetto & ",00", FontNumDDT, System.Drawing.Brushes.Black, 300 - (Int(imponibilenetto.ToString.Length) * 5) + spazio, 873) 'Scrive il testo


                    imponibElement4 = importo4.ToString.Substring(0, importo4.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(importo4), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString("4%", FontNumDDT, System.Drawing.Brushes.Black, 97, 895) 'Scrive il testo
                    e.Graphics.DrawString(importo4 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 210 - (Int(imponibElement4.ToString.Length) * 5) + spazio, 895)  'Scrive il testo

                    ' The 4 bucket's tax is (cell-5 sum − cell-7 sum) / 100 × 4, rounded to two
                    ' decimals with halves away from zero. Sums of 110 and 10 give 100 / 100 × 4 =
                    ' 4.
                    iva84 = (importo4 - fattor2perc) / 100 * 4
                    iva84 = Math.Round(iva84, 2, MidpointRounding.AwayFromZero)
                    ivaElement4 = iva84.ToString.Substring(0, iva84.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(iva84), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString(iva84 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 300 - (Int(ivaElement4.ToString.Length) * 5) + spazio, 895)  'Scrive il testo

                    stringapercsconto1 = importo10.ToString.Substring(0, importo10.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(importo10), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString("10%", FontNumDDT, System.Drawing.Brushes.Black, 90, 917) 'Scrive il testo
                    e.Graphics.DrawString(importo10 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 210 - (Int(stringapercsconto1.ToString.Length) * 5) + spazio, 917) 'Scrive il testo

                    ' The same formula at rate 10: sums of 60 and 10 give 5.
                    iva103 = (importo10 - fattor3perc) / 100 * 10
                    iva103 = Math.Round(iva103, 2, MidpointRounding.AwayFromZero)
                    ivaElement10 = iva103.ToString.Substring(0, iva103.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(iva103), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString(iva103 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 300 - (Int(ivaElement10.ToString.Length) * 5) + spazio, 917) 'Scrive il testo

                    stringapercsconto3 = importo20.ToString.Substring(0, importo20.ToString.IndexOf(",") + 2)
                    ' This bucket tests the cut text rather than the full value. The cut keeps the
                    ' comma whenever there is one, so the result is the same.
                    If UBound(Split(stringapercsconto3, ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString("20%", FontNumDDT, System.Drawing.Brushes.Black, 90, 939) 'Scrive il testo
                    e.Graphics.DrawString(importo20 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 210 - (Int(stringapercsconto3.ToString.Length) * 5) + spazio, 939) 'Scrive il testo

                    ' The same formula at rate 20: sums of 110 and 10 give 20.
                    iva104 = (importo20 - fattor4perc) / 100 * 20
                    iva104 = Math.Round(iva104, 2, MidpointRounding.AwayFromZero)
                    stringapercsconto2 = iva104.ToString.Substring(0, iva104.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(iva104), ",")) = 1 Then
                        spazio = 20
                        spaziostringa = ""
                    Else
                        spazio = 0
                        spaziostringa = ",00"
                    End If
                    e.Graphics.DrawString(iva104 & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 300 - (Int(stringapercsconto2.ToString.Length) * 5) + spazio, 939) 'Scrive il testo
                End If
            Next

            '*** SOMMA DEGLI IMPONIBILI ***
            imponibilelordo = fattor1perc + fattor2perc + fattor3perc + fattor4perc
            totale_formattato = imponibilelordo.ToString.Substring(0, imponibilelordo.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(imponibilelordo), ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(imponibilelordo & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 250 - (Int(totale_formattato.ToString.Length) * 5) + spazio, 807) 'Scrive il testo

            ' risultato is the sum of the four cell-5 buckets, held as an Object that wraps a
            ' Double.
            risultato = importoEsente + importo4 + importo10 + importo20
            risultato_formattato = risultato.ToString.Substring(0, risultato.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(risultato), ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(risultato & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 90 - (Int(risultato_formattato.ToString.Length) * 5) + spazio, 807) 'Scrive il testo

            ' Multiplying the text by 1 converts it to a number with the current culture; an empty
            ' box counts as 0. A non-numeric box raises an error and jumps to okbin2.
            porto = ((risultato - imponibilelordo) + (If(TextBox15.Text = "", 0, TextBox15.Text) * 1) + (If(TextBox16.Text = "", 0, TextBox16.Text) * 1) + (If(TextBox17.Text = "", 0, TextBox17.Text) * 1))
            ' porto is risultato minus the cell-7 total plus the three boxes: 110 − 10 + 5 + 0 + 0
            ' gives 105. Its x offset uses the full text length rather than the cut text.
            porto_formattato = porto.ToString.Substring(0, porto.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(porto), ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(porto & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 700 - (Int(porto.ToString.Length) * 5) + spazio, 807) 'Scrive il testo

            ' imponibilenetto is 0 at this point, so the tax total is the sum of the three rounded
            ' bucket taxes.
            ivatotale = imponibilenetto + iva84 + iva103 + iva104

            ivaPiePag = ivatotale.ToString.Substring(0, ivatotale.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(ivatotale), ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(ivatotale & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 595 - (Int(ivaPiePag.ToString.Length) * 5) + spazio, 840) 'Scrive il testo

            totaleimp_iva = (porto + ivatotale)

            ' The amount drawn at x 700, y 840 is whatever sits in column 1, row 0 of
            ' DataGridView3, replacing the sum assigned just above. Split converts it to text
            ' implicitly.
            totaleimp_iva = DataGridView3.Item(1, 0).Value

            If UBound(Split(totaleimp_iva, ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(totaleimp_iva & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 700 - (Int(totaleimp_iva.ToString.Length) * 5) + spazio, 840) 'Scrive il testo

            ' The three boxes are drawn as typed, at fixed x positions. The comma test only
            ' decides whether ",00" is appended, because spazio is not used in these three calls.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 100, 840) 'Scrive il testo
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 250, 840) 'Scrive il testo
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                spazio = 20
                spaziostringa = ""
            Else
                spazio = 0
                spaziostringa = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & spaziostringa, FontNumDDT, System.Drawing.Brushes.Black, 430, 840) 'Scrive il testo
        End If

        '************************************
        '************************************

        If NumPagParziale = NumPagine Then
            ' Last page: printing stops, and the paging fields are reset so the next job starts at
            ' row 0 on page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages needed at 20 rows each: 40 rows gives Int(2.99) = 2, 41 rows gives Int(3.04) =
            ' 3, and 0 rows gives the one page that is printed. These values serve the next print
            ' job, not this one.
            NumPagine = Math.Max(1, Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
        Else
            ' Rows remain, so the framework calls again and the next call draws the following 20
            ' rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path the connection is closed here, and execution falls through to the
        ' label below with no error set.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
okbin2:
        ' After a jump, Err holds the error that caused it. Otherwise the handler simply exits
        ' here.
        If Err.Number <> 0 Then
            ' The next print starts again from the first row and page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            ' Shows the error number and form name. It then appends one line to Error.log in the
            ' startup folder with day/month/year, hour:minute, the number, Erl and the
            ' description. HasMorePages keeps whatever value it had when the error happened.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If
   End Sub

   ''' <summary>
   ''' Marking each key press as handled keeps typed characters out of ComboBox3, so its text
   ''' changes only by choosing an item.
   ''' </summary>
   Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
      e.Handled = True
   End Sub

   ''' <summary>
   ''' Same blocking of typed characters for ComboBox2.
   ''' </summary>
   Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
      e.Handled = True
   End Sub

   ''' <summary>
   ''' Same for ComboBox1, whose text supplies the year of the document date drawn on each page.
   ''' </summary>
   Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
      e.Handled = True
   End Sub

   ''' <summary>
   ''' Opens the ModCliente form without waiting for it to close.
   ''' </summary>
   Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
      ModCliente.Show()
   End Sub

End Class
