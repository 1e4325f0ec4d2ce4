''' <summary>
''' Declares a Windows Forms window type with no members beyond Form's.
''' </summary>
Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form
End Class
