#Region "Classi"
' The form's part builds in BNQQFAEP; the models below are the entity's (BEQQFAEP defines BEQQFAEP).
#If Not BEQQFAEP Then

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

#Region " Enums"

    ''' <summary>
    ''' Each member has an explicit number, so reordering or inserting members does not shift
    ''' them; changing a number breaks any value already kept as an integer.
    ''' </summary>
    Public Enum TipoSchedulazione
        IMPORT_DA_PEC = 0
        IMPORT_DA_CARTELLA = 1
        IMPORT_DA_PROVIDER = 2
        IMPORT_DA_DOCEASY = 3
    End Enum

#End Region

    ''' <summary>
    ''' WithEvents fields rewire their Handles-clause handlers on every assignment, so replacing
    ''' a control here moves its event handlers to the new instance.
    ''' </summary>
    Public WithEvents ed_DataRegistrazioneDef As NTSTextBoxData
    Public WithEvents ie_prog As NTSGridColumn
    Public WithEvents gbAnteprima As NTSGroupBox
    Public WithEvents cmdReset As NTSButton
    Public WithEvents lbEscompDesc As NTSLabel
    Public WithEvents ckEscomp As NTSCheckBox
    Public WithEvents edEscomp As NTSTextBoxNum
    Public WithEvents ed_DataCompIvaDef As NTSTextBoxData
    Public WithEvents ckDataCompIva As NTSCheckBox
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents pnSplitDoc As NTSSplitter
    Public WithEvents pnPanel1 As NTSPanel
    Public WithEvents pnPanel2 As NTSPanel
End Class

#End If
#End Region
#If BEQQFAEP Then

#Region " Classi "

#Region "DocPassivo"

''' <summary>
''' Interfaccia documenti passivi
''' </summary>
Public Class DocumentoPassivoApiModel
    ''' <summary>
    ''' Property names and types define the data exchanged with the invoicing service, so
    ''' renaming or retyping one changes the field it maps to.
    ''' </summary>
    Public Property ID As Integer
    Public Property TipoFattura As String
    Public Property Nome As String
    Public Property Cognome As String
    Public Property Denominazione As String
    Public Property CodiceFiscale As String
    Public Property PartitaIva As String
    Public Property Numero As String
    ''' <summary>
    ''' Date and the other value-type properties are never Nothing; when not assigned they keep
    ''' their defaults (01/01/0001, 0, False).
    ''' </summary>
    Public Property Data As Date
    Public Property DataRicezione As Date
    Public Property EsitoCommittente As String
    Public Property Importo As Double
    Public Property NomeFile As String
    Public Property StatoDocumento As String
    Public Property IdentificativoSdI As String
    Public Property PathFile As String
    Public Property IsInLotto As Boolean
    Public Property Posizione As Integer
    ''' <summary>
    ''' Holds the document's file content alongside PathFile; it is Nothing until assigned.
    ''' </summary>
    Public Property DocumentoFile As Byte()
End Class

''' <summary>
''' Result returned after a save: the ID involved and a text message.
''' </summary>
Public Class SaveResponseModel
    Public Property ID As Integer
    Public Property Message As String
End Class


#End Region

#Region "Interfaccia SdI"

''' <summary>
''' Rappresenta il modello da restituire per inviare la notifica di esito del committente.
''' </summary>
Public Class SdINotificaEsitoCommittenteApiModel

    ''' <summary>
    ''' Ottiene o imposta un valore che Indica se l'operazione è andata a buon fine o meno.
    ''' </summary>
    Public Property Esito As Boolean

    ''' <summary>
    ''' Ottiene o imposta il messaggio descrittivo dell'operazione.
    ''' </summary>
    Public Property Descrizione As String
End Class

#End Region

#Region "Authentication"

''' <summary>
''' Rappresenta il modello che contiene i dati della sessione corrente.
''' </summary>
Public Class SessionApiModel

    ''' <summary>
    ''' Ottiene o imposta il token di autenticazione relativo alla sessione corrente.
    ''' </summary>
    Public Property AuthenticationToken As String

    ''' <summary>
    ''' Ottiene o imposta la versione dell'applicazione relativa alla sessione corrente.
    ''' </summary>
    Public Property ApplicationVersion As String
End Class

''' <summary>
''' Rappresenta il modello dei dati per la richiesta di login.
''' </summary>
Public Class LoginRequestApiModel

    ''' <summary>
    ''' Ottiene o imposta il codice della persona.
    ''' </summary>
    Public Property Username As String

    ''' <summary>
    ''' Ottiene o imposta la password della persona.
    ''' </summary>
    Public Property Password As String
End Class

#End Region

#Region "BnException"

''' <summary>
''' Error reply from the service, carrying a message and the call stack as text.
''' </summary>
Public Class ApiErroreRisposta
    Public Property Messaggio As String
    Public Property CallStack As String
End Class

#End Region

#End Region
#End If
