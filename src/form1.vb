''' <summary>
''' The draw window of the larger program; here only the labels Form5 hands a period to.
''' </summary>
Public Class Form1

End Class
