' The totals grids of the documents (orders, DDT): per VAT rate, rows 0-3 of the rate grid
' (taxable, -, discount, total), and for the whole document, row 0 of the document grid
' (discount, total). Values are comma-decimal text until the first sum.
Module Totali

    Friend Sub AzzeraTotali(ByVal aliquote As DataGridView, ByVal documento As DataGridView)
        For i As Integer = 0 To 3
            aliquote.Rows(i).Cells(0).Value = "0,00"
            aliquote.Rows(i).Cells(2).Value = "0,00"
            aliquote.Rows(i).Cells(3).Value = "0,00"
        Next
        documento.Rows(0).Cells(0).Value = "0,00"
        documento.Rows(0).Cells(1).Value = "0,00"
    End Sub

    ' One document row added to the totals of its rate row and of the document.
    Friend Sub SommaTotali(ByVal aliquote As DataGridView, ByVal documento As DataGridView, ByVal riga As Integer, ByVal imponibile As Double, ByVal sconto As Double, ByVal totale As Double)
        aliquote.Rows(riga).Cells(0).Value = aliquote.Rows(riga).Cells(0).Value + imponibile
        aliquote.Rows(riga).Cells(2).Value = aliquote.Rows(riga).Cells(2).Value + sconto
        aliquote.Rows(riga).Cells(3).Value = aliquote.Rows(riga).Cells(3).Value + totale
        documento.Rows(0).Cells(0).Value = documento.Rows(0).Cells(0).Value + sconto
        documento.Rows(0).Cells(1).Value = documento.Rows(0).Cells(1).Value + totale
    End Sub
End Module
