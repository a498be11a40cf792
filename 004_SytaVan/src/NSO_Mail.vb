''' <summary>
''' Certified-mail and IMAP settings for one company, identified by DittaZalveNix. The properties
''' only store values and perform no validation.
''' </summary>
Public Class NSO_Mail
    ''' <summary>
    ''' VB names are case-insensitive, so each parameter here shadows the property of the same name.
    ''' The Me. prefix is what sends each value to the property. Without it, the value would be
    ''' written back to the parameter and the property would keep its default.
    ''' </summary>
    Public Sub New(ByVal dittaZalveNix As String, ByVal indirizzoPec As String, ByVal indirizzoPecSdi As String, ByVal username As String, ByVal password As String, ByVal mailbox As String, ByVal indirizzoImap As String, ByVal portaImap As Integer, ByVal protocolloImap As Integer, ByVal numGiorniRecMail As Int16, ByVal nomeFileNotificaXml As String)
        Me.DittaZalveNix = dittaZalveNix
        Me.IndirizzoPec = indirizzoPec
        Me.IndirizzoPecSdi = indirizzoPecSdi
        Me.Username = username
        Me.Password = password
        Me.Mailbox = mailbox
        Me.IndirizzoImap = indirizzoImap
        Me.PortaImap = portaImap
        Me.ProtocolloImap = protocolloImap
        Me.NumGiorniRecMail = numGiorniRecMail
        Me.NomeFileNotificaXml = nomeFileNotificaXml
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

    ''' <summary>
    ''' IndirizzoPec and IndirizzoPecSdi are stored side by side as separate values, and nothing
    ''' here relates or compares them.
    ''' </summary>
    Private _IndirizzoPec As String
    Public Property IndirizzoPec As String
        Get
            Return _IndirizzoPec
        End Get
        Set(ByVal value As String)
            _IndirizzoPec = value
        End Set
    End Property

    Private _IndirizzoPecSdi As String
    Public Property IndirizzoPecSdi As String
        Get
            Return _IndirizzoPecSdi
        End Get
        Set(ByVal value As String)
            _IndirizzoPecSdi = value
        End Set
    End Property

    Private _Username As String
    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
        End Set
    End Property

    Private _Password As String
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Private _PortaImap As Integer
    Public Property PortaImap As Integer
        Get
            Return _PortaImap
        End Get
        Set(ByVal value As Integer)
            _PortaImap = value
        End Set
    End Property

    Private _ProtocolloImap As Integer
    Public Property ProtocolloImap As Integer
        Get
            Return _ProtocolloImap
        End Get
        Set(ByVal value As Integer)
            _ProtocolloImap = value
        End Set
    End Property

    ''' <summary>
    ''' NumGiorniRecMail is Int16, so it holds -32768 to 32767. The constructor parameter has the
    ''' same type, so callers must narrow any wider value before the call, and a conversion such as
    ''' CShort throws OverflowException when the value is out of range.
    ''' </summary>
    Private _NumGiorniRecMail As Int16
    Public Property NumGiorniRecMail As Int16
        Get
            Return _NumGiorniRecMail
        End Get
        Set(ByVal value As Int16)
            _NumGiorniRecMail = value
        End Set
    End Property

    Private _NomeFileNotificaXml As String
    Public Property NomeFileNotificaXml As String
        Get
            Return _NomeFileNotificaXml
        End Get
        Set(ByVal value As String)
            _NomeFileNotificaXml = value
        End Set
    End Property

    ''' <summary>
    ''' Mailbox and IndirizzoImap are declared last but set in the constructor together with the
    ''' other IMAP values. Their setters are independent, so the assignment order has no effect.
    ''' </summary>
    Private _Mailbox As String
    Public Property Mailbox As String
        Get
            Return _Mailbox
        End Get
        Set(ByVal value As String)
            _Mailbox = value
        End Set
    End Property

    Private _IndirizzoImap As String
    Public Property IndirizzoImap As String
        Get
            Return _IndirizzoImap
        End Get
        Set(ByVal value As String)
            _IndirizzoImap = value
        End Set
    End Property
End Class
