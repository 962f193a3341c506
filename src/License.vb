''' <summary>
''' Shows the program's licence text; OK closes it.
''' </summary>
Public Class License
End Class
