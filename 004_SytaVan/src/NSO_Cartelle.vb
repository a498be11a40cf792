''' <summary>
''' Holds the folder configuration for one DittaZalveNix: a record id, a description, an input path,
''' three output paths for results, errors and logs, and an impersonation flag. The constructor
''' fills every property at once. Each property is a plain getter and setter over a private field,
''' so values, including Nothing or empty paths, are stored exactly as passed. The code that reads
''' this object decides what the paths and the flag drive.
''' </summary>
Public Class NSO_Cartelle

    ''' <summary>
    ''' The parameters carry str, id_ and b prefixes, so they never clash with the property names,
    ''' and the Me. here only makes the target explicit. Assigning through the properties rather
    ''' than the fields means any setter logic added later also runs during construction.
    ''' </summary>
    Public Sub New(ByVal id_NsoCartella As Integer, ByVal strDittaZalveNix As String, ByVal strDescrizionePathCartella As String, ByVal strPathCartella_In As String, ByVal strPathCartella_Out As String, ByVal strPathCartella_Out_Err As String, ByVal strPathCartella_Out_Log As String, ByVal bIsImpersonate As Boolean)
        Me.idNsoCartella = id_NsoCartella
        Me.DittaZalveNix = strDittaZalveNix
        Me.DescrizionePathCartella = strDescrizionePathCartella
        Me.PathCartella_In = strPathCartella_In
        Me.PathCartella_Out = strPathCartella_Out
        Me.PathCartella_Out_Err = strPathCartella_Out_Err
        Me.PathCartella_Out_Log = strPathCartella_Out_Log
        Me.IsImpersonate = bIsImpersonate
    End Sub

    Private _DittaZalveNix As String
    Public Property DittaZalveNix As String
        Get
            Return _DittaZalveNix
        End Get
        Set(ByVal value As String)
            _DittaZalveNix = value
        End Set
    End Property

    Private _DescrizionePathCartella As String
    Public Property DescrizionePathCartella As String
        Get
            Return _DescrizionePathCartella
        End Get
        Set(ByVal value As String)
            _DescrizionePathCartella = value
        End Set
    End Property

    Private _PathCartella_In As String
    Public Property PathCartella_In As String
        Get
            Return _PathCartella_In
        End Get
        Set(ByVal value As String)
            _PathCartella_In = value
        End Set
    End Property

    Private _PathCartella_Out As String
    Public Property PathCartella_Out As String
        Get
            Return _PathCartella_Out
        End Get
        Set(ByVal value As String)
            _PathCartella_Out = value
        End Set
    End Property

    Private _PathCartella_Out_Err As String
    Public Property PathCartella_Out_Err As String
        Get
            Return _PathCartella_Out_Err
        End Get
        Set(ByVal value As String)
            _PathCartella_Out_Err = value
        End Set
    End Property

    Private _PathCartella_Out_Log As String
    Public Property PathCartella_Out_Log As String
        Get
            Return _PathCartella_Out_Log
        End Get
        Set(ByVal value As String)
            _PathCartella_Out_Log = value
        End Set
    End Property

    ''' <summary>
    ''' IsImpersonate is only a stored flag, and nothing in this class acts on it.
    ''' </summary>
    Private _IsImpersonate As Boolean
    Public Property IsImpersonate As Boolean
        Get
            Return _IsImpersonate
        End Get
        Set(ByVal value As Boolean)
            _IsImpersonate = value
        End Set
    End Property

    ''' <summary>
    ''' idNsoCartella is declared last but assigned first by the constructor. The setters are
    ''' independent, so the order of assignment does not matter.
    ''' </summary>
    Private _idNsoCartella As Integer
    Public Property idNsoCartella As Integer
        Get
            Return _idNsoCartella
        End Get
        Set(ByVal value As Integer)
            _idNsoCartella = value
        End Set
    End Property
End Class
