''' <summary>
''' Entity of FRMHHSTBG (STAMPA BARCODE GENERICI). The work is done by the Business File entity
''' CLEHHBUSF, which Init creates from BEHHBUSF as the other plug-ins do: the business file check,
''' the licence engagement under the calling form's title, the version check and the printing of
''' the generic barcodes. It is reached late-bound, so this part needs no build of 004.
''' </summary>
Public Class CLEHHSTBG
    Inherits CLE__BASE

    '----------------------
    ' CLE Business File
    '----------------------
    Public ocleBusF As Object = Nothing

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                   ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
        Dim oObjTemp As Object = Nothing
        Dim strErrore As String = ""
        Try
            If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "") Then Return False

            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNHHSTBG", "BEHHBUSF", oObjTemp, strErrore, False, "", "") Then
                Dim e As New NTSEventArgs("MSG_INIT", "ERRORE in fase di creazione Entity busf:" & vbNewLine & "|" & strErrore & "|")
                ThrowRemoteEvent(e)
                Return False
            End If
            ocleBusF = oObjTemp
            If Not ocleBusF.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then Return False
            ocleBusF.Entity = Me
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' False when the Business File database is not up to date.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            Return CBool(ocleBusF.IsBusinessFileAggiornato)
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    Public Overridable Function Init_ModuliLicenza() As Boolean
        Try
            Return CBool(ocleBusF.ImpegnoModuliLicenzaUtente(ocleBusF.FormChiamante.Text))
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    Public Overridable Function Release_ModuliLicenza() As Boolean
        Try
            Return CBool(ocleBusF.EliminaImpegnoModuliLicenzaUtente(ocleBusF.FormChiamante.Text))
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return CBool(ocleBusF.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll))
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return CBool(ocleBusF.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio))
    End Function

    ''' <summary>
    ''' Prints lNumeroBarcode generic barcodes: new codes when lCodiceRistampa is 0, else that code
    ''' again.
    ''' </summary>
    Public Overridable Sub StampaBarcodeGenerico(ByVal lNumeroBarcode As Integer, ByVal lCodiceRistampa As Integer)
        ocleBusF.Generico_StampaBarcodeGenerico(lNumeroBarcode, lCodiceRistampa)
    End Sub

End Class
