' Enumerations of CLEHHBUSF that its files and the plug-ins use (CLEHHBUSF.enumLogModuloOperazType...)
' and that no file of the class declares.
Partial Public Class CLEHHBUSF

    ' Why an automatic archiving did not run.
    Public Enum enumArchAutoResultType As Integer
        Nessuno = 0
        NoArchAuto = 1
        NoArchAutoLicenzaUtente = 2
    End Enum

    ' Whether the archive integration was found active for the company.
    Public Enum enumBusinessFileAttivo As Integer
        NON_TESTATO = 0
        ATTIVO = 1
        NON_ATTIVO = 2
    End Enum

    ' Objects of the CRM console.
    Public Enum enumOggettoConsoleCRM As Integer
        LEAD = 0
        OPPORTUNITA = 1
        OFFERTE = 2
        ATTIVITA = 3
    End Enum

    ' Which document the field mappings are read for.
    Public Enum enumProvenienzaGetDtMappature As Integer
        DOC_MAG = 0
        ORDINI = 1
        OFFERTE_CRM = 2
    End Enum

    ' Operation written in the module log.
    Public Enum enumLogModuloOperazType As Integer
        INSERT = 0
        UPDATE = 1
        DELETE = 2
    End Enum

    ' How a received e-invoice is shown.
    Public Enum enumFattElettFormatoVisualizzazione As Integer
        FEFV_XML = 0
        FEFV_Ministeriale = 1
        FEFV_XSLTFormato2 = 2
    End Enum

    ' Where the received e-invoices zoom (019 FRMQQFAEP) is opened from: passed as its name in strParam.
    Public Enum enumFattElettrPassZoomFrom As Integer
        FROM_DOCMAG = 0
        FROM_PN = 1
        FROM_FATDIFFINT = 2
        FromApriPn = 3
        FromNuovoPn = 4
        FromDocumentiCollegatiManualmente = 5
        DaPN = 6
        DaNonPN = 7
        DaContabOndemand = 8
        OrdFrn = 9
        CarCF = 10
        IdcCF = 11
    End Enum

End Class
