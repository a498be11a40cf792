''' <summary>
''' Holds an error message together with its call stack text.
''' </summary>
Public Class ApiErroreRisposta
    Public Property Messaggio As String
    Public Property CallStack As String
End Class
