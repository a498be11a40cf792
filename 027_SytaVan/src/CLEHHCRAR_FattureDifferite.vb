' Builds, for several kinds of business record, the list of key descriptors that identify a record
' and the records linked to it. Each descriptor names a gestionale table, says whether it is the
' principal record, may carry a ForzaRicerca flag, and holds field-name/value pairs as strings,
' always starting with AziendaBusiness and codditt. Every function replaces the ByRef list with a
' new one, adds the principal entry first when it adds anything, then the linked entries in a
' fixed order, and returns True. The functions share no state, so they can be called in any order.
' Integer inputs and DataRow values become strings through VB implicit conversion as they are
' added to the dictionaries.
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHCRAR

    ''' <summary>
    ''' Builds the save keys for a deferred invoice: the document head, then customer, leads,
    ''' articles, job orders, cost centres and, when given, the accounting entry, in that order.
    ''' Example: ltLeads {0, 12, 12}, three article rows, job-order rows {0, 7}, no centres and
    ''' numRegPN 0 give 1 + 1 + 2 + 3 + 1 = 8 entries.
    ''' </summary>
    Public Shared Function FattDiff_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                                 ByVal numero As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable, ByVal dtDistinctCommesse As DataTable, _
                                 ByVal dtDistinctCentri As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, _
                                 ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, _
                                 ByVal bForzaViewDocLeads As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Shared loop variable for the three DataTable loops below.
        Dim _row As DataRow = Nothing

        ' Any list the caller passed in is discarded, not appended to, so the result holds only
        ' this call's entries.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio = Nothing

        ' Principal entry: the warehouse document head, keyed by type, year, series and number
        ' exactly as passed.
        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "testmag"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("tm_tipork", tipork)
        objInfoSalv.ListCampiValore.Add("tm_anno", anno)
        objInfoSalv.ListCampiValore.Add("tm_serie", serie)
        objInfoSalv.ListCampiValore.Add("tm_numdoc", numero)
        listaInformazioniSalvataggio.Add(objInfoSalv)

        ' The customer/supplier entry is added unconditionally, even when contoCliForn is 0,
        ' unlike CRM_Offerte_CreazioneChiaviSalvataggio, which requires a positive account.
        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = False
        objInfoSalv.ForzaRicerca = bForzaViewDocCliente
        objInfoSalv.TabellaGestionale = "anagra"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(objInfoSalv)
        ' A Nothing list adds no lead entries, and codes of zero or below are skipped. Duplicates
        ' are not removed: {12, 12} yields two identical leads entries.
        If Not ltLeads Is Nothing Then
            For Each rigo As Integer In ltLeads
                If rigo > 0 Then
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.ForzaRicerca = bForzaViewDocLeads
                    objInfoSalv.TabellaGestionale = "leads"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("le_codlead", rigo)
                    listaInformazioniSalvataggio.Add(objInfoSalv)
                End If
            Next
        End If

        ' Every article row is added with no filter, and only the first column is read. Distinct
        ' values are up to the caller, since a repeated code gives a repeated entry.
        If Not dtDistinctArticoli Is Nothing Then
            For Each _row In dtDistinctArticoli.Rows
                objInfoSalv = New Utility.ClsInfoSalvataggio
                objInfoSalv.bPrincipale = False
                objInfoSalv.ForzaRicerca = bForzaViewDocArticoli
                objInfoSalv.TabellaGestionale = "artico"
                objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                objInfoSalv.ListCampiValore.Add("codditt", codditt)
                ' _row(0) is an Object and is converted to String implicitly when it is stored in
                ' the dictionary.
                objInfoSalv.ListCampiValore.Add("ar_codart", _row(0))
                listaInformazioniSalvataggio.Add(objInfoSalv)
            Next
        End If

        If Not dtDistinctCommesse Is Nothing Then
            For Each _row In dtDistinctCommesse.Rows
                ' CInt must succeed on the first column, so each value must be numeric. A value of
                ' 0 is treated as "no job order" and skipped: rows {0, 7} add one entry, for 7.
                If CInt(_row(0)) <> 0 Then
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.ForzaRicerca = bForzaViewDocCommesse
                    objInfoSalv.TabellaGestionale = "commess"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("co_comme", _row(0))
                    listaInformazioniSalvataggio.Add(objInfoSalv)
                End If
            Next
        End If

        If Not dtDistinctCentri Is Nothing Then
            For Each _row In dtDistinctCentri.Rows
                ' Same rule as for job orders: the first column must convert to an integer, and
                ' zero rows are skipped.
                If CInt(_row(0)) <> 0 Then
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.ForzaRicerca = bForzaViewDocCentri
                    objInfoSalv.TabellaGestionale = "tabcena"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("tb_codcena", _row(0))
                    listaInformazioniSalvataggio.Add(objInfoSalv)
                End If
            Next
        End If

        ' Any non-zero number adds the accounting entry, negative ones included. The attachment
        ' builder below instead requires numRegPN > 0.
        If numRegPN <> 0 Then
            objInfoSalv = New Utility.ClsInfoSalvataggio
            objInfoSalv.bPrincipale = False
            objInfoSalv.TabellaGestionale = "prinot"
            objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objInfoSalv.ListCampiValore.Add("codditt", codditt)
            ' The date is keyed as zero-padded day, month and four-digit year. The "/" in a .NET
            ' custom format is emitted as the current culture's date separator.
            objInfoSalv.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
            objInfoSalv.ListCampiValore.Add("pn_numreg", CStr(numRegPN))
            listaInformazioniSalvataggio.Add(objInfoSalv)
        End If

        ' The result is always True. Callers get the keys through the ByRef list.
        Return True
    End Function

    ''' <summary>
    ''' Builds the attachment keys for a deferred invoice. For the listed document types it adds the
    ''' invoice head, then a head and movements entry per delivery-note row, a head and line entry
    ''' per order row, the accounting entry and the electronic-invoice entry. Example: 2 DDT rows, 1
    ''' order row, numRegPN 5 and a non-blank file name give 1 + 4 + 2 + 1 + 1 = 9 entries.
    ''' </summary>
    Public Shared Function FattDiff_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                                 ByVal numero As Integer, ByVal dtDDT As DataTable, ByVal dtOrdini As DataTable, _
                                 ByVal numRegPN As Integer, ByVal dataRegPN As Date, _
                                 ByVal nomeFattElettr As String, ByVal idSdi As String, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        ' The caller's list is replaced, so a non-matching type still returns an empty,
        ' non-Nothing list.
        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio
        '*****************************************
        'Fatture Differite attachment
        '*****************************************
        Select Case tipork.ToUpper
            ' The match runs on tipork.ToUpper, so a lowercase type matches too, but the keys
            ' below store tipork as passed, not uppercased. Any other value skips every block, and
            ' the method still returns True. tipork must not be Nothing, since ToUpper is called
            ' on it.
            Case "D", "K", "P", "£", "("
                objInfoSalv = New Utility.ClsInfoSalvataggio
                objInfoSalv.bPrincipale = True
                objInfoSalv.TabellaGestionale = "testmag"
                objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                objInfoSalv.ListCampiValore.Add("codditt", codditt)
                objInfoSalv.ListCampiValore.Add("tm_tipork", tipork)
                objInfoSalv.ListCampiValore.Add("tm_anno", anno)
                objInfoSalv.ListCampiValore.Add("tm_serie", serie)
                objInfoSalv.ListCampiValore.Add("tm_numdoc", numero)
                listaInformazioniFascicolazione.Add(objInfoSalv)

                ' dtDDT is read without a Nothing check, so it must be supplied whenever the type
                ' matches. Each row must expose tm_tipork, tm_anno, tm_serie and tm_numdoc.
                For i As Integer = 0 To dtDDT.Rows.Count - 1
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.TabellaGestionale = "testmag"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("tm_tipork", dtDDT.Rows(i)("tm_tipork"))
                    objInfoSalv.ListCampiValore.Add("tm_anno", dtDDT.Rows(i)("tm_anno"))
                    objInfoSalv.ListCampiValore.Add("tm_serie", dtDDT.Rows(i)("tm_serie"))
                    objInfoSalv.ListCampiValore.Add("tm_numdoc", dtDDT.Rows(i)("tm_numdoc"))
                    listaInformazioniFascicolazione.Add(objInfoSalv)
                    ' The movements entry reuses the same four tm_* row values under mm_* field
                    ' names. Unlike the movord entry, it carries no line field.
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.TabellaGestionale = "movmag"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("mm_tipork", dtDDT.Rows(i)("tm_tipork"))
                    objInfoSalv.ListCampiValore.Add("mm_anno", dtDDT.Rows(i)("tm_anno"))
                    objInfoSalv.ListCampiValore.Add("mm_serie", dtDDT.Rows(i)("tm_serie"))
                    objInfoSalv.ListCampiValore.Add("mm_numdoc", dtDDT.Rows(i)("tm_numdoc"))
                    listaInformazioniFascicolazione.Add(objInfoSalv)
                Next

                '*****************************************
                'Ordini attachment
                '*****************************************
                If Not dtOrdini Is Nothing Then
                    ' Orders are optional. Each row adds a testord head and a movord line entry,
                    ' and a testord entry is added for every row, even when several rows point to
                    ' lines of the same order. The company code comes from the row's codditt
                    ' column, not from the codditt parameter.
                    For i As Integer = 0 To dtOrdini.Rows.Count - 1
                        objInfoSalv = New Utility.ClsInfoSalvataggio
                        objInfoSalv.bPrincipale = False
                        objInfoSalv.TabellaGestionale = "testord"
                        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        objInfoSalv.ListCampiValore.Add("codditt", dtOrdini.Rows(i)("codditt"))
                        ' The order key is read from the mm_or* link columns and stored under the
                        ' td_* names of the order table.
                        objInfoSalv.ListCampiValore.Add("td_tipork", dtOrdini.Rows(i)("mm_ortipo"))
                        objInfoSalv.ListCampiValore.Add("td_anno", dtOrdini.Rows(i)("mm_oranno"))
                        objInfoSalv.ListCampiValore.Add("td_serie", dtOrdini.Rows(i)("mm_orserie"))
                        objInfoSalv.ListCampiValore.Add("td_numord", dtOrdini.Rows(i)("mm_ornum"))
                        listaInformazioniFascicolazione.Add(objInfoSalv)
                        objInfoSalv = New Utility.ClsInfoSalvataggio
                        objInfoSalv.bPrincipale = False
                        objInfoSalv.TabellaGestionale = "movord"
                        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        objInfoSalv.ListCampiValore.Add("codditt", dtOrdini.Rows(i)("codditt"))
                        objInfoSalv.ListCampiValore.Add("mo_tipork", dtOrdini.Rows(i)("mm_ortipo"))
                        objInfoSalv.ListCampiValore.Add("mo_anno", dtOrdini.Rows(i)("mm_oranno"))
                        objInfoSalv.ListCampiValore.Add("mo_serie", dtOrdini.Rows(i)("mm_orserie"))
                        objInfoSalv.ListCampiValore.Add("mo_numord", dtOrdini.Rows(i)("mm_ornum"))
                        ' Only the movord entry carries the line number, mm_orriga, so it
                        ' identifies a single order line.
                        objInfoSalv.ListCampiValore.Add("mo_riga", dtOrdini.Rows(i)("mm_orriga"))
                        listaInformazioniFascicolazione.Add(objInfoSalv)
                    Next
                End If


                '*****************************************
                'Registrazione contabile attachment 
                '*****************************************
                If numRegPN > 0 Then
                    ' Only a positive registration number adds this entry, with the same date
                    ' format as the save keys.
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.TabellaGestionale = "prinot"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
                    objInfoSalv.ListCampiValore.Add("pn_numreg", numRegPN)
                    listaInformazioniFascicolazione.Add(objInfoSalv)
                End If
                '*******************************************
                'Associazione fattura elettronica/pdf
                '*******************************************
                If nomeFattElettr.Trim <> "" Then
                    ' nomeFattElettr must not be Nothing, because Trim is called on it. Blank or
                    ' whitespace-only names add nothing. idSdi is stored as given, with no check.
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = False
                    objInfoSalv.TabellaGestionale = "LANBERIA_FEPA_Fatture"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objInfoSalv.ListCampiValore.Add("codditt", codditt)
                    objInfoSalv.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
                    objInfoSalv.ListCampiValore.Add("ie_id_sdi", idSdi)
                    listaInformazioniFascicolazione.Add(objInfoSalv)
                End If

        End Select

        ' Always True, whether or not the type matched.
        Return True
    End Function

    ''' <summary>
    ''' Builds the single principal key for an agent record, keyed by agent code. No linked entries
    ''' are added.
    ''' </summary>
    Public Shared Function Agenti_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, _
                                 ByVal codAgente As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio

        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "tabcage"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        ' The integer agent code becomes a string through implicit conversion.
        objInfoSalv.ListCampiValore.Add("tb_codcage", codAgente)

        listaInformazioniSalvataggio.Add(objInfoSalv)

        Return True
    End Function

    ''' <summary>
    ''' Builds the single principal key for an RDA document head: type, year, series and number,
    ''' with the number stored under td_numrda.
    ''' </summary>
    Public Shared Function RDA_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                             ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio

        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "testrda"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("td_tipork", tipork)
        objInfoSalv.ListCampiValore.Add("td_anno", anno)
        objInfoSalv.ListCampiValore.Add("td_serie", serie)
        objInfoSalv.ListCampiValore.Add("td_numrda", numero)

        listaInformazioniSalvataggio.Add(objInfoSalv)

        Return True
    End Function

    ''' <summary>
    ''' Builds the single principal key for an RDO head. Its fields use the to_rdo* prefix rather
    ''' than td_*.
    ''' </summary>
    Public Shared Function RDO_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                           ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio

        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "testrdo"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("to_rdotipork", tipork)
        objInfoSalv.ListCampiValore.Add("to_rdoanno", anno)
        objInfoSalv.ListCampiValore.Add("to_rdoserie", serie)
        objInfoSalv.ListCampiValore.Add("to_rdonum", numero)

        listaInformazioniSalvataggio.Add(objInfoSalv)

        Return True
    End Function

    ''' <summary>
    ''' Builds the save keys for a CRM offer: the offer head, an optional lead, an optional customer
    ''' and one entry per article row. With bQualsiasiRevisione True, the head key omits the
    ''' version.
    ''' </summary>
    Public Shared Function CRM_Offerte_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                                  ByVal numero As Integer, ByVal versione As Integer, ByVal codLead As Integer, ByVal contoCliForn As Integer, ByVal dtDistinctArticoli As DataTable, _
                                  ByVal bQualsiasiRevisione As Boolean, _
                                  ByVal bForzaViewDocLead As Boolean, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, _
                                  ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        ' Loop variable for the article rows.
        Dim _row As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio = Nothing

        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "testoff"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("td_tipork", tipork)
        objInfoSalv.ListCampiValore.Add("td_anno", anno)
        objInfoSalv.ListCampiValore.Add("td_serie", serie)
        objInfoSalv.ListCampiValore.Add("td_numord", numero)
        ' Adding td_vers only when bQualsiasiRevisione is False ties the head key to one revision.
        ' Otherwise the key has only type, year, series and number.
        If Not bQualsiasiRevisione Then
            objInfoSalv.ListCampiValore.Add("td_vers", versione)
        End If
        listaInformazioniSalvataggio.Add(objInfoSalv)

        ' Zero or negative lead codes add no lead entry.
        If codLead > 0 Then
            objInfoSalv = New Utility.ClsInfoSalvataggio
            objInfoSalv.bPrincipale = False
            objInfoSalv.ForzaRicerca = bForzaViewDocLead
            objInfoSalv.TabellaGestionale = "leads"
            objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objInfoSalv.ListCampiValore.Add("codditt", codditt)
            objInfoSalv.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(objInfoSalv)
        End If

        ' Unlike the deferred-invoice builder, the customer entry here is added only for a
        ' positive account.
        If contoCliForn > 0 Then
            objInfoSalv = New Utility.ClsInfoSalvataggio
            objInfoSalv.bPrincipale = False
            objInfoSalv.ForzaRicerca = bForzaViewDocCliente
            objInfoSalv.TabellaGestionale = "anagra"
            objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objInfoSalv.ListCampiValore.Add("codditt", codditt)
            objInfoSalv.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(objInfoSalv)
        End If
        ' dtDistinctArticoli is iterated without a Nothing check, so it must be supplied, even if
        ' empty. Each row must have codditt and ec_codart columns. The company code is taken from
        ' the row, not from the codditt parameter. Rows are not deduplicated.
        For Each _row In dtDistinctArticoli.Rows
            objInfoSalv = New Utility.ClsInfoSalvataggio
            objInfoSalv.bPrincipale = False
            objInfoSalv.ForzaRicerca = bForzaViewDocArticoli
            objInfoSalv.TabellaGestionale = "artico"
            objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objInfoSalv.ListCampiValore.Add("codditt", _row.Item("codditt"))
            objInfoSalv.ListCampiValore.Add("ar_codart", _row.Item("ec_codart"))
            listaInformazioniSalvataggio.Add(objInfoSalv)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds the single principal key for a record in LANBERIA_CMR_TESTA, identified by code, year
    ''' and series.
    ''' </summary>
    Public Shared Function CMR_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codcmr As Integer, ByVal annomcmr As Integer, ByVal seriecmr As String, _
                                  ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio = Nothing
        objInfoSalv = New Utility.ClsInfoSalvataggio
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "LANBERIA_CMR_TESTA"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        ' codcmr and annomcmr become strings through implicit conversion. seriecmr is stored as
        ' given.
        objInfoSalv.ListCampiValore.Add("tb_codcmr", codcmr)
        objInfoSalv.ListCampiValore.Add("tb_annocmr", annomcmr)
        objInfoSalv.ListCampiValore.Add("tb_seriecmr", seriecmr)
        listaInformazioniSalvataggio.Add(objInfoSalv)
        Return True
    End Function

    ''' <summary>
    ''' Builds the attachment keys for a CRM offer: the offer head, then one line entry per body
    ''' row.
    ''' </summary>
    Public Shared Function CRM_Offerte_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                                 ByVal numero As Integer, ByVal dtCorpo As DataTable, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)
        Dim objInfoSalv As Utility.ClsInfoSalvataggio
        '*****************************************
        'Offerta attachment
        '*****************************************
        objInfoSalv = New Utility.ClsInfoSalvataggio
        ' This head key has no td_vers field, so it never narrows to a revision as the save keys
        ' can.
        objInfoSalv.bPrincipale = True
        objInfoSalv.TabellaGestionale = "testoff"
        objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
        objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objInfoSalv.ListCampiValore.Add("codditt", codditt)
        objInfoSalv.ListCampiValore.Add("td_tipork", tipork)
        objInfoSalv.ListCampiValore.Add("td_anno", anno)
        objInfoSalv.ListCampiValore.Add("td_serie", serie)
        objInfoSalv.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(objInfoSalv)

        ' dtCorpo must not be Nothing, and each row must have an ec_riga column. Every line entry
        ' repeats the offer's own type, year, series and number, so only mo_riga differs between
        ' rows. Three body rows give four entries in all.
        For i As Integer = 0 To dtCorpo.Rows.Count - 1
            objInfoSalv = New Utility.ClsInfoSalvataggio
            objInfoSalv.bPrincipale = False
            objInfoSalv.TabellaGestionale = "movoff"
            objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalv.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objInfoSalv.ListCampiValore.Add("codditt", codditt)
            objInfoSalv.ListCampiValore.Add("mo_tipork", tipork)
            objInfoSalv.ListCampiValore.Add("mo_anno", anno)
            objInfoSalv.ListCampiValore.Add("mo_serie", serie)
            objInfoSalv.ListCampiValore.Add("mo_numord", numero)
            objInfoSalv.ListCampiValore.Add("mo_riga", dtCorpo.Rows(i)("ec_riga"))
            listaInformazioniFascicolazione.Add(objInfoSalv)
        Next
        ' Always True. The entries are returned through listaInformazioniFascicolazione.
        Return True
    End Function


End Class
