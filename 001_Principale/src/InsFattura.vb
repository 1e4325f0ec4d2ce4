' The invoice form, with just the controls that VisualDDT's DaDDTaFattura fills.
Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox3 As New TextBox
    Friend WithEvents TextBox4 As New TextBox
    Friend WithEvents TextBox5 As New TextBox
    Friend WithEvents TextBox7 As New TextBox
    Friend WithEvents TextBox8 As New TextBox
    Friend WithEvents TextBox9 As New TextBox
    Friend WithEvents TextBox18 As New TextBox
    Friend WithEvents TextBox19 As New TextBox
    Friend WithEvents TextBox20 As New TextBox
    Friend WithEvents TextBox21 As New TextBox
    Friend WithEvents TextBox22 As New TextBox
    Friend WithEvents ComboBox3 As New ComboBox
    Friend WithEvents DataGridView1 As New DataGridView With {.AllowUserToAddRows = False, .Width = 760}
    Friend WithEvents DataGridView2 As New DataGridView With {.AllowUserToAddRows = False}
    Friend WithEvents DataGridView3 As New DataGridView With {.AllowUserToAddRows = False}

    Public Sub New()
        Text = "Fattura"
        Size = New Size(800, 600)
        ' The order of this array sets each control's place on screen.
        Dim boxes() As Control = {TextBox20, TextBox19, TextBox21, TextBox3, TextBox4, TextBox5, TextBox7, TextBox18, TextBox8, TextBox9, TextBox22, ComboBox3}
        For i = 0 To boxes.Length - 1
            ' There are four controls per row, spaced 190 by 30 pixels. Index 5, for example,
            ' lands in column 1 and row 1, at (200, 40). The third row ends at y 70, above the
            ' grids at 110.
            boxes(i).Location = New Point(10 + (i Mod 4) * 190, 10 + (i \ 4) * 30)
        Next
        Controls.AddRange(boxes)
        ' The grids get 11, 4 and 2 columns with blank headers. Their count and order are what the
        ' filling code addresses by index.
        For k = 1 To 11
            DataGridView1.Columns.Add("C" & k, "")
        Next
        For k = 1 To 4
            DataGridView2.Columns.Add("C" & k, "")
        Next
        DataGridView3.Columns.Add("C1", "")
        DataGridView3.Columns.Add("C2", "")
        DataGridView1.Location = New Point(10, 110)
        DataGridView2.Location = New Point(10, 270)
        DataGridView3.Location = New Point(420, 270)
        Controls.AddRange(New Control() {DataGridView1, DataGridView2, DataGridView3})
    End Sub
End Class
