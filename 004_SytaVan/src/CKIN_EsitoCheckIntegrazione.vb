''' <summary>
''' Collects the result of an integration check: two lists of CKIN_AssemblyBusfItem entries, each
''' with a name, a path and a found flag, and a list of messages, each flagged by IsError. The
''' constructor calls Clear, so no list is Nothing on a new instance.
''' </summary>
Public Class CKIN_EsitoCheckIntegrazione

    Public AssemblyBusList As List(Of CKIN_AssemblyBusfItem)
    Public AssemblyBfList As List(Of CKIN_AssemblyBusfItem)
    Public ErrorList As List(Of CKIN_ErrorItem)

    Sub New()
        Me.Clear()
    End Sub

    ''' <summary>
    ''' Clear assigns new empty lists instead of emptying the old ones, so anyone still holding an
    ''' old list keeps its items.
    ''' </summary>
    Public Sub Clear()

        Me.AssemblyBusList = New List(Of CKIN_AssemblyBusfItem)
        Me.AssemblyBfList = New List(Of CKIN_AssemblyBusfItem)
        Me.ErrorList = New List(Of CKIN_ErrorItem)

    End Sub

End Class

Public Class CKIN_AssemblyBusfItem
    Public Name As String
    Public Path As String
    Public Found As Boolean
    Sub New(ByVal aName As String, ByVal aPath As String, ByVal aFound As Boolean)
        Me.Name = aName
        Me.Path = aPath
        Me.Found = aFound
    End Sub
End Class

Public Class CKIN_ErrorItem
    Public Msg As String
    Public IsError As Boolean
    Sub New(ByVal aMsg As String, ByVal aIsError As Boolean)
        Me.Msg = aMsg
        Me.IsError = aIsError
    End Sub
End Class
