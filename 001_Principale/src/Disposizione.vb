' Plain layout for the forms whose designer is written in code: a label and its control per cell
' of a grid of columns 250 pixels wide and rows 28 pixels high.
Module Disposizione

    Friend Function Campo(ByVal f As Form, ByVal testo As String, ByVal c As Control, ByVal colonna As Integer, ByVal riga As Integer, Optional ByVal larghezza As Integer = 130) As Control
        If testo <> "" Then f.Controls.Add(New Label With {.Text = testo, .AutoSize = True, .Location = New Point(10 + colonna * 250, 12 + riga * 28)})
        c.Location = New Point(If(testo = "", 10, 115) + colonna * 250, 8 + riga * 28)
        c.Width = larghezza
        f.Controls.Add(c)
        Return c
    End Function

    ' A grid with the given column headers, below the fields.
    Friend Function Griglia(ByVal f As Form, ByVal g As DataGridView, ByVal riga As Integer, ByVal larghezza As Integer, ByVal altezza As Integer, ByVal ParamArray colonne() As String) As DataGridView
        g.Location = New Point(10, 8 + riga * 28)
        g.Size = New Size(larghezza, altezza)
        g.AllowUserToAddRows = False
        g.RowHeadersVisible = False
        For Each c In colonne
            g.Columns.Add("Col" & g.Columns.Count, c)
        Next
        f.Controls.Add(g)
        Return g
    End Function
End Module
