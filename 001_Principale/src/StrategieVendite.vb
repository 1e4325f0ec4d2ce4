''' <summary>
''' Windows Forms form class that inherits from Form and has no members.
''' </summary>
Public Class StrategieVendite
    Inherits System.Windows.Forms.Form
End Class
