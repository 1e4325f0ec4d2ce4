''' <summary>
''' Windows Forms form class deriving from Form that declares no members.
''' </summary>
Public Class StrategiaAcquisti
    Inherits System.Windows.Forms.Form
End Class
