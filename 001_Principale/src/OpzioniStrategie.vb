' Declares an empty public class with strict, explicit typing.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms

''' <summary>
''' No members, so instances hold no state.
''' </summary>
Public Class OpzioniStrategie

End Class
