' Prints the document titled Ordinazione page by page, placing every string at fixed coordinates
' over a background image. The PrintPage handler reads the company header from the first record of
' DatiOrdinazione over the shared OleDb connection, copies the customer data from the form's text
' boxes, and draws twenty DataGridView1 rows per page. The shared counters STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the position from one PrintPage call
' to the next. They must start at row 0 and page 1, with the page count already set. On the last
' page the handler sums taxable amounts and tax for each of the four rates held on Principale,
' prints the totals, and resets the counters for the next job.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Each call draws the header and then the slice of grid rows
    ''' chosen by STARTC and ENDC. When NumPagParziale equals NumPagine it also draws the totals and
    ''' sets HasMorePages to False; otherwise it requests another page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Until the On Error GoTo L0 below, failures are skipped silently and drawing carries on,
        ' for example a connection that won't open or a missing background picture.
        On Error Resume Next

        Dim c As OleDbCommand = New OleDbCommand
        ' The shared connection is opened only when it is closed. It is closed again at the end of
        ' the page, or in L0 on error.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        c.Connection = objConnection

        Dim Aumento As Integer = 0

        Dim FontText As Font = New Font("Arial", 8)
        Dim FontAzienda As Font = New Font("Arial", 10)
        Dim FontAzienda_B As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim Font2 As Font = New Font("Arial", 10)
        Dim FontInt As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim FontLogo As Font = New Font("Arial", 7, FontStyle.Bold)
        Dim CmdString As String
        Dim cmd As OleDbCommand
        Dim DatiRipartizione As OleDbDataReader
        Dim ImmagineString As String
        Dim CifreDec As String
        Dim ivaImponibile1, ivaImponibile2, ivaImponibile3, ivaImponibile4 As Double
        Dim IVA1, IVA2, IVA3, IVA4 As Double
        Dim TotIVA, TotParzImp1, TotParzImp2, TotParzImp3, TotParzImp4 As Double
        Dim TotImpT, TotIVAF As Double
        Dim aliquotaimposta, TotImp, TotIVA2, TotImp1, TotImpT1, TotIVAF1 As String
        Dim TotImp62, TotaleDaPagare As Object

        'intestazione
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, an error jumps to L0 instead of being skipped.
        On Error GoTo L0
        ' Only the first record of DatiOrdinazione is read. If the table is empty, Read returns
        ' False, reading a column then raises an error, and control goes to L0.
        CmdString = "Select * FROM DatiOrdinazione"
        cmd = New OleDbCommand(CmdString, objConnection)
        DatiRipartizione = cmd.ExecuteReader()
        DatiRipartizione.Read()

        ImmagineString = DatiRipartizione(10)

        ' When the logo file exists, the logo fills 200x100 at the top left and the header lines
        ' follow below it in the 7-point font, 10 units apart. Without it, the same lines are
        ' drawn in the larger bold font from y 20, 25 units apart.
        If System.IO.File.Exists(ImmagineString) Then
            Dim Stringa As String

            ' Using releases the image file after drawing, so the logo file is not held open
            ' between pages.
            Using logoImmagine = Image.FromFile(ImmagineString)
                e.Graphics.DrawImage(logoImmagine, 40, 10, 200, 100)
            End Using

            ' Columns 1 to 9 feed five lines: column 1 alone, columns 2 and 3 joined by "N°",
            ' columns 4 to 6 after "CAP", columns 7 and 8 after "Piva" and "CF", and column 9
            ' alone.
            Stringa = DatiRipartizione(1).ToString
            e.Graphics.DrawString(Stringa, FontLogo, Brushes.Black, 40, 111)
            Stringa = DatiRipartizione(2).ToString & "   N° " & DatiRipartizione(3).ToString
            e.Graphics.DrawString(Stringa, FontLogo, Brushes.Black, 40, 121)
            Stringa = "CAP " & DatiRipartizione(4).ToString & " - " & DatiRipartizione(5).ToString & " - " & DatiRipartizione(6).ToString
            e.Graphics.DrawString(Stringa, FontLogo, Brushes.Black, 40, 131)
            Stringa = "Piva " & DatiRipartizione(7).ToString & " - CF " & DatiRipartizione(8).ToString
            e.Graphics.DrawString(Stringa, FontLogo, Brushes.Black, 40, 141)
            Stringa = DatiRipartizione(9).ToString
            e.Graphics.DrawString(Stringa, FontLogo, Brushes.Black, 40, 151)
        Else
            Dim Stringa As String

            Stringa = DatiRipartizione(1).ToString
            e.Graphics.DrawString(Stringa, FontAzienda_B, Brushes.Black, 40, 20)
            Stringa = DatiRipartizione(2).ToString & "   N° " & DatiRipartizione(3).ToString
            e.Graphics.DrawString(Stringa, FontAzienda_B, Brushes.Black, 40, 45)
            Stringa = "CAP " & DatiRipartizione(4).ToString & " - " & DatiRipartizione(5).ToString & " - " & DatiRipartizione(6).ToString
            e.Graphics.DrawString(Stringa, FontAzienda_B, Brushes.Black, 40, 70)
            Stringa = "Piva " & DatiRipartizione(7).ToString & " - CF " & DatiRipartizione(8).ToString
            e.Graphics.DrawString(Stringa, FontAzienda_B, Brushes.Black, 40, 95)
            Stringa = DatiRipartizione(9).ToString
            e.Graphics.DrawString(Stringa, FontAzienda_B, Brushes.Black, 40, 120)
        End If
        DatiRipartizione.Close()


        ' Customer block at x 450: the three name boxes, then street and number after "Via", then
        ' TextBox7, TextBox3 and TextBox22 in brackets.
        Dim Stringa2 = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 450, 40)
        Stringa2 = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 450, 60)
        Stringa2 = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 450, 80)

        ' Line y 175 holds TextBox8 and TextBox9 on the right, the "Ordinazione" label, TextBox1,
        ' TextBox2 and the page counter.
        Stringa2 = TextBox8.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 505, 175)
        Stringa2 = TextBox9.Text
        e.Graphics.DrawString(Stringa2, FontText, Brushes.Black, 640, 175)

        Stringa2 = "Ordinazione"
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 40, 175)
        Stringa2 = TextBox1.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 210, 175)
        Stringa2 = TextBox2.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 280, 175)

        ' NumPagParziale is the current page counted from 1, so the second of three pages prints
        ' 2/3.
        Stringa2 = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 375, 175)

        Stringa2 = ComboBox4.Text
        e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 40, 240)

        ' The validity line appears only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            Stringa2 = "Validità " & TextBox23.Text
            e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 40, 205)
        End If

        ' The exemption line depends on ComboBox6 being visible, not on its text, so a visible but
        ' empty ComboBox6 still prints the label.
        If ComboBox6.Visible = True Then
            Stringa2 = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Stringa2, FontAzienda, Brushes.Black, 40, 963)
        End If

        'elenco articoli selezionati
        Dim i As Integer

        ' This page prints rows STARTC to ENDC - 1. A middle page advances the window by 20, and
        ' the last page ends at NumeroRighe. With 45 rows and three pages the windows are 0-19,
        ' 20-39 and 40-44.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For i = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already drawn, so drawing continues only while fewer than
            ' NumeroRighe rows are done.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' The row's y is 280 + i*25, moved up 500 for each earlier page, so every page
                ' starts at y 280; row 20 on page 2 gives 280 + 500 - 500. Cells 0 and 1 are
                ' joined and shifted left 5 units per character of cell 1, so their right ends
                ' roughly line up.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, FontAzienda, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, FontAzienda, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, FontAzienda, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' An amount with exactly one comma already shows decimals, so it is printed as is,
                ' 20 units further right. Otherwise ",00" is appended and x is computed from the
                ' shorter text. For "12,5", x = 580 - 4*5 + 20 = 580; for "12", x = 570 and
                ' "12,00" is printed.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    Aumento = 20
                    CifreDec = ""
                Else
                    Aumento = 0
                    CifreDec = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & CifreDec, FontAzienda, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + Aumento, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Cell 5 follows the same comma rule, right-aligned near x 700.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    Aumento = 20
                    CifreDec = ""
                Else
                    Aumento = 0
                    CifreDec = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & CifreDec, FontAzienda, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + Aumento, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Updated after each drawn row, so the guard above stops at NumeroRighe.
                RIGHEfatte = i + 1
            End If
        Next

        ' Totals are built only on the last page, and from every grid row, not just this page's
        ' slice.
        If NumPagParziale = NumPagine Then

            ivaImponibile1 = 0
            ivaImponibile2 = 0
            ivaImponibile3 = 0
            ivaImponibile4 = 0
            IVA1 = 0
            IVA2 = 0
            IVA3 = 0
            IVA4 = 0
            TotIVA = 0
            TotParzImp1 = 0
            TotParzImp2 = 0
            TotParzImp3 = 0
            TotParzImp4 = 0
            TotImp1 = ""
            TotImpT1 = ""
            Dim p As Integer

            For p = 0 To DataGridView1.RowCount - 1
                ' Cell 6 holds the row's rate as text and is matched against the four rate boxes
                ' on Principale. Cell 5 adds to that rate's taxable amount and cell 7 to its
                ' TotParzImp sum. Select Case takes the first match, so if two boxes hold the same
                ' text only the first bucket fills, and a rate matching none of them joins no
                ' bucket.
                Select Case DataGridView1.Rows(p).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        ivaImponibile1 = ivaImponibile1 + DataGridView1.Rows(p).Cells(5).Value
                        TotParzImp1 = TotParzImp1 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA2.Text
                        ivaImponibile2 = ivaImponibile2 + DataGridView1.Rows(p).Cells(5).Value
                        TotParzImp2 = TotParzImp2 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA3.Text
                        ivaImponibile3 = ivaImponibile3 + DataGridView1.Rows(p).Cells(5).Value
                        TotParzImp3 = TotParzImp3 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA4.Text
                        ivaImponibile4 = ivaImponibile4 + DataGridView1.Rows(p).Cells(5).Value
                        TotParzImp4 = TotParzImp4 + DataGridView1.Rows(p).Cells(7).Value
                End Select
                ' This running TotIVA is replaced after the loop by the sum of the four buckets.
                TotIVA = TotIVA + DataGridView1.Rows(p).Cells(7).Value

                ' The rate summary is drawn once, while handling row ENDC - 1, which on the last
                ' page is the final grid row. An empty grid draws no summary and leaves IVA2 to
                ' IVA4 at 0.
                If p = ENDC - 1 Then
                    ' The whole amount as text: its decimals after the comma choose the zeros to
                    ' append, and its length the alignment.
                    aliquotaimposta = ivaImponibile1.ToString
                    ' Pads an amount to two decimals. One digit after the comma appends "0" and
                    ' shifts 10; a trailing comma appends "00" and shifts 20; no comma appends
                    ' ",00" with no shift. With two or more decimals nothing is appended, and
                    ' Aumento keeps whatever value the previous amount left in it.
                    If UBound(Split(ivaImponibile1, ",")) = 1 Then
                        If aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    ' Rate 1 is printed with ComboBox6's text beside it, and its tax is set to
                    ' zero below whatever its taxable amount.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, FontAzienda, Brushes.Black, 54, 873)
                    ' Right-aligned near x 210. For 150,5 the text has 5 characters and one
                    ' decimal, so x = 210 - 25 + 10 = 195 and "150,50" is printed.
                    e.Graphics.DrawString(ivaImponibile1 & CifreDec, FontAzienda, Brushes.Black, 210 - Int(aliquotaimposta.ToString.Length) * 5 + Aumento, 873)
                    Aumento = 0
                    ' Assigning "0,00" to the Double stores 0. The next line prints it as 0,00,
                    ' and it adds nothing to TotIVAF.
                    IVA1 = "0,00"
                    e.Graphics.DrawString(IVA1 & ",00", FontAzienda, Brushes.Black, 300 - Int(IVA1.ToString.Length) * 5 + Aumento, 873)

                    aliquotaimposta = ivaImponibile2.ToString
                    If UBound(Split(ivaImponibile2, ",")) = 1 Then
                        If aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", FontAzienda, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ivaImponibile2 & CifreDec, FontAzienda, Brushes.Black, 210 - Int(aliquotaimposta.ToString.Length) * 5 + Aumento, 895)
                    ' Tax is taken on the taxable amount minus the rate's cell 7 sum; the
                    ' multiplication turns the rate text into a number. With 200 taxable, 20 in
                    ' cell 7 and rate 22: 180 / 100 * 22 = 39.6, printed as 39,60 at x = 300 - 4*5
                    ' + 10 = 290.
                    IVA2 = (ivaImponibile2 - TotParzImp2) / 100 * Principale.IVA2.Text
                    ' Rounded to cents with halves away from zero, so 0.125 becomes 0.13 rather
                    ' than 0.12.
                    IVA2 = Math.Round(IVA2, 2, MidpointRounding.AwayFromZero)
                    TotImp = IVA2.ToString
                    If UBound(Split(IVA2, ",")) = 1 Then
                        If TotImp.LastIndexOf(",") = TotImp.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf TotImp.LastIndexOf(",") = TotImp.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(IVA2 & CifreDec, FontAzienda, Brushes.Black, 300 - Int(TotImp.ToString.Length) * 5 + Aumento, 895)

                    aliquotaimposta = ivaImponibile3.ToString
                    If UBound(Split(ivaImponibile3, ",")) = 1 Then
                        If aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", FontAzienda, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(ivaImponibile3 & CifreDec, FontAzienda, Brushes.Black, 210 - Int(aliquotaimposta.ToString.Length) * 5 + Aumento, 917)
                    ' Same calculation and padding as rate 2, for rate 3 on line y 917.
                    IVA3 = (ivaImponibile3 - TotParzImp3) / 100 * Principale.IVA3.Text
                    IVA3 = Math.Round(IVA3, 2, MidpointRounding.AwayFromZero)
                    TotImp = IVA3.ToString
                    If UBound(Split(IVA3, ",")) = 1 Then
                        If TotImp.LastIndexOf(",") = TotImp.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf TotImp.LastIndexOf(",") = TotImp.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(IVA3 & CifreDec, FontAzienda, Brushes.Black, 300 - Int(TotImp.ToString.Length) * 5 + Aumento, 917)

                    aliquotaimposta = ivaImponibile4.ToString
                    If UBound(Split(aliquotaimposta, ",")) = 1 Then
                        If aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf aliquotaimposta.LastIndexOf(",") = aliquotaimposta.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", FontAzienda, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(ivaImponibile4 & CifreDec, FontAzienda, Brushes.Black, 210 - Int(aliquotaimposta.ToString.Length) * 5 + Aumento, 939)
                    ' Same calculation and padding as rate 2, for rate 4 on line y 939.
                    IVA4 = (ivaImponibile4 - TotParzImp4) / 100 * Principale.IVA4.Text
                    IVA4 = Math.Round(IVA4, 2, MidpointRounding.AwayFromZero)
                    TotImp = IVA4.ToString
                    If UBound(Split(IVA4, ",")) = 1 Then
                        If TotImp.LastIndexOf(",") = TotImp.Length - 2 Then
                            Aumento = 10
                            CifreDec = "0"
                        ElseIf TotImp.LastIndexOf(",") = TotImp.Length - 1 Then
                            Aumento = 20
                            CifreDec = "00"
                        Else
                            CifreDec = ""
                        End If
                    Else
                        Aumento = 0
                        CifreDec = ",00"
                    End If
                    e.Graphics.DrawString(IVA4 & CifreDec, FontAzienda, Brushes.Black, 300 - Int(TotImp.ToString.Length) * 5 + Aumento, 939)
                End If
            Next
            ' TotIVA becomes the total of the four rates' cell 7 sums and is printed near x 250, y
            ' 807.
            TotIVA = TotParzImp1 + TotParzImp2 + TotParzImp3 + TotParzImp4
            TotIVA2 = TotIVA.ToString
            If UBound(Split(TotIVA, ",")) = 1 Then
                If TotIVA2.LastIndexOf(",") = TotIVA2.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TotIVA2.LastIndexOf(",") = TotIVA2.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TotIVA & CifreDec, FontAzienda, Brushes.Black, 250 - Int(TotIVA2.ToString.Length) * 5 + Aumento, 807)

            ' Sum of the four taxable amounts, right-aligned near x 90 on the same line.
            TotImp62 = ivaImponibile1 + ivaImponibile2 + ivaImponibile3 + ivaImponibile4
            TotImp1 = TotImp62.ToString
            If UBound(Split(TotImp62, ",")) = 1 Then
                If TotImp1.LastIndexOf(",") = TotImp1.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TotImp1.LastIndexOf(",") = TotImp1.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TotImp62 & CifreDec, FontAzienda, Brushes.Black, 90 - Int(TotImp1.ToString.Length) * 5 + Aumento, 807)

            ' Taxable total plus the three extra charges. "* 1" forces the text into a number; an
            ' empty box counts as 0, and non-numeric text raises an error that jumps to L0.
            TotImpT = TotImp62 - TotIVA + (If(TextBox15.Text = "", 0, TextBox15.Text) * 1) + (If(TextBox16.Text = "", 0, TextBox16.Text) * 1) + (If(TextBox17.Text = "", 0, TextBox17.Text) * 1)
            ' The result is right-aligned near x 700 with the usual padding.
            TotImpT1 = TotImpT.ToString
            If UBound(Split(TotImpT, ",")) = 1 Then
                If TotImpT1.LastIndexOf(",") = TotImpT1.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TotImpT1.LastIndexOf(",") = TotImpT1.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TotImpT & CifreDec, FontAzienda, Brushes.Black, 700 - Int(TotImpT.ToString.Length) * 5 + Aumento, 807)

            ' Total tax over the four rates. Rate 1 contributes 0.
            TotIVAF = IVA1 + IVA2 + IVA3 + IVA4
            TotIVAF1 = TotIVAF.ToString
            If UBound(Split(TotIVAF, ",")) = 1 Then
                If TotIVAF1.LastIndexOf(",") = TotIVAF1.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TotIVAF1.LastIndexOf(",") = TotIVAF1.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TotIVAF & CifreDec, FontAzienda, Brushes.Black, 595 - Int(TotIVAF1.ToString.Length) * 5 + Aumento, 840)

            TotaleDaPagare = TotImpT + TotIVAF
            ' The printed amount due is read from DataGridView3, column 1 of row 0. It gets only
            ' the one-comma rule below, not the one-decimal padding.
            TotaleDaPagare = DataGridView3.Item(1, 0).Value
            If UBound(Split(TotaleDaPagare, ",")) = 1 Then
                Aumento = 20
                CifreDec = ""
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TotaleDaPagare & CifreDec, FontAzienda, Brushes.Black, 700 - Int(TotaleDaPagare.ToString.Length) * 5 + Aumento, 840)
            ' The three extra charges are printed as typed, left-aligned at x 100, 250 and 430,
            ' with the same zero padding. An empty box prints just ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & CifreDec, FontAzienda, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & CifreDec, FontAzienda, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Aumento = 10
                    CifreDec = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Aumento = 20
                    CifreDec = "00"
                Else
                    CifreDec = ""
                End If
            Else
                Aumento = 0
                CifreDec = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & CifreDec, FontAzienda, Brushes.Black, 430, 840)
            ' No further page is requested. The counters are set back so the next print job starts
            ' at row 0 on page 1.
            e.HasMorePages = False
            'reset totale pagine
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            ' Row and page counts are refreshed from the grid, so a later job uses its current
            ' size.
            NumeroRighe = DataGridView1.Rows.Count
            ' Ceiling of rows/20 without a Ceiling call. 40 rows gives Int(2.99) = 2, 41 rows
            ' gives Int(3.04) = 3, and 0 rows gives the one page that is printed.
            NumPagine = Math.Max(1, Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
        Else
            ' Requests another page. The next call continues from ENDC with the page counter one
            ' higher.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On success, execution falls through to L0, where Err.Number is 0 and nothing more
        ' happens.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:
        ' Reached by a jump on any error after the header query. If the error came before
        ' HasMorePages was set True, the job ends with this page.
        If Err.Number <> 0 Then
            objConnection.Close()
            ' The next print starts again from the first row and page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            ' The message shows only the error number and form name; the full details go to the
            ' log below.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                 "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the program folder, creating the file if
            ' needed. The line holds day/month/year, hour and minute, the error number, Err.Erl
            ' and the description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & _
                                     "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                    " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & _
                                    "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & _
                                    "Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub

End Class
