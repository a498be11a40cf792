''' <summary>
''' Holds an authentication token and an application version string.
''' </summary>
Public Class SessionApiModel
    Public Property AuthenticationToken As String
    Public Property ApplicationVersion As String
End Class
