''' <summary>
''' A console position: column and row. A field's position is its first cell.
''' </summary>
Public Class Screenposition
    Public mCursorLeft As Integer
    Public mCursorTop As Integer
End Class
