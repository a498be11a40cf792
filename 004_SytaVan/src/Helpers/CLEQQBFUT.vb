' The suite's helper entity BEQQBFUT (CLEQQBFUT), which CLEHHBUSF loads: CLEHHBUSF hands it its errors and
' the archive's messages, and it passes them on to the listeners as remote events.
Public Class CLEQQBFUT
    Inherits CLE__BASN

    ' Writes the error to the log and passes it on as an error event.
    Public Overridable Sub GestException(ByVal exception As Exception)
        ThrowRemoteEvent(New NTSEventArgs("ERROR", CLN__STD.GestError(exception, Me)))
    End Sub

    ' Passes a message of the archive on as an event of the given type and returns it.
    Public Overridable Function GestMessaggi(ByVal tipo As String, ByVal messaggio As String) As NTSEventArgs
        Dim e As New NTSEventArgs(tipo, messaggio)
        ThrowRemoteEvent(e)
        Return e
    End Function

End Class
