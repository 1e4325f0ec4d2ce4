' Prints an order form one page per PrintDocument1.PrintPage call. Each page gets a background
' image, a company heading from the first DatiOrdinazione row, a customer heading from the form's
' text boxes and up to 20 DataGridView1 rows. Paging lives in shared variables (STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) that each call advances; they must hold
' their start values before the first page, and the last page restores them all. Only the last
' page groups the rows by the VAT codes FIVA1 to FIVA4 and draws the taxable, tax and total
' figures. Errors after the heading setup reset paging, show a message and append to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Positions are absolute pixel coordinates on an 800 by 1200 layout matching the background
    ''' image; e.HasMorePages tells the print system whether to call this handler again.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the GoTo below, errors are skipped silently, so a failed connection open or a
        ' missing background image still lets the page go on.
        On Error Resume Next

        Dim OleDbcmd As New System.Data.OleDb.OleDbCommand

        Dim DATASTAMP As Date
        ' liv1 is the extra x shift and virg the suffix chosen by each decimal test below; both
        ' carry over from one test to the next unless a branch sets them.
        Dim liv1 As Integer
        Dim virg As String
        'Le variabili mI servono per poter passare i parametri colore dimensione e lo stile del font
        Dim myFont As New Font("Arial", 8, FontStyle.Regular)
        Dim Printfont3 As New Font("Arial", 10, FontStyle.Regular)
        Dim Printfont2 As New Font("Arial", 11, FontStyle.Bold)
        Dim Printfont1 As New Font("Arial", 10, FontStyle.Regular)
        Dim Printfont4 As New Font("Arial", 16, FontStyle.Bold)
        Dim Printfont5 As New Font("Arial", 7, FontStyle.Bold)
        Dim LOGODITTA As String

        ' Per VAT code, TASSABILE* sum column 5, TOTPCTUNITARIOEVASOFIVA* sum column 7 and
        ' TASSABILE*EUROVATE hold the tax; the code pairs TASSABILE20 with FIVA1, TASSABILE10 with
        ' FIVA2, TASSABILE4 with FIVA3 and TASSABILE22 with FIVA4, whatever the numbers in the
        ' names suggest.
        Dim TASSABILE20 As Double
        Dim TASSABILE10 As Double
        Dim TASSABILE4 As Double
        Dim TASSABILE22 As Double
        Dim TASSABILE20EUROVATE As Double
        Dim TASSABILE10EUROVATE As Double
        Dim TASSABILE4EUROVATE As Double
        Dim TASSABILE22EUROVATE As Double
        Dim TOTPCTUNITARIOEVASO As Double
        Dim TOTPCTUNITARIOEVASOFIVA1 As Double
        Dim TOTPCTUNITARIOEVASOFIVA2 As Double
        Dim TOTPCTUNITARIOEVASOFIVA3 As Double
        Dim TOTPCTUNITARIOEVASOFIVA4 As Double
        Dim DIVIDEND As String
        Dim TOTIVA As String
        Dim TOTIMPONIBILE As String
        Dim TOTALEFINALEEVASO As String
        Dim SCONTOTESTO As String
        Dim TOTDADICHIARARETASSABILE As String
        Dim TOTNETTO As Object
        Dim TOTVATEPERTOTDOC As Object
        Dim SCONTOCODFILTRO As Double
        Dim APPUNTOEVASO As Double

        ' The connection is opened here and closed at the end of the page, so every page opens it
        ' again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        OleDbcmd.Connection = objConnection


        liv1 = 0
        ' Drawn first so all later text lands on top of it; the image is stretched to 800 by 1200
        ' from the top-left corner.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' Prendi il database con la query select da Datiordinazione
        ' ci piazzi il logo nel primo riquadro con picturebox1
        'i rimanenti riquadri li compilerai man mano 
        On Error GoTo ErrorHandler

        ' Only the first row is read: columns 1 to 9 feed the company heading and column 10 holds
        ' a logo file path. An empty table makes the first field access fail and jumps to
        ' ErrorHandler.
        Dim strsql6 As String = "Select * FROM DatiOrdinazione"
        Dim cmd6 As OleDbCommand
        cmd6 = New OleDbCommand(strsql6, objConnection)
        Dim dr6 As OleDbDataReader
        dr6 = cmd6.ExecuteReader()
        'devo prima leggere dal database
        dr6.Read()

        Dim LOGO As String

        LOGO = dr6(10)

        ' With a logo file on disk the heading becomes 7 point lines every 10 pixels under the 200
        ' by 100 logo; without one it is 11 point lines every 25 pixels from the top.
        If System.IO.File.Exists(LOGO) Then
            ' Using disposes the image after drawing, so the logo file is not held open between
            ' pages.
            Using logoImmagine = Image.FromFile(LOGO)
                e.Graphics.DrawImage(logoImmagine, 40, 10, 200, 100)
            End Using

            LOGODITTA = dr6(1).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont5, Brushes.Black, 40, 111)

            LOGODITTA = dr6(2).ToString() & "   N° " & dr6(3).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont5, Brushes.Black, 40, 121)

            LOGODITTA = "CAP " & dr6(4).ToString() & " - " & dr6(5).ToString() & " - " & dr6(6).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont5, Brushes.Black, 40, 131)

            LOGODITTA = "Piva " & dr6(7).ToString() & " - CF " & dr6(8).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont5, Brushes.Black, 40, 141)

            LOGODITTA = dr6(9).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont5, Brushes.Black, 40, 151)

        Else
            LOGODITTA = dr6(1).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont2, Brushes.Black, 40, 20)

            LOGODITTA = dr6(2).ToString() & "   N° " & dr6(3).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont2, Brushes.Black, 40, 45)

            LOGODITTA = "CAP " & dr6(4).ToString() & " - " & dr6(5).ToString() & " - " & dr6(6).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont2, Brushes.Black, 40, 70)

            LOGODITTA = "Piva " & dr6(7).ToString() & " - CF " & dr6(8).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont2, Brushes.Black, 40, 95)

            LOGODITTA = dr6(9).ToString()
            e.Graphics.DrawString(LOGODITTA, Printfont2, Brushes.Black, 40, 120)


        End If

        dr6.Close()

        '--------INTESTAZIONE IN ALTO-----------
        LOGODITTA = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        ' Customer name and address block at the top right, taken from the text boxes as typed.
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 450, 40)

        LOGODITTA = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 450, 60)

        LOGODITTA = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 450, 80)

        LOGODITTA = TextBox8.Text
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 505, 175)

        LOGODITTA = TextBox9.Text
        e.Graphics.DrawString(LOGODITTA, myFont, Brushes.Black, 640, 175)


        ' CDate parses the joined day, month and year with the current culture; an impossible date
        ' raises an error and goes to ErrorHandler before any row is printed.
        DATASTAMP = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        LOGODITTA = "Ordinazione"
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 40, 175)

        LOGODITTA = ComboBox7.Text
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 210, 175)

        LOGODITTA = DATASTAMP
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 280, 175)

        ' Page counter as current/total, for example 2/3.
        LOGODITTA = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 375, 175)

        LOGODITTA = ComboBox4.Text
        e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 40, 240)

        'Qua dovrebbe stampare la data di validità dell'eventuale offerta fatta
        If TextBox23.Text <> "" Then
            LOGODITTA = "Validità " + TextBox23.Text
            e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 40, 205)
        End If
        ' The exemption line appears only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            LOGODITTA = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(LOGODITTA, Printfont3, Brushes.Black, 40, 963)

        End If


        ' Chooses this page's slice of rows: earlier pages take the next 20, the last page takes
        ' everything up to NumeroRighe. With 45 rows over 3 pages the slices are 0-19, 20-39 and
        ' 40-44.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20

        End If


        For c As Integer = STARTC To (ENDC - 1)


            ' Rows are drawn only while RIGHEfatte, the index after the last row drawn, is below
            ' NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' The y value subtracts 500 pixels (20 rows of 25) per earlier page, so every page
                ' restarts at y 280: row 23 on page 2 lands at 280 + 575 - 500 = 355. X moves left
                ' 5 pixels per character to roughly right-align column 1 at 460.
                e.Graphics.DrawString(DataGridView1.Rows(c).Cells(0).Value & " " & DataGridView1.Rows(c).Cells(1).Value, Printfont3, Brushes.Black, 460 - Int(DataGridView1.Rows(c).Cells(1).Value.ToString().Length * 5), 280 + (c * 25) - ((NumPagParziale - 1) * 20 * 25))

                e.Graphics.DrawString(DataGridView1.Rows(c).Cells(2).Value, Printfont3, Brushes.Black, 40, 280 + (c * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(c).Cells(3).Value, Printfont3, Brushes.Black, 148, 280 + (c * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Exactly one comma means the value already has decimals and is drawn 20 pixels
                ' further right; otherwise ",00" is appended. "12" prints as "12,00" at x 570,
                ' while "12,50" stays as is at 580 - 25 + 20 = 575.
                If UBound(Split(DataGridView1.Rows(c).Cells(4).Value.ToString(), ",")) = 1 Then
                    liv1 = 20
                    virg = ""
                Else
                    liv1 = 0
                    virg = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(c).Cells(4).Value & virg, Printfont3, Brushes.Black, 580 - Int(DataGridView1.Rows(c).Cells(4).Value.ToString().Length * 5) + liv1, 280 + (c * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(c).Cells(5).Value.ToString(), ",")) = 1 Then
                    liv1 = 20
                    virg = ""
                Else
                    liv1 = 0
                    virg = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(c).Cells(5).Value & virg, Printfont3, Brushes.Black, 700 - Int(DataGridView1.Rows(c).Cells(5).Value.ToString().Length * 5) + liv1, 280 + (c * 25) - ((NumPagParziale - 1) * 20 * 25))

                RIGHEfatte = c + 1

            End If

        Next


        '--------  SUB TOTALE DEL DTO ORDINAZIONE
        'alla fine c'è l'aliquota fiscale con il segno fisso evidenziato e un TOTALE (Netto da pagare)
        If NumPagParziale = NumPagine Then

            ' Totals restart from zero and run over every grid row, not only this page's slice.
            TASSABILE20 = 0
            TASSABILE10 = 0
            TASSABILE4 = 0
            TASSABILE22 = 0

            TASSABILE20EUROVATE = 0
            TASSABILE10EUROVATE = 0
            TASSABILE4EUROVATE = 0
            TASSABILE22EUROVATE = 0

            TOTPCTUNITARIOEVASO = 0
            TOTPCTUNITARIOEVASOFIVA1 = 0
            TOTPCTUNITARIOEVASOFIVA2 = 0
            TOTPCTUNITARIOEVASOFIVA3 = 0
            TOTPCTUNITARIOEVASOFIVA4 = 0

            TOTALEFINALEEVASO = ""
            SCONTOTESTO = ""

            For riga As Integer = 0 To DataGridView1.RowCount - 1

                ' Column 6 holds the VAT code; a row matching none of FIVA1 to FIVA4 adds to no
                ' bucket and stays out of every total drawn below.
                Select Case DataGridView1.Rows(riga).Cells(6).Value.ToString()

                    Case FIVA1
                        'In questo MODO IL TOTALE E SOMMATO
                        TASSABILE20 += DataGridView1.Rows(riga).Cells(5).Value
                        TOTPCTUNITARIOEVASOFIVA1 += DataGridView1.Rows(riga).Cells(7).Value


                    Case FIVA2
                        'In questo MODO IL TOTALE E SOMMATO
                        TASSABILE10 += DataGridView1.Rows(riga).Cells(5).Value
                        TOTPCTUNITARIOEVASOFIVA2 += DataGridView1.Rows(riga).Cells(7).Value
                    Case FIVA3
                        'In questo MODO IL TOTALE E SOMMATO
                        TASSABILE4 += DataGridView1.Rows(riga).Cells(5).Value
                        TOTPCTUNITARIOEVASOFIVA3 += DataGridView1.Rows(riga).Cells(7).Value

                    Case FIVA4
                        'In questo MODO IL TOTALE E SOMMATO
                        TASSABILE22 += DataGridView1.Rows(riga).Cells(5).Value
                        TOTPCTUNITARIOEVASOFIVA4 += DataGridView1.Rows(riga).Cells(7).Value
                End Select


                TOTPCTUNITARIOEVASO += DataGridView1.Rows(riga).Cells(7).Value

                ' The summary is drawn once, at row ENDC - 1, so every bucket is complete only
                ' when ENDC on the last page equals the grid's row count.
                If riga = ENDC - 1 Then


                    'TASSABILE20
                    DIVIDEND = TASSABILE20.ToString
                    ' Padding rule used for every amount: one digit after the comma gets "0" and a
                    ' 10 pixel shift, a trailing comma gets "00" and 20 pixels, two or more digits
                    ' get nothing and keep the previous shift, no comma gets ",00" and no shift.
                    ' The test expects numbers to print with a comma decimal separator. For 12,5
                    ' the text is "12,50" at 210 - 20 + 10 = 200.
                    If UBound(Split(TASSABILE20, ",")) = 1 Then
                        If DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If

                    ' The FIVA1 bucket shows the ComboBox6 text beside its rate, and its tax is
                    ' not computed: it is set to zero and printed as "0,00".
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Printfont3, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TASSABILE20 & virg, Printfont3, Brushes.Black, 210 - Int(DIVIDEND.ToString().Length * 5) + liv1, 873)
                    liv1 = 0
                    TASSABILE20EUROVATE = "0,00"
                    e.Graphics.DrawString(TASSABILE20EUROVATE & ",00", Printfont3, Brushes.Black, 300 - Int(TASSABILE20EUROVATE.ToString().Length * 5) + liv1, 873)

                    'SECONDO TASSABILE10

                    DIVIDEND = TASSABILE10.ToString
                    If UBound(Split(TASSABILE10, ",")) = 1 Then
                        If DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Printfont3, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TASSABILE10 & virg, Printfont3, Brushes.Black, 210 - Int(DIVIDEND.ToString().Length * 5) + liv1, 895)

                    ' Bucket tax is the column 5 total less the column 7 total, times the rate as
                    ' a percentage, rounded to cents with halves away from zero. With 150 and 50
                    ' and a rate value of 10: 100 / 100 * 10 = 10.
                    TASSABILE10EUROVATE = (TASSABILE10 - TOTPCTUNITARIOEVASOFIVA2) / 100 * FIVA2
                    TASSABILE10EUROVATE = Math.Round(TASSABILE10EUROVATE, 2, MidpointRounding.AwayFromZero)
                    TOTIVA = TASSABILE10EUROVATE.ToString
                    If UBound(Split(TASSABILE10EUROVATE, ",")) = 1 Then
                        If TOTIVA.LastIndexOf(",") = TOTIVA.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf TOTIVA.LastIndexOf(",") = TOTIVA.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If

                    e.Graphics.DrawString(TASSABILE10EUROVATE & virg, Printfont3, Brushes.Black, 300 - Int(TOTIVA.ToString().Length * 5) + liv1, 895)

                    'TERZO TASSABILE4

                    DIVIDEND = TASSABILE4.ToString
                    If UBound(Split(TASSABILE4, ",")) = 1 Then
                        If DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Printfont3, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TASSABILE4 & virg, Printfont3, Brushes.Black, 210 - Int(DIVIDEND.ToString().Length * 5) + liv1, 917)


                    ' Same tax rule for FIVA3, using that bucket's own column 7 total.
                    TASSABILE4EUROVATE = (TASSABILE4 - TOTPCTUNITARIOEVASOFIVA3) / 100 * FIVA3
                    TASSABILE4EUROVATE = Math.Round(TASSABILE4EUROVATE, 2, MidpointRounding.AwayFromZero)
                    TOTIVA = TASSABILE4EUROVATE.ToString
                    If UBound(Split(TASSABILE4EUROVATE, ",")) = 1 Then
                        If TOTIVA.LastIndexOf(",") = TOTIVA.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf TOTIVA.LastIndexOf(",") = TOTIVA.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If
                    e.Graphics.DrawString(TASSABILE4EUROVATE & virg, Printfont3, Brushes.Black, 300 - Int(TOTIVA.ToString().Length * 5) + liv1, 917)


                    'QUARTO TASSABILE22
                    DIVIDEND = TASSABILE22.ToString
                    If UBound(Split(DIVIDEND, ",")) = 1 Then
                        If DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf DIVIDEND.LastIndexOf(",") = DIVIDEND.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Printfont3, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TASSABILE22 & virg, Printfont3, Brushes.Black, 210 - Int(DIVIDEND.ToString().Length * 5) + liv1, 939)

                    TASSABILE22EUROVATE = (TASSABILE22 - TOTPCTUNITARIOEVASOFIVA4) / 100 * FIVA4
                    TASSABILE22EUROVATE = Math.Round(TASSABILE22EUROVATE, 2, MidpointRounding.AwayFromZero)
                    TOTIVA = TASSABILE22EUROVATE.ToString
                    If UBound(Split(TASSABILE22EUROVATE, ",")) = 1 Then
                        If TOTIVA.LastIndexOf(",") = TOTIVA.Length - 2 Then
                            liv1 = 10
                            virg = "0"
                        ElseIf TOTIVA.LastIndexOf(",") = TOTIVA.Length - 1 Then

                            liv1 = 20
                            virg = "00"
                        Else

                            virg = ""
                        End If
                    Else
                        liv1 = 0
                        virg = ",00"
                    End If
                    e.Graphics.DrawString(TASSABILE22EUROVATE & virg, Printfont3, Brushes.Black, 300 - Int(TOTIVA.ToString().Length * 5) + liv1, 939)

                End If
            Next

            ' Replaces the running column 7 sum with the four bucket sums, so rows with other VAT
            ' codes drop out of this figure as well.
            TOTPCTUNITARIOEVASO = TOTPCTUNITARIOEVASOFIVA1 + TOTPCTUNITARIOEVASOFIVA2 + TOTPCTUNITARIOEVASOFIVA3 + TOTPCTUNITARIOEVASOFIVA4

            TOTIMPONIBILE = TOTPCTUNITARIOEVASO.ToString

            If UBound(Split(TOTPCTUNITARIOEVASO, ",")) = 1 Then
                If TOTIMPONIBILE.LastIndexOf(",") = TOTIMPONIBILE.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TOTIMPONIBILE.LastIndexOf(",") = TOTIMPONIBILE.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If
            Else
                liv1 = 0
                virg = ",00"
            End If
            ' Column 7 total on the totals row at y 807, right-aligned near x 250.
            e.Graphics.DrawString(TOTPCTUNITARIOEVASO & virg, Printfont3, Brushes.Black, 250 - Int(TOTIMPONIBILE.ToString().Length * 5) + liv1, 807)

            ' Column 5 total over the four buckets, drawn at the left of the same row.
            TOTNETTO = TASSABILE20 + TASSABILE10 + TASSABILE4 + TASSABILE22


            TOTALEFINALEEVASO = TOTNETTO.ToString

            If UBound(Split(TOTNETTO, ",")) = 1 Then
                If TOTALEFINALEEVASO.LastIndexOf(",") = TOTALEFINALEEVASO.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TOTALEFINALEEVASO.LastIndexOf(",") = TOTALEFINALEEVASO.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If
            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(TOTNETTO & virg, Printfont3, Brushes.Black, 90 - Int(TOTALEFINALEEVASO.ToString().Length * 5) + liv1, 807)
            ' "* 1" turns each text box into a number before adding it; an empty box counts as 0.
            ' A non-numeric box raises an error, which jumps to ErrorHandler and leaves the rest of
            ' the totals undrawn.
            SCONTOCODFILTRO = TOTNETTO - TOTPCTUNITARIOEVASO + (If(TextBox15.Text = "", 0, TextBox15.Text) * 1) + (If(TextBox16.Text = "", 0, TextBox16.Text) * 1) + (If(TextBox17.Text = "", 0, TextBox17.Text) * 1)


            ' The figure is the column 5 total less the column 7 total plus the three text box
            ' amounts; for example 200 - 50 + 10 + 0 + 5 = 165.
            SCONTOTESTO = SCONTOCODFILTRO.ToString

            If UBound(Split(SCONTOCODFILTRO, ",")) = 1 Then
                If SCONTOTESTO.LastIndexOf(",") = SCONTOTESTO.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf SCONTOTESTO.LastIndexOf(",") = SCONTOTESTO.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If
            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(SCONTOCODFILTRO & virg, Printfont3, Brushes.Black, 700 - Int(SCONTOCODFILTRO.ToString().Length * 5) + liv1, 807)

            ' Sum of the four bucket taxes; the FIVA1 share is the zero set above.
            APPUNTOEVASO = TASSABILE20EUROVATE + TASSABILE10EUROVATE + TASSABILE4EUROVATE + TASSABILE22EUROVATE

            TOTDADICHIARARETASSABILE = APPUNTOEVASO.ToString

            If UBound(Split(APPUNTOEVASO, ",")) = 1 Then
                If TOTDADICHIARARETASSABILE.LastIndexOf(",") = TOTDADICHIARARETASSABILE.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TOTDADICHIARARETASSABILE.LastIndexOf(",") = TOTDADICHIARARETASSABILE.Length - 1 Then

                    virg = "00"
                    liv1 = 20
                Else

                    virg = ""
                End If
            Else
                liv1 = 0
                virg = ",00"
            End If

            e.Graphics.DrawString(APPUNTOEVASO & virg, Printfont3, Brushes.Black, 595 - Int(TOTDADICHIARARETASSABILE.ToString().Length * 5) + liv1, 840)

            ' The printed document total is the value at column 1, row 0 of DataGridView3, which
            ' replaces the sum on the line before; its padding only checks for one comma, not the
            ' one-digit or trailing-comma cases.
            TOTVATEPERTOTDOC = SCONTOCODFILTRO + APPUNTOEVASO
            TOTVATEPERTOTDOC = DataGridView3.Item(1, 0).Value
            If UBound(Split(TOTVATEPERTOTDOC, ",")) = 1 Then
                liv1 = 20
                virg = ""

            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(TOTVATEPERTOTDOC & virg, Printfont3, Brushes.Black, 700 - Int(TOTVATEPERTOTDOC.ToString().Length * 5) + liv1, 840)

            ' The three text box amounts are drawn as typed, padded like the other amounts, at
            ' fixed x 100, 250 and 430 on the y 840 row.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If

            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & virg, Printfont3, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If
            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & virg, Printfont3, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    liv1 = 10
                    virg = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then

                    liv1 = 20
                    virg = "00"
                Else

                    virg = ""
                End If

            Else
                liv1 = 0
                virg = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & virg, Printfont3, Brushes.Black, 430, 840)


            ' Last page: stop printing and put every paging variable back to its start, so the
            ' next print begins at row 0 and page 1.
            e.HasMorePages = False

            'SE NON C'è FINE RIAZZERA PER IL RICOMINCIO
            STARTC = 0
            ENDC = 0

            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count

            ' Pages at 20 rows each; subtracting 0.01 keeps an exact multiple from adding a page.
            ' 20 rows gives Int(1.99) = 1, 21 rows Int(2.04) = 2, 0 rows Int(0.99) = 0, raised to
            ' 1 by Math.Max.
            NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))

            RIGHEfatte = 0
        Else
            ' Not the last page: ask for another call and move to the next page number; STARTC and
            ' ENDC carry over to pick the next slice.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The normal path also falls into this label; Err.Number is 0 then, so nothing runs.
ErrorHandler:
        If Err.Number <> 0 Then
            ' The next print starts again from the first row and page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            ' The message shows the error number and form name; the log line adds day/month/year,
            ' hour:minute, Err.Erl and the description, appended to Error.log in the application
            ' folder.
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + Chr(13) _
                   + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText((Application.StartupPath & "\Error.log"), (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) + Chr(10)))
        End If

    End Sub

End Class
