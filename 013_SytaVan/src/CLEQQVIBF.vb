' Drives a document viewer for categorised archive files. It works through a separately loaded
' CLEHHBUSF object for licensing, thumbnails and previews, and through a CLDQQVIBF data layer. A
' search (AggiornaRicerca or GetFiltroBase) fills oCategoria. CaricaDocumenti then turns the
' matching ids into lstListaDocumenti, and the navigation methods move through that list with
' CaricaDocumento. That method resets and then refills oDocCorrente and the position counters, so
' they always describe the document on screen. The current file can also be copied to a local
' folder and opened, with old copies purged first.
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessObject.GestoreFramework
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Generic
Public Class CLEQQVIBF
    Inherits SytaVan.CLE__BASN

    ''' <summary>
    ''' Business File helper created once by IstanziaObjInterfacciaBF; most dialog and preview
    ''' methods call it directly, so they need Init to have run first.
    ''' </summary>
    Public oCleBusF As CLEHHBUSF = Nothing
    Public oCldQQBF As CLDQQVIBF = Nothing
    Public bSdk As Boolean = False
    ''' <summary>
    ''' Filter list for the current document; ScaricaDocumento sets it back to Nothing on every
    ''' document load.
    ''' </summary>
    Public lstFiltriDocCorrente As List(Of ClsFiltroGenerico) = Nothing
    ''' <summary>
    ''' Ordered search result that the navigation methods index into; each entry pairs a category
    ''' code with a document id.
    ''' </summary>
    Public lstListaDocumenti As List(Of Utility.Documento) = Nothing
    ''' <summary>
    ''' Only read when bSdk is True: maps a category code to the document ids allowed for it, which
    ''' become an IdCampo IN filter.
    ''' </summary>
    Public dicListaDocumentiSDK As New Dictionary(Of Integer, List(Of Integer))
    Public oDocCorrente As ClsDocumento = Nothing
    Public oCategoria As ClsCategoria = Nothing
    ''' <summary>
    ''' Total entries in lstListaDocumenti and the 1-based position of the shown document;
    ''' CaricaDocumento sets both after clearing them.
    ''' </summary>
    Public iNumDocTrovati As Integer = 0
    Public iNumDocEdit As Integer = 0
    Public iIDCategoriaCorrente As Integer = 0
    ''' <summary>
    ''' Row count of the last AggiornaRicerca query made without the top limit, so it can exceed the
    ''' rows actually returned.
    ''' </summary>
    Public iFiltroNumeroRecordTrovati As Integer = 0
    Public bConsentiScaricoFileAncheNoSbc As Boolean = False
    Public bAggiornaDocSenzaRicaricareDll As Boolean = False
    Public bNascondiTastoScaricaDocumento As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean
        Dim lErr As Long
        Dim strErr As String

        ' Switching the default DAL name before the base Init makes the base create the BDQQVIBF
        ' data layer, which the cast to CLDQQVIBF below relies on.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQVIBF"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        'Istanzio Dal
        oCldQQBF = CType(ocldBase, CLDQQVIBF)
        oCldQQBF.Init(oApp)

        ' The resolver is registered before the BEHHBUSF assembly is loaded, so its dependencies
        ' can be located while it is being created.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf CLEHHBUSF.ResolveEventHandler)
        ' Order matters: the Business File object must exist before IstanziaBusinessFile calls
        ' into it.
        IstanziaObjInterfacciaBF()
        IstanziaBusinessFile()

        Return True
    End Function

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim lErr As Long
        Dim strErr As String = ""
        Dim objHandle As Object = Nothing
        Try

            ' Guards against a second instance: once created, the object is kept and this returns
            ' False.
            If Not oCleBusF Is Nothing Then Return False

            If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", objHandle, strErr, False, "", "") = False Then Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strErr & "|"))

            oCleBusF = CType(objHandle, CLEHHBUSF)
            ' Removing before adding keeps exactly one subscription of GestioneEccezioniBF, even
            ' if this code runs again on the same object.
            RemoveHandler oCleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            AddHandler oCleBusF.RemoteEvent, AddressOf GestioneEccezioniBF


            oCleBusF.Init(oApp, oScript, oCleComm, "", False, "", "")

            ' Back reference so the helper can reach this entity.
            oCleBusF.Entity = Me
            Return True
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Function

    Public Overridable Sub GestioneEccezioniBF(sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            ' Events of this type stop here; every other event is re-raised through the base so
            ' the form receives it.
            Case "IstanziaIntegrBF|"
            Case Else
                Call MyBase.ThrowRemoteEvent(e)
        End Select
    End Sub

#Region "Metodi dialogo BusinessFile"
    Public Overridable Function Init_BusinessFile() As Boolean
        Try

            ' An outdated Business File yields False without opening the viewer.
            If Not oCleBusF.IsBusinessFileAggiornato() Then
                Return False
            End If

            Call oCleBusF.Visualizzatore_BNQQVIBF()
            Return True
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Function

    Public Overridable Function Init_ModuliLicenza() As Boolean
        Try
            ' The calling form's caption is the key for the licence booking, so
            ' Release_ModuliLicenza must run while that caption is unchanged.
            If Not oCleBusF.ImpegnoModuliLicenzaUtente(oCleBusF.FormChiamante.Text) Then
                Return False
            End If
            Return True
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Function

    Public Overridable Function Release_ModuliLicenza() As Boolean
        Try
            Return oCleBusF.EliminaImpegnoModuliLicenzaUtente(oCleBusF.FormChiamante.Text)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return oCleBusF.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    'controllo della versione della dll
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return oCleBusF.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

#End Region

#Region "Gestione Schede"

    Public Overridable Sub CaricaComboCategorie(lstCategorieAmmesse As List(Of Integer), ByRef dtReturn As DataTable)
        Try
            'prendere tutte le categorie
            Dim lstTestateCategoria As List(Of TestaCategoria) = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", False, 0)
            Dim n As Integer = lstTestateCategoria.Count - 1
            Dim dt As DataTable = Nothing

            ' An empty allowed list means no restriction here; in that case a "(Nessuna)" entry
            ' with code -1 is added instead.
            If lstCategorieAmmesse.Count > 0 Then
                For t As Integer = n To 0 Step -1
                    If Not lstCategorieAmmesse.Contains(lstTestateCategoria(t).Codice.Value) Then lstTestateCategoria.Remove(lstTestateCategoria(t))
                Next
            End If

            'controlla le categorie
            Call ControlloCategorie(lstTestateCategoria, dt)

            ' The two values fill the first two columns, in the order of TestaCategoria's
            ' properties.
            If lstCategorieAmmesse.Count = 0 Then dt.Rows.Add("-1", "(Nessuna)")

            dt.AcceptChanges()

            ' A restricted list is sorted by code; an unrestricted one is sorted by description,
            ' which also places "(Nessuna)" among the other rows.
            If lstCategorieAmmesse.Count > 0 Then
                dt.DefaultView.Sort = "Codice ASC"
            Else
                dt.DefaultView.Sort = "Descrizione ASC"
            End If

            ' ToTable copies the rows in the sorted view order, so the returned table keeps that
            ' order.
            dtReturn = dt.DefaultView.ToTable()

        Catch excGen As Exception
            Call CLN__STD.GestError(excGen, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ImpostaFiltroDocumenti(iCodiceCategoria As Integer, ByRef lstFiltriDocCorrente As List(Of ClsFiltroGenerico))
        Try
            ' A new list replaces the caller's variable on each call, so filters from an earlier
            ' category never carry over.
            lstFiltriDocCorrente = New List(Of ClsFiltroGenerico)()
            Call ImpostaFiltriBase(iCodiceCategoria, lstFiltriDocCorrente)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Sub ImpostaFiltroAggiuntivoDocumenti(iCodiceCategoria As Integer, ByRef oFiltroAggiuntivo As ClsFiltroGenerico)
        Try
            ' The caller always gets a fresh filter object; it stays empty unless the SDK filter
            ' applies.
            oFiltroAggiuntivo = New ClsFiltroGenerico()
            Call ImpostaFiltriAggiuntiviBase(iCodiceCategoria, oFiltroAggiuntivo)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Sub ControlloCategorie(lstCategorie As List(Of TestaCategoria), ByRef dtReturn As DataTable)

        Try
            Dim oSecurity As New ClsSecurity(Nothing)
            Dim bNoDefaultPadre As Boolean = False
            ' The restriction runs only when the user is enabled for neither the Business File
            ' module nor the registry module; users with either right keep every category.
            If Not oSecurity.IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli.BusinessFile, bNoDefaultPadre) And Not oSecurity.IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli.ModuloAnagrafiche, bNoDefaultPadre) Then
                Dim lstCategorieAmmesse As New List(Of Integer)
                Dim ParametriModulo As ClsParametri = Nothing

                Dim _feTabDecodCollect As ClsFE_Entity_Collection
                Dim idCategoria As Integer

                ' Allowed codes are the categories mapped to FE document types, plus the
                ' attachment and notification categories when the parameters set them.
                _feTabDecodCollect = ClsFE_Entity.GetAllCollection(FE_TabellaDecodifica.FE_TipoDocumento)
                If Not _feTabDecodCollect Is Nothing AndAlso _feTabDecodCollect.Count > 0 Then
                    For Each tabDeco As ClsFE_Entity In _feTabDecodCollect
                        lstCategorieAmmesse.Add(tabDeco.CodCategoria)
                    Next
                End If

                ParametriModulo = ClsParametri.GetRecordParametri()

                If ParametriModulo.idCategoriaAllegati.HasValue Then
                    lstCategorieAmmesse.Add(ParametriModulo.idCategoriaAllegati.Value)
                End If

                If ParametriModulo.idCategoriaNotifiche.HasValue Then
                    lstCategorieAmmesse.Add(ParametriModulo.idCategoriaNotifiche.Value)
                End If
                'elimina le categorie non ammesse
                idCategoria = 0
                ' Scanned backwards so that Remove does not skip the element that follows a
                ' deleted one.
                For k As Integer = lstCategorie.Count - 1 To 0 Step -1
                    idCategoria = lstCategorie.Item(k).Codice.Value
                    If Not lstCategorieAmmesse.Contains(idCategoria) Then lstCategorie.Remove(lstCategorie.Item(k))
                Next
            End If
            dtReturn = ConvertObjectToDataTable(Of TestaCategoria)(lstCategorie)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Sub CaricaPrimoDocumentoCategoria(iCodCategoria As Integer)
        Try

            ' Runs only when there is a result list and a current document; the True flag is
            ' passed to GetIndexPrimo, unlike the navigation methods, which pass False.
            If Not lstListaDocumenti Is Nothing Then
                Dim idDocumento As Integer = 0

                If Not oDocCorrente Is Nothing Then
                    If oDocCorrente.IdDocumento.HasValue Then idDocumento = Convert.ToInt32(oDocCorrente.IdDocumento.Value)

                    Dim index As Integer = ClsFunzioni.GetIndexPrimo(lstListaDocumenti, iCodCategoria, idDocumento, True)

                    ' A negative index means no match, and the current document stays as it was.
                    If index > -1 Then
                        Call CaricaDocumento(lstListaDocumenti(index).idCategoria, lstListaDocumenti(index).idDocumento, index)
                    End If

                End If
            End If

        Catch excGen As Exception
            Call CLN__STD.GestError(excGen, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub CaricaDocumenti(lstFiltri As List(Of ClsFiltroGenerico), indexDoc As Integer?)
        Try

            Dim iNumDocTrovati As Integer = 0
            Dim iIndexDocumento As Integer = -1

            If Not indexDoc Is Nothing Then iIndexDocumento = indexDoc.Value

            lstListaDocumenti = New List(Of Utility.Documento)()
            ' Needs oCategoria to be set beforehand by AggiornaRicerca or GetFiltroBase; each
            ' returned id becomes an entry tagged with that category code.
            Dim lst As List(Of Integer) = ClsDocumento.GetListaDocumenti(Convert.ToInt32(oCategoria.TestataCAT.Codice), lstFiltri)
            Dim oDocumento As Utility.Documento

            If (Not lst Is Nothing) AndAlso lst.Count > 0 Then
                For i As Integer = 0 To lst.Count - 1
                    oDocumento = New Utility.Documento()
                    oDocumento.idDocumento = lst.Item(i)
                    oDocumento.idCategoria = oCategoria.TestataCAT.Codice.Value
                    lstListaDocumenti.Add(oDocumento)
                    oDocumento = Nothing
                Next
            Else
                ' An empty or missing result leaves lstListaDocumenti empty and sends the message
                ' to the form as a remote event.
                Dim e As New NTSEventArgs("", String.Format("Non ci sono documenti da visualizzare per la categoria '{0}' selezionata", oCategoria.TestataCAT.Descrizione))
                MyBase.ThrowRemoteEvent(e)
            End If


        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Sub CaricaDocumento(iIDCategoria As Integer, iIDDocumento As Integer, iIndex As Integer)
        Try
            ' Clears the current document, counters and filters first, so a failed lookup leaves
            ' no stale document behind.
            ScaricaDocumento()
            oDocCorrente = New ClsDocumento(Nothing)
            oDocCorrente = ClsDocumento.GetDocumentoById(iIDCategoria, iIDDocumento)

            If Not lstListaDocumenti Is Nothing Then
                iNumDocTrovati = lstListaDocumenti.Count
                If iIndex > -1 Then
                    ' Converts the 0-based list index to the 1-based position shown to the user,
                    ' e.g. index 4 gives 5; a negative index leaves the position at 0.
                    iNumDocEdit = iIndex + 1
                End If
            End If

            If Not oDocCorrente Is Nothing Then

                ' Reads the file content into the document object from its full path.
                oDocCorrente.LoadStreamFromfile(oDocCorrente.PathCompletoFile, True)

            End If
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Sub ScaricaDocumento()
        Try
            oDocCorrente = Nothing
            iNumDocTrovati = 0
            iNumDocEdit = 0
            lstFiltriDocCorrente = Nothing
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Sub VisualizzaDati(lstValoriCorpo As List(Of ValoriCorpoDocumento), iIDCategoria As Integer)
        Try

            ' Only records the category; the body values are not used here.
            iIDCategoriaCorrente = iIDCategoria

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Function GeneraThumbnail(stream As IO.Stream, strEstensioneFile As String, iNumPagPdf As Short, iMaxWidth As Integer, iMaxHeight As Integer, ByRef iTotPagine As Integer) As IO.Stream
        Dim strErr As String = ""
        Dim streamRet As IO.Stream = Nothing

        Try

            ' The helper writes its result to streamRet; if it throws, Nothing is returned.
            Call oCleBusF.GeneraThumbnail(stream, streamRet, strEstensioneFile, iNumPagPdf, iMaxWidth, iMaxHeight, iTotPagine, strErr)

            Return streamRet

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

        Return streamRet
    End Function

    Public Overridable Function GeneraAnteprimaDocumento(stream As Stream, strEstensioneFile As String) As Stream
        Dim strErr As String = ""
        Dim streamRet As IO.Stream = Nothing

        Try

            Call oCleBusF.GeneraAnteprimaDocumento(stream, streamRet, strEstensioneFile, strErr)

            Return streamRet

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

        Return streamRet

    End Function

    Public Overridable Function GeneraThumbDocNonVisualizzabile(strEstensioneFile As String, iMaxWidth As Integer, iMaxHeight As Integer) As Stream
        Dim strErr As String = ""
        Dim streamRet As IO.Stream = Nothing

        Try

            Call oCleBusF.GeneraThumbDocNonVisualizzabile(streamRet, strEstensioneFile, iMaxWidth, iMaxHeight, strErr)

            Return streamRet

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

        Return streamRet

    End Function

    Public Overridable Function GetNomeControllo(corpoCategoria As CorpoCategoria, ByRef strNomeControllo As String) As Boolean
        Try

            ' A key field with a non-zero field code becomes a combo; text, numeric and "V" types
            ' become text boxes; "D" becomes a date control. For any other type the output is left
            ' untouched, yet the function still returns True.
            If Convert.ToInt32(corpoCategoria.CodCampo) <> 0 And corpoCategoria.ChiavePrimaria Then
                strNomeControllo = GetNome("cmb", corpoCategoria)
            ElseIf corpoCategoria.Tipo.Equals("A") Or corpoCategoria.Tipo.Equals("N") Or corpoCategoria.Tipo.Equals("V") Then
                strNomeControllo = GetNome("txt", corpoCategoria)
            ElseIf corpoCategoria.Tipo.Equals("D") Then
                strNomeControllo = GetNome("dt", corpoCategoria)
            End If
            Return True
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Function

    Public Overridable Function GetNome(prefisso As String, corpoCategoria As CorpoCategoria) As String

        Try
            ' Only these prefixes produce a name, e.g. "txt" with category 5 and field 3 gives
            ' "txt5_3"; any other prefix gives an empty string.
            If prefisso.Equals("txt") Or prefisso.Equals("btn") Or prefisso.Equals("cmb") Or prefisso.Equals("dt") Or prefisso.Equals("lbl") Then
                Return prefisso & corpoCategoria.CodCategoria.ToString & "_" & corpoCategoria.NumCampo.ToString
            End If

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
        Return String.Empty

    End Function

    Public Overridable Function GetNomeFiltro(prefisso As String, corpoCategoria As CorpoCategoria) As String
        Return GetNomeFiltro(prefisso, corpoCategoria, False)
    End Function

    Public Overridable Function GetNomeFiltro(prefisso As String, corpoCategoria As CorpoCategoria, Busweb As Boolean) As String
        Try
            If Busweb Then
                ' For Busweb, "!", "." and spaces become "_". E.g. prefix "flt", table 2, name
                ' "Data Doc.", category 5, field 7 gives "flt_2_Data_Doc__5_7".
                Return (prefisso & "_" & corpoCategoria.CodTabella.ToString() & "_" & corpoCategoria.Nome & "_" & corpoCategoria.CodCategoria.ToString() & "_" & corpoCategoria.CodCampo.ToString()).Replace("!", "_").Replace(".", "_").Replace(" ", "_")
            Else
                Return prefisso & "_" & corpoCategoria.CodTabella.ToString() & "_" & corpoCategoria.Nome & "_" & corpoCategoria.CodCategoria.ToString() & "_" & corpoCategoria.CodCampo.ToString()
            End If
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
        Return String.Empty
    End Function

    Public Overridable Function GetNomeFiltro(prefisso As String, corpoTabella As CorpoTabellaBase) As String

        Try
            ' This overload uses the category description instead of its code in the fourth
            ' segment and never replaces characters.
            Return prefisso & "_" & corpoTabella.CodTabella.ToString() & "_" & corpoTabella.Nome & "_" & corpoTabella.DescrizioneCategoria & "_" & corpoTabella.CodCampo.ToString()
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
        Return String.Empty

    End Function

    Public Overridable Function GetLunghezzaLabel(ByVal descrizione As String, ByVal maxConsentito As Integer) As Integer
        Dim lunghezzaMax As Integer

        Try

            ' The width is 10 per character. A positive maximum caps it, so 12 characters with a
            ' maximum of 80 give 80. With no maximum, anything over 100 becomes 150: 12 characters
            ' give 150, 8 give 80.
            lunghezzaMax = descrizione.Length * 10

            If maxConsentito > 0 Then
                If lunghezzaMax > maxConsentito Then
                    lunghezzaMax = maxConsentito
                End If
            Else
                If lunghezzaMax > 100 Then
                    lunghezzaMax = 150
                End If
            End If

            Return lunghezzaMax
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Function
    Public Overridable Function GetTopGriglia() As Integer
        Dim TopNumRecord As Integer

        Try
            TopNumRecord = 0
            ' Returns 0 when the parameter is unset or its text does not parse as an integer.
            If ClsParametri.GetTopGriglia().HasValue Then
                Integer.TryParse(ClsParametri.GetTopGriglia().Value.ToString, TopNumRecord)
            End If
            Return TopNumRecord
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Function

    Public Overridable Sub VisualizzaDocPrecedente()

        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            ' The current document's position is looked up in the list; the index found is passed
            ' on so the position counter follows the navigation.
            Dim i As Integer = ClsFunzioni.GetIndexPrecedente(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            Call CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)

        End If

    End Sub

    Public Overridable Sub VisualizzaDocSuccessivo()

        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = ClsFunzioni.GetIndexSuccessivo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            Call CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)

        End If

    End Sub

    Public Overridable Sub VisualizzaPrimoDoc()

        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = ClsFunzioni.GetIndexPrimo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            Call CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)

        End If

    End Sub

    Public Overridable Sub VisualizzaUltimoDoc()

        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = ClsFunzioni.GetIndexUltimo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            Call CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)
        End If

    End Sub

    Public Overridable Sub VisualizzaDocFiltrato(iIDDocumento As Integer)
        If Not lstListaDocumenti Is Nothing And iIDDocumento <> 0 AndAlso lstListaDocumenti.Count > 0 Then
            ' The lookup uses the current search category, not the category of the current
            ' document, so it needs oCategoria to be set.
            Dim i As Integer = ClsFunzioni.GetIndex(lstListaDocumenti, Convert.ToInt32(oCategoria.TestataCAT.Codice), iIDDocumento)
            Call CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)
        End If
    End Sub


    Public Overridable Overloads Sub VisualizzaDocDaText(ByVal iValoreEd As String)
        Dim iEd As Integer = 0

        ' Text that is not a number is ignored. The value is a 1-based position, clamped to the
        ' ends: "0" goes to the first document, and a value equal to or above the count goes to
        ' the last.
        If Integer.TryParse(iValoreEd, iEd) Then

            If iEd <= 0 Then
                Call VisualizzaPrimoDoc()
                Exit Sub
            End If

            If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing Then

                If iEd >= lstListaDocumenti.Count Then
                    Call VisualizzaUltimoDoc()
                    Exit Sub
                End If

                ' A position inside the range loads the entry at that position minus one; e.g. "3"
                ' in a list of 10 loads index 2, and the shown position becomes 3.
                Call CaricaDocumento(lstListaDocumenti(iEd - 1).idCategoria, lstListaDocumenti(iEd - 1).idDocumento, iEd - 1)

            End If

        End If

    End Sub

    Public Overridable Sub IstanziaBusinessFile()
        Try
            Call oCleBusF.Visualizzatore_BNQQVIBF()
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Sub AggiornaRicerca(iIDCategoria As Integer, lstFiltriImpostati As List(Of ClsFiltroGenerico), lstFiltriBase As List(Of ClsFiltroGenerico), lstElencoCampi As List(Of String), IsVisualizzaVersioni As Boolean, IsFiltraFirmati As Boolean, IsFiltraNonFirmati As Boolean, iTopRecord As Integer, ByRef dtReturn As DataTable)
        Try

            ' A new category object per search, so fields from a previous category cannot leak
            ' into this one.
            oCategoria = New ClsCategoria(Me)

            iFiltroNumeroRecordTrovati = 0


            oCategoria.ValorizzaClasseCategoriaByCodice(iIDCategoria)

            'aggiunti filtri base
            For Each filtro As ClsFiltroGenerico In lstFiltriBase
                lstFiltriImpostati.Add(filtro)
            Next

            Dim filtroTipoDoc As ClsFiltroGenerico = New ClsFiltroGenerico()

            ' When the category has a field named "Ultima Revisione", only rows where it is "S"
            ' are searched; a category without it searches every row, as GetFiltroBase does.
            Dim corpoUltimaRevisione = oCategoria.CorpoCAT.Find(Function(c) c.Nome = "Ultima Revisione")


            If Not corpoUltimaRevisione Is Nothing Then
                filtroTipoDoc.NomeFiltro = corpoUltimaRevisione.Nome
                filtroTipoDoc.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpoUltimaRevisione.Tipo)
                filtroTipoDoc.Operatore = "="
                filtroTipoDoc.Valore = "S"

                lstFiltriImpostati.Add(filtroTipoDoc)
            End If

            Dim strElencoCampi As String

            strElencoCampi = String.Join(",", lstElencoCampi.ToArray())

            ' This first query, with 0 as its top value, is used only to fill
            ' iFiltroNumeroRecordTrovati.
            dtReturn = oCategoria.GetRecordCategoria(False, 0, lstFiltriImpostati, " AND ", Nothing, strElencoCampi)


            If Not dtReturn Is Nothing Then
                iFiltroNumeroRecordTrovati = dtReturn.Rows.Count
            End If

            ' The second query, with the caller's top value, gives the table that is returned.
            dtReturn = oCategoria.GetRecordCategoria(False, iTopRecord, lstFiltriImpostati, " AND ", Nothing, strElencoCampi)




        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Function CaricaComboFiltri(strTipo As String) As DataTable
        Dim dtReturn As New DataTable("Filtro")
        Try

            dtReturn.Columns.Add("cod", Type.GetType("System.String"))
            dtReturn.Columns.Add("val", Type.GetType("System.String"))


            ' Operators depend on the field type letter, compared after trimming and upper-casing:
            ' "A" gets text operators, "D" gets comparison operators with a blank first row, and
            ' every other type gets the same list without that leading blank.
            If strTipo.Trim.ToUpper = "A" Then
                dtReturn.Rows.Add("=", "=")
                dtReturn.Rows.Add("<>", "<>")
                dtReturn.Rows.Add("contiene", "contiene")
                dtReturn.Rows.Add("non contiene", "non contiene")
                dtReturn.Rows.Add("inizia per", "inizia per")
                dtReturn.Rows.Add("finisce per", "finisce per")
                dtReturn.Rows.Add("", "")
            ElseIf strTipo.Trim.ToUpper = "D" Then

                dtReturn.Rows.Add("", "")
                dtReturn.Rows.Add("=", "=")
                dtReturn.Rows.Add("<", "<")
                dtReturn.Rows.Add("<=", "<=")
                dtReturn.Rows.Add(">", ">")
                dtReturn.Rows.Add(">=", ">=")
                dtReturn.Rows.Add("<>", "<>")
                dtReturn.Rows.Add("da", "da")
                dtReturn.Rows.Add("", "")

            Else
                dtReturn.Rows.Add("=", "=")
                dtReturn.Rows.Add("<", "<")
                dtReturn.Rows.Add("<=", "<=")
                dtReturn.Rows.Add(">", ">")
                dtReturn.Rows.Add(">=", ">=")
                dtReturn.Rows.Add("<>", "<>")
                dtReturn.Rows.Add("da", "da")
                dtReturn.Rows.Add("", "")

            End If

            dtReturn.AcceptChanges()

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
        Return dtReturn
    End Function

    Public Overridable Function CaricaComboFiltriA() As DataTable
        Dim dtReturn As New DataTable("Filtro")
        Try

            dtReturn.Columns.Add("cod", Type.GetType("System.String"))
            dtReturn.Columns.Add("val", Type.GetType("System.String"))
            ' A single-row list holding only "a".
            dtReturn.Rows.Add("a", "a")

            dtReturn.AcceptChanges()

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
        Return dtReturn
    End Function

    Public Overridable Sub CaricaDocumento(iIDCategoria As Integer)
        Try
            ' Loads document id 0 at index 0, so the shown position becomes 1.
            CaricaDocumento(iIDCategoria, 0, 0)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Public Overridable Function GetValoreParametro_FiltroDocumentiLarghezzatext(ByRef strValore As String) As Boolean

        Try

            ' The value is looked up per company and per login; strValore receives it by
            ' reference.
            Return ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FILTRO_DOCUMENTI_LARGHEZZA_TEXT, ClsFramework.CodiceDitta, ClsFramework.Login, strValore)

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Subfolder of the application's AscDir where copies of opened files are kept.
    ''' </summary>
    Public Const SOTTOCARTELLA_CARTELLA_FILE_SCARICATI As String = "bf_vibf"
    Public Overridable Sub ScaricaEApriFile()

        Try

            ' Without a loaded document, the user is told through a remote event and nothing is
            ' copied.
            If oDocCorrente Is Nothing Then
                Dim er As New NTSEventArgs("", "Nessun file attualmente caricato nel visualizzatore")
                MyBase.ThrowRemoteEvent(er)

                Exit Sub
            End If

            Dim strPathCartellaSalvataggio As String = Path.Combine(oApp.AscDir, SOTTOCARTELLA_CARTELLA_FILE_SCARICATI)

            If Not Directory.Exists(strPathCartellaSalvataggio) Then
                Directory.CreateDirectory(strPathCartellaSalvataggio)
            End If

            ' Old copies are purged before the new copy is written, so the copy just made is never
            ' removed by that purge.
            CancellazioneFileObsoleti()

            Dim pathFileScaricato As String = Path.Combine(strPathCartellaSalvataggio, Path.GetFileName(oDocCorrente.PathCompletoFile))

            Try
                ' The copy overwrites a file of the same name; if that file is locked, the copy
                ' fails and the user gets a message instead of the file opening.
                File.Copy(oDocCorrente.PathCompletoFile, pathFileScaricato, True)
            Catch excGen As Exception
                Dim er As New NTSEventArgs("", "Non è stato possibile creare il file " & pathFileScaricato & ", forse file già esistente ed in uso")
                MyBase.ThrowRemoteEvent(er)
                Exit Sub
            End Try

            ' The shell opens the copy with the program associated with its extension.
            Process.Start(pathFileScaricato)
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

    End Sub

    Public Overridable Sub CancellazioneFileObsoleti()

        Try
            ' Age limit in days from the company setting, defaulting to 1.
            Dim ggMaxFileScaricati As Integer = CLN__STD.NTSCInt(ocldBase.GetSettingBusDitt(strDittaCorrente, "BSHHQQVIBF", "OPZIONI", ".", "ggMaxFileScaricati", " ", " ", "1"))

            ' Subfolders are included. A file is deleted when its creation day is earlier than
            ' today minus the limit: with 1, a file from two days ago goes and one from yesterday
            ' stays.
            Dim files = Directory.GetFiles(Path.Combine(oApp.AscDir, SOTTOCARTELLA_CARTELLA_FILE_SCARICATI), "*.*", SearchOption.AllDirectories).Where(Function(x) (New FileInfo(x)).CreationTime.Date < Date.Today.AddDays(ggMaxFileScaricati * -1)).ToList()
            For Each f In files
                CancellaFile(f)
            Next
        Catch

        End Try

    End Sub

    Public Overridable Sub CancellaFile(pathFile As String)
        Try

            File.Delete(pathFile)

        Catch
        End Try
    End Sub
    Private Function ConvertObjectToDataTable(Of T)(data As IList(Of T)) As DataTable
        Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(T))
        Dim dt As New DataTable()
        Dim values As Object()

        Try

            For i As Integer = 0 To properties.Count - 1
                Dim [property] As PropertyDescriptor = properties(i)
                ' Nullable Int32 properties become plain Int32 columns, because a DataTable column
                ' cannot take a Nullable type.
                If [property].PropertyType.ToString.Contains("Nullable") AndAlso [property].PropertyType.ToString.Contains("Int32") Then
                    dt.Columns.Add([property].Name, Type.GetType("System.Int32"))
                Else
                    dt.Columns.Add([property].Name, [property].PropertyType)
                End If
            Next

            ' One value array is reused for every row; Rows.Add copies its contents into the new
            ' row, so reuse is harmless.
            values = New Object(properties.Count - 1) {}

            For Each item As T In data
                For i As Integer = 0 To values.Length - 1
                    values(i) = properties(i).GetValue(item)
                Next

                dt.Rows.Add(values)
            Next


        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try

        Return dt
    End Function

#End Region

#Region "METODI PRIVATI"

    Private Sub ImpostaFiltriBase(iCodiceCategoria As Integer, ByRef lstFiltri As List(Of ClsFiltroGenerico))

        Try

            ' Filters are added to the list passed in, so the caller must supply an existing list.
            Call GetFiltroBase(iCodiceCategoria, lstFiltri)

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Sub ImpostaFiltriAggiuntiviBase(iCodiceCategoria As Integer, ByRef oFiltroAggiuntivo As ClsFiltroGenerico)

        Try

            Call GetFiltroAggiuntivoBase(iCodiceCategoria, oFiltroAggiuntivo)

        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Sub GetFiltroBase(iCodiceCategoria As Integer, ByRef lstFiltri As List(Of ClsFiltroGenerico))

        Try

            ' Creates the category object only when absent; a category from an earlier search is
            ' reloaded with the new code.
            If oCategoria Is Nothing Then oCategoria = New ClsCategoria(Me)

            If (oCategoria.ValorizzaClasseCategoriaByCodice(iCodiceCategoria)) Then

                ' The company filter is always first, so a search never returns another company's
                ' rows.
                Dim filtroPerDitta As New ClsFiltroGenerico()
                filtroPerDitta.NomeFiltro = "CodiceDitta"
                filtroPerDitta.Operatore = "="
                filtroPerDitta.Valore = ClsFramework.CodiceDitta
                filtroPerDitta.Tipo = Utility.Tipo.GetTipoGenericByLettera("A")
                lstFiltri.Add(filtroPerDitta)

                Dim filtroTipoDoc As New ClsFiltroGenerico()
                Dim corpoUltimaRevisione As New CorpoCategoria()

                ' A category without a field named "Ultima Revisione" gets no revision filter.
                corpoUltimaRevisione = oCategoria.CorpoCAT.Find(AddressOf CampoUltimaRevisione)
                If Not corpoUltimaRevisione Is Nothing Then
                    filtroTipoDoc.NomeFiltro = corpoUltimaRevisione.Nome
                    filtroTipoDoc.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpoUltimaRevisione.Tipo)
                    filtroTipoDoc.Operatore = "="
                    filtroTipoDoc.Valore = "S"

                    lstFiltri.Add(filtroTipoDoc)
                End If

                'FILTRO IDCAMPO IN (...)
                If bSdk And Not dicListaDocumentiSDK Is Nothing Then
                    Dim ListCampi As List(Of String)

                    ' A category code missing from the dictionary throws here; the error goes to
                    ' GestErr, and the filters added before it stay in the list.
                    ListCampi = dicListaDocumentiSDK(iCodiceCategoria).ConvertAll(New Converter(Of Integer, String)(AddressOf ConvertiList))
                    ' Ids are joined into a bracketed list, e.g. ids 12 and 40 give "(12 , 40)",
                    ' used with the IN operator.
                    Dim strValori As String = "(" & String.Join(" , ", ListCampi.ToArray) & ")"

                    Dim filtroIDFile As New ClsFiltroGenerico()
                    filtroIDFile.NomeFiltro = "IdCampo"
                    filtroIDFile.Operatore = " IN "
                    filtroIDFile.Valore = strValori
                    filtroIDFile.Tipo = Utility.Tipo.GetTipoGenericByLettera("N")

                    lstFiltri.Add(filtroIDFile)
                End If
            End If
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Sub GetFiltroAggiuntivoBase(iCodiceCategoria As Integer, ByRef oFiltro As ClsFiltroGenerico)

        Try
            'FILTRO IDCAMPO IN (...)
            'Il filtro viene aggiunto qui perchè è dipendente in categoria
            If iCodiceCategoria <> 0 Then
                If bSdk And Not dicListaDocumentiSDK Is Nothing Then
                    Dim ListCampi As List(Of String)

                    ListCampi = dicListaDocumentiSDK(iCodiceCategoria).ConvertAll(New Converter(Of Integer, String)(AddressOf ConvertiList))
                    Dim strValori As String = "(" & String.Join(" , ", ListCampi.ToArray) & ")"

                    Dim filtroIDFile As New ClsFiltroGenerico()
                    filtroIDFile.NomeFiltro = "IdCampo"
                    filtroIDFile.Operatore = " IN "
                    filtroIDFile.Valore = strValori
                    filtroIDFile.Tipo = Utility.Tipo.GetTipoGenericByLettera("N")

                    oFiltro = filtroIDFile
                End If
            End If
        Catch excGen As Exception
            Call CLN__STD.GestErr(excGen, Me, "")
        End Try
    End Sub

    Private Function CampoUltimaRevisione(c As CorpoCategoria) As Boolean
        Return c.Nome = "Ultima Revisione"
    End Function

    Private Function ConvertiList(ByVal I As Integer) As String
        Return Convert.ToString(I)
    End Function

#End Region

End Class
