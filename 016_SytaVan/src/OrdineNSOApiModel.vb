''' <summary>
''' Describes one received order document: sender, tax codes, number, dates, amount, processing
''' state, file name and path, plus the raw file content as bytes.
''' </summary>
Public Class OrdineNSOApiModel

    Public Property ID As Int32
    Public Property TipoDocumento As String
    Public Property Ordinante As String
    Public Property CodiceFiscale As String
    Public Property PartitaIva As String
    Public Property Numero As String
    Public Property Data As Date
    Public Property DataRicezione As Date
    Public Property Importo As Double
    Public Property NomeFile As String
    Public Property StatoDocumento As String
    Public Property PathFile As String
    Public Property DocumentoFile As Byte()
End Class
