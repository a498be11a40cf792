Partial Public Class FRMQQFAEP
    Inherits SytaVan.FRM__CHIL
    'DEVELOPER EXPRESS GENERATO INIZIO CODICE
    'NOTA: INCOLLA IL CODICE CON FUNZIONALITÀ PROGETTISTA IN QUESTO PUNTO SOSTITUENDO GLI EVENTUALI METODI OMONIMI
    'MODIFICANDO IL METODO È POSSIBILE CHE DEVA ESSERE DISATTIVATA LA FUNZIONALITÀ PROGETTISTA GRAFICA
    'DEVELOPER EXPRESS GENERATO FINE CODICE
    Public oCallParams As CLE__CLDP
    Public oCleFaep As CLEQQFAEP
    ''' <summary>
    ''' dsFaep and dcFaep hold Nothing until they are assigned. Any member access on them before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Public dsFaep As DataSet
    ''' <summary>
    ''' A Public Const is copied into every assembly that reads it when that assembly is compiled. A
    ''' changed table name therefore reaches other assemblies only after they are rebuilt.
    ''' </summary>
    Public Const NOME_TAB As String = "LANBERIA_FEPA_Fatture"

    '------------------------------------------------------------------------------------
    'AGGIUNTE PER SOSTITUZIONE DELLO ZOOM CON LA FINESTRA PER REGISTRAZIONE VELOCE
	''' <summary>
	''' The same copying rule as NOME_TAB applies here. Callers in other assemblies keep the value
	''' 5000 they were compiled with until they are rebuilt.
	''' </summary>
	Public Const MAX_LINEE_FILE_SCHED As Integer = 5000
    Private components As System.ComponentModel.IContainer
End Class
