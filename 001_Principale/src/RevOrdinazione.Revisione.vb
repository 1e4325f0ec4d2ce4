' Revises the tax rate on order lines and keeps the order totals in step. MODrighe2 walks the rows
' of DataGridView1, and each row whose column 6 is above 19 gets the rate in FIVA3 and a
' recomputed line total in column 8. Before each row is recomputed, its old amounts are taken out
' of DataGridView2 row 2 and DataGridView3 row 0, and afterwards the new ones are added back. The
' touched row cells and all the totals are then rewritten as comma-decimal text with at least two
' decimal digits. Any runtime error goes to one handler that shows a message and appends to
' Error.log.
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rate written into column 6 of each revised row and used as the percentage in its new line
    ''' total. It is only read here, so if it is unset it is 0 and the new totals carry no tax.
    ''' </summary>
    Dim FIVA3 As Integer
    Dim FIVA1 As Integer, FIVA2 As Integer, FIVA4 As Integer
    Dim GIORNO As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer

    ''' <summary>
    ''' Rows are handled one at a time, and the totals and display text are updated after each row.
    ''' A later row therefore sees totals that already include the rows before it.
    ''' </summary>
    Private Sub MODrighe2()

        ' A failure on any row jumps straight to Err_ and skips the remaining rows. Rows and
        ' totals changed before the failure stay changed.
        On Error GoTo Err_

        If Me.DataGridView1.RowCount > 0 Then

            Dim Z, V, W As Integer

            Dim a, x, M, MM, MMM As String

            For Z = 0 To Me.DataGridView1.RowCount - 1

                ' The text of column 6 is compared with 19 as a number. Rows at 19 or below keep
                ' their rate and amounts, and an empty column 6 cell raises an error before any
                ' change.
                If Me.DataGridView1.Rows(Z).Cells(6).Value.ToString > 19 Then

                    W = 0

                    ' Row 2 of DataGridView2 is the totals row this method adjusts.
                    W = 2

                    V = FIVA3

                    ' ********************************************************* TOTALI
                    Me.DataGridView2.Rows(W).Cells(0).Value = Math.Round(Me.DataGridView2.Rows(W).Cells(0).Value - Me.DataGridView1.Rows(Z).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    ' The old discount and line total leave the totals before the row is
                    ' recomputed, so adding the new values afterwards changes the totals only by
                    ' the difference. Without this step the row would be counted twice.
                    Me.DataGridView2.Rows(W).Cells(2).Value = Math.Round(Me.DataGridView2.Rows(W).Cells(2).Value - Me.DataGridView1.Rows(Z).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView2.Rows(W).Cells(3).Value = Math.Round(Me.DataGridView2.Rows(W).Cells(3).Value - Me.DataGridView1.Rows(Z).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    ' DataGridView3 row 0 holds the overall discount (column 0) and the overall
                    ' line total (column 1).
                    Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(Z).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(Z).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    ' *********************************************************

                    If UBound(Split(Me.TextBox12.Text, ",")) = 1 Then
                        M = ""
                    Else
                        M = ",00"
                    End If

                    ' campo iva
                    Me.DataGridView1.Rows(Z).Cells(6).Value = FIVA3

                    ' campo prezzo gia' scontato

                    If Me.DataGridView1.Rows(Z).Cells(7).Value <> 0 Then
                        ' Column 4 is the unit price, column 7 the discount for the whole line and
                        ' column 1 the quantity.
                        Dim num As Double = Me.DataGridView1.Rows(Z).Cells(4).Value
                        Dim sco As Double = Me.DataGridView1.Rows(Z).Cells(7).Value
                        Dim qta As Double = Me.DataGridView1.Rows(Z).Cells(1).Value
                        Dim iva As Integer = FIVA3

                        ' Tax is charged on the unit price less the per-unit share of the
                        ' discount, and the discount is then taken off once. With price 10,
                        ' discount 2, quantity 2 and rate 22: 10-1=9, 9*0.22=1.98,
                        ' (10+1.98)*2=23.96, and 23.96-2=21.96.
                        Dim totaleRiga As Double = Math.Round(((num + ((num - (sco / qta)) * iva / 100)) * qta - sco), 2, MidpointRounding.AwayFromZero)

                        Me.DataGridView1.Rows(Z).Cells(8).Value = totaleRiga

                    Else

                        ' With no discount, the gross unit price is rounded before it is
                        ' multiplied by the quantity. For price 9.99 at 22, 9.99+2.1978=12.1878
                        ' rounds to 12.19, and 12.19*3 gives 36.57.
                        Me.DataGridView1.Rows(Z).Cells(8).Value = Math.Round(Me.DataGridView1.Rows(Z).Cells(4).Value + Me.DataGridView1.Rows(Z).Cells(4).Value * (Me.DataGridView1.Rows(Z).Cells(6).Value / 100) - Me.DataGridView1.Rows(Z).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * Me.DataGridView1.Rows(Z).Cells(1).Value

                    End If

                    ' ********************************************************* TOTALI
                    Me.DataGridView2.Rows(W).Cells(0).Value = (Me.DataGridView2.Rows(W).Cells(0).Value + Me.DataGridView1.Rows(Z).Cells(5).Value) * 1
                    ' Multiplying the row value by 1 makes it numeric, so the late-bound + adds
                    ' the numbers instead of joining two strings.
                    Me.DataGridView2.Rows(W).Cells(2).Value = (Me.DataGridView2.Rows(W).Cells(2).Value + (Me.DataGridView1.Rows(Z).Cells(7).Value * 1))
                    Me.DataGridView2.Rows(W).Cells(3).Value = (Me.DataGridView2.Rows(W).Cells(3).Value + Me.DataGridView1.Rows(Z).Cells(8).Value) * 1

                    Me.DataGridView3.Rows(0).Cells(0).Value = (Me.DataGridView3.Rows(0).Cells(0).Value + (Me.DataGridView1.Rows(Z).Cells(7).Value * 1))
                    Me.DataGridView3.Rows(0).Cells(1).Value = (Me.DataGridView3.Rows(0).Cells(1).Value + (Me.DataGridView1.Rows(Z).Cells(8).Value * 1))

                    ' *********************************************************
                    M = ""

                    ' **************************************************************** PREZZO NETTO

                    x = Me.DataGridView1.Rows(Z).Cells(4).Value

                    ' This pads the text to two decimal digits after a comma. "12,5" becomes
                    ' "12,50", "12," becomes "12,00" and "12" becomes "12,00", while "12,345"
                    ' stays the same. Text with two or more commas also gets ",00" appended.
                    If UBound(Split(x, ",")) = 1 Then

                        If x.LastIndexOf(",") = x.Length - 2 Then
                            M = "0"
                        ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                            M = "00"
                        Else : M = ""
                        End If

                    Else : M = ",00"
                    End If

                    ' From here on the cell holds text, not a number, and later arithmetic relies
                    ' on late-bound conversion back to a number.
                    Me.DataGridView1.Rows(Z).Cells(4).Value = x & M

                    ' **************************************************************** PREZZO ORIGINALE
                    a = Me.DataGridView1.Rows(Z).Cells(5).Value
                    M = ""

                    ' Same padding rule, applied to the original price in column 5.
                    If UBound(Split(a, ",")) = 1 Then

                        If a.LastIndexOf(",") = a.Length - 2 Then
                            M = "0"
                        ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                            M = "00"
                        Else : M = ""
                        End If

                    Else : M = ",00"
                    End If

                    Me.DataGridView1.Rows(Z).Cells(5).Value = a & M

                    ' **************************************************************** SCONTO
                    a = Me.DataGridView1.Rows(Z).Cells(7).Value

                    M = ""
                    ' Same padding rule, applied to the discount in column 7.
                    If UBound(Split(a, ",")) = 1 Then

                        If a.LastIndexOf(",") = a.Length - 2 Then
                            M = "0"
                        ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                            M = "00"
                        Else : M = ""
                        End If

                    Else : M = ",00"
                    End If

                    Me.DataGridView1.Rows(Z).Cells(7).Value = a & M

                    ' **************************************************************** TOTALE RIGA

                    a = Me.DataGridView1.Rows(Z).Cells(8).Value

                    M = ""
                    ' Same padding rule, applied to the new line total in column 8.
                    If UBound(Split(a, ",")) = 1 Then

                        If a.LastIndexOf(",") = a.Length - 2 Then
                            M = "0"
                        ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                            M = "00"
                        Else : M = ""
                        End If

                    Else : M = ",00"
                    End If

                    Me.DataGridView1.Rows(Z).Cells(8).Value = a & M

                    ' ****************************************************************
                    ' ****************************************************************
                    ' ****************************************************************
                    ' ****************************************************************

                    MM = ""

                    ' Columns 0, 2 and 3 of the first four totals rows are reformatted, and column
                    ' 1 is skipped. V and W are reused as counters here, and this runs again for
                    ' every revised row.
                    For V = 0 To 3

                        For W = 0 To 3
                            If W <> 1 Then

                                MM = Me.DataGridView2.Rows(V).Cells(W).Value

                                M = ""
                                If UBound(Split(MM, ",")) = 1 Then

                                    If MM.LastIndexOf(",") = MM.Length - 2 Then
                                        M = "0"
                                    ElseIf MM.LastIndexOf(",") = MM.Length - 1 Then
                                        M = "00"
                                    Else : M = ""
                                    End If

                                Else

                                    M = ",00"

                                End If

                                Me.DataGridView2.Rows(V).Cells(W).Value = MM & M

                            End If
                        Next
                    Next

                    ' ****************************************************************

                    MM = ""

                    ' Both DataGridView3 totals get the same two-digit comma formatting.
                    For W = 0 To 1

                        MM = Me.DataGridView3.Rows(0).Cells(W).Value

                        M = ""
                        If UBound(Split(MM, ",")) = 1 Then

                            If MM.LastIndexOf(",") = MM.Length - 2 Then
                                M = "0"
                            ElseIf MM.LastIndexOf(",") = MM.Length - 1 Then
                                M = "00"
                            Else : M = ""
                            End If

                        Else

                            M = ",00"

                        End If

                        Me.DataGridView3.Rows(0).Cells(W).Value = MM & M

                    Next
                    ' ****************************************************************

                End If
            Next

        End If

' The label is also reached when the method finishes normally, so the error number check is what
' keeps the message and log entry to real failures.
Err_:   If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log entry is one line with the day, month, year, hour and minute, none of them
            ' zero-padded, followed by the error number, the location from Erl, the form name and
            ' the error description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
End Class
