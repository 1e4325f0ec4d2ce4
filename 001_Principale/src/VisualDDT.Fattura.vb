' Copies a delivery note shown on this form into the InsFattura invoice form, then reloads a grid
' when a combo box selection changes. DaDDTaFattura first opens InsFattura and copies the header
' text boxes. It then copies every grid row by column position. For each row it adds amounts into
' one of four rows of InsFattura's second grid, chosen by the row's rate, and into a single totals
' row of its third grid.
Imports MySql.Data.MySqlClient
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    Private Sub DaDDTaFattura()

        ' InsFattura is shown before its controls are filled, so the form is open inside
        ' Principale by the time values arrive.
        InsFattura.MdiParent = Principale
        InsFattura.Show()
        InsFattura.TextBox20.Text = TextBox20.Text
        InsFattura.TextBox19.Text = TextBox19.Text
        InsFattura.TextBox21.Text = TextBox21.Text
        InsFattura.TextBox3.Text = TextBox3.Text
        InsFattura.TextBox4.Text = TextBox4.Text
        InsFattura.TextBox5.Text = TextBox5.Text
        InsFattura.TextBox7.Text = TextBox7.Text
        InsFattura.TextBox18.Text = TextBox18.Text

        InsFattura.TextBox8.Text = TextBox8.Text

        InsFattura.TextBox9.Text = TextBox9.Text
        InsFattura.TextBox22.Text = TextBox22.Text


        Dim numero As Integer
        Dim righe As Integer = DataGridView1.RowCount

        ' The rows are added up front because the loop writes by index from 0. Four rate rows
        ' match the j values 0 to 3.
        InsFattura.DataGridView1.Rows.Add(righe)
        InsFattura.DataGridView2.Rows.Add(4)
        InsFattura.DataGridView3.Rows.Add(1)
        Dim j As Integer
        For i = 0 To (righe - 1)
            ' Columns 0 to 8 are copied one to one. Column 9 of the invoice grid gets a second
            ' copy of source column 4.
            For k = 0 To 8
                InsFattura.DataGridView1.Rows.Item(i).Cells(k).Value = DataGridView1.Rows.Item(i).Cells(k).Value
            Next

            InsFattura.DataGridView1.Rows.Item(i).Cells(9).Value = DataGridView1.Rows.Item(i).Cells(4).Value

            j = 0
            ' The row's own rate is compared with each rate in turn; if it matches none, j stays 0
            ' and the row's amounts go into the first VAT row.
            Select Case DataGridView1.Rows.Item(i).Cells(6).Value

                Case FIVA1

                    j = 0

                    numero = FIVA1


                Case FIVA2

                    j = 1

                    numero = FIVA2

                Case FIVA3

                    j = 2
                    numero = FIVA3


                Case FIVA4

                    j = 3

                    numero = FIVA4


            End Select
            ' Amounts accumulate per rate row. For example, two rows at FIVA2 with 100 and 50 in
            ' column 5 leave 150 in cell 0 of row 1.
            InsFattura.DataGridView2.Rows(j).Cells(0).Value = (InsFattura.DataGridView2.Rows(j).Cells(0).Value + InsFattura.DataGridView1.Rows(i).Cells(5).Value) * (1)
            InsFattura.DataGridView2.Rows(j).Cells(2).Value = InsFattura.DataGridView2.Rows(j).Cells(2).Value + InsFattura.DataGridView1.Rows(i).Cells(7).Value * (1)
            InsFattura.DataGridView2.Rows(j).Cells(3).Value = (InsFattura.DataGridView2.Rows(j).Cells(3).Value + InsFattura.DataGridView1.Rows(i).Cells(8).Value) * (1)



            ' These totals add up all rows whatever their rate: cell 0 sums column 7 and cell 1
            ' sums column 8.
            InsFattura.DataGridView3.Rows(0).Cells(0).Value = InsFattura.DataGridView3.Rows(0).Cells(0).Value + InsFattura.DataGridView1.Rows(i).Cells(7).Value * (1)

            InsFattura.DataGridView3.Rows(0).Cells(1).Value = InsFattura.DataGridView3.Rows(0).Cells(1).Value + InsFattura.DataGridView1.Rows(i).Cells(8).Value * (1)



        Next

        MsgBox("Dati trasportati da DDT a FATTURA." + Chr(13) + "Modificare manualmente, se necessario, le singole righe" _
               + Chr(13) + "ed inserire i dati relativi alla fatturazione.", vbOKOnly + vbInformation)


    End Sub

    Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged

        ' Clearing first means DataGridView4 holds only what riempiGRIGLIAfatture adds for the new
        ' selection.
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()

    End Sub

End Class
