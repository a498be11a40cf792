' Builds, for each kind of record that documents can be attached to, the list of records involved
' in a save, each described by a table name and its key fields. Every method puts a fresh list in
' its ByRef argument and adds one Utility.ClsInfoSalvataggio per record. Each entry holds a
' TabellaGestionale name and a ListCampiValore dictionary of key field to value. bPrincipale is
' set on the entry for the record being saved and cleared on the linked records that follow it.
' Entries are added only when their key is present, usually a positive code or a non-empty string,
' so a list can come back without a principal entry or even empty. Each method other than
' Collaudi_CreaArrayValoriChiavi ends with Return True; that one catches any exception and returns
' False.
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHCRAR


#Region "NSO-Allegati"

#Region "Creazione -SALVATAGGIO- (chiavi)"

    ''' <summary>
    ''' Describes an NSO order for attachments. The principal entry is the order view row, keyed by
    ''' company, codditt, order id, issue date, buyer endpoint and dr_id_adr. Up to two anagra
    ''' entries follow, one for the customer account and one for the invoice-holder account.
    ''' </summary>
    Public Shared Function NSO_ALLEGATI_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, _
                                                           ByVal or_id As String, _
                                                           or_issue_date As Date, _
                                                           or_buyer_customer_party_endpoint_id As String, dr_id_adr As Integer, _
                                                           or_conto_bus_cliente As Integer, or_conto_bus_Intestatario_fattura As Integer, _
                                                           ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean


        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        objSalvataggio = New Utility.ClsInfoSalvataggio
        ' bPrincipale marks this entry as the record being saved; the anagra entries added below
        ' clear it.
        objSalvataggio.bPrincipale = True
        objSalvataggio.TabellaGestionale = "LANBERIA_NSO_vw_Order_AdditionalDocumentReference"

        ' Each key name may appear only once per dictionary, because Dictionary.Add throws on a
        ' duplicate key.
        objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objSalvataggio.ListCampiValore.Add("codditt", codditt)
        objSalvataggio.ListCampiValore.Add("or_id", or_id)
        ' The Date parameter becomes text here through the implicit Date-to-String conversion,
        ' since the dictionary holds only strings.
        objSalvataggio.ListCampiValore.Add("or_issue_date", or_issue_date)
        objSalvataggio.ListCampiValore.Add("or_buyer_customer_party_endpoint_id", or_buyer_customer_party_endpoint_id)
        ' dr_id_adr is part of the principal key here, while NSO_CreazioneChiaviSalvataggio builds
        ' the same entry without it.
        objSalvataggio.ListCampiValore.Add("dr_id_adr", dr_id_adr)
        listaInformazioniSalvataggio.Add(objSalvataggio)

        ' A customer account of zero or less means there is no customer, so no anagra entry is
        ' added.
        If or_conto_bus_cliente > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            ' ForzaRicerca is set to False on the linked entries, while the principal entry leaves
            ' it at its default.
            objSalvataggio.ForzaRicerca = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", or_conto_bus_cliente)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' The invoice holder gets its own anagra entry only when it is a positive account that
        ' differs from the customer. With customer 100 and holder 100 the list has one anagra
        ' entry; with holder 200 it has two; with customer 0 and holder 200 only the holder's
        ' entry is added.
        If or_conto_bus_Intestatario_fattura > 0 And or_conto_bus_Intestatario_fattura <> or_conto_bus_cliente Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.ForzaRicerca = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", or_conto_bus_Intestatario_fattura)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds the same principal and anagra entries as NSO_ALLEGATI_CreazioneChiaviSalvataggio, but
    ''' without the dr_id_adr key. It then adds one testord entry for each row of dtImpegno that
    ''' carries a positive order number.
    ''' </summary>
    Public Shared Function NSO_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, _
                                                           ByVal or_id As String, _
                                                           or_issue_date As Date, _
                                                           or_buyer_customer_party_endpoint_id As String, _
                                                           or_conto_bus_cliente As Integer, or_conto_bus_Intestatario_fattura As Integer, _
                                                           dtImpegno As DataTable, _
                                                           ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        objSalvataggio = New Utility.ClsInfoSalvataggio
        objSalvataggio.bPrincipale = True
        objSalvataggio.TabellaGestionale = "LANBERIA_NSO_vw_Order_AdditionalDocumentReference"

        objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        objSalvataggio.ListCampiValore.Add("codditt", codditt)
        objSalvataggio.ListCampiValore.Add("or_id", or_id)
        objSalvataggio.ListCampiValore.Add("or_issue_date", or_issue_date)
        objSalvataggio.ListCampiValore.Add("or_buyer_customer_party_endpoint_id", or_buyer_customer_party_endpoint_id)
        listaInformazioniSalvataggio.Add(objSalvataggio)

        If or_conto_bus_cliente > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.ForzaRicerca = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", or_conto_bus_cliente)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        If or_conto_bus_Intestatario_fattura > 0 And or_conto_bus_Intestatario_fattura <> or_conto_bus_cliente Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.ForzaRicerca = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", or_conto_bus_Intestatario_fattura)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' A Nothing table adds no order entries, and the method still returns True.
        If dtImpegno IsNot Nothing Then
            For Each dr As DataRow In dtImpegno.Rows
                ' A row is skipped when ot_numord is null or not above zero. The null test must
                ' come first, because CInt fails on a DBNull value.
                If Not dr.IsNull("ot_numord") Then
                    If CInt(dr("ot_numord")) > 0 Then
                        objSalvataggio = New Utility.ClsInfoSalvataggio
                        objSalvataggio.bPrincipale = False
                        objSalvataggio.ForzaRicerca = False
                        objSalvataggio.TabellaGestionale = "testord"

                        objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                        objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        objSalvataggio.ListCampiValore.Add("codditt", codditt)
                        ' The row columns ot_tipork, ot_anno, ot_serie and ot_numord are stored
                        ' under the testord key names td_tipork, td_anno, td_serie and td_numord,
                        ' converted to text. Two rows for the same order produce two identical
                        ' entries, since nothing removes duplicates here.
                        objSalvataggio.ListCampiValore.Add("td_tipork", dr("ot_tipork"))
                        objSalvataggio.ListCampiValore.Add("td_anno", dr("ot_anno"))
                        objSalvataggio.ListCampiValore.Add("td_serie", dr("ot_serie"))
                        objSalvataggio.ListCampiValore.Add("td_numord", dr("ot_numord"))

                        listaInformazioniSalvataggio.Add(objSalvataggio)
                    End If
                End If
            Next
        End If

        Return True

    End Function
#End Region

#End Region

#Region "Fatture elettroniche passive Allegati"


    ''' <summary>
    ''' Builds the single principal entry for an attachment record of an incoming electronic invoice
    ''' in LANBERIA_FE_Allegati. Unlike the other methods, it has no AziendaBusiness key and no
    ''' linked entries, and it adds the entry without checking any value.
    ''' </summary>
    Public Shared Function FattElettrPassiveAllegati_CreazioneChiaviSalvataggio(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal lIdAllegati As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        objSalvataggio = New Utility.ClsInfoSalvataggio
        objSalvataggio.bPrincipale = True
        objSalvataggio.TabellaGestionale = "LANBERIA_FE_Allegati"

        objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        objSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The integer attachment id is turned into text to fit the string dictionary.
        objSalvataggio.ListCampiValore.Add("ID_Allegati", lIdAllegati)
        objSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattura)
        objSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
        listaInformazioniSalvataggio.Add(objSalvataggio)

        Return True
    End Function

#End Region


    ''' <summary>
    ''' Builds the principal collaudi entry, keyed by year and progressive number. It then adds one
    ''' entry per row of dttDoc, which is either a testmag entry or a movmag entry depending on the
    ''' row's cm_riga value.
    ''' </summary>
    Public Shared Function Collaudi_CreaArrayValoriChiavi(ByVal codAzienda As String, ByVal codditt As String, ByVal annoColl As Integer, ByVal numColl As Integer, ByVal dttDoc As DataTable, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim riga As Integer
        ' All the work runs inside Try, so a Nothing dttDoc, a missing column or a failed
        ' conversion returns False instead of throwing. Entries added before the failure remain in
        ' the list.
        Try
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            'Tabella principale
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            ' The principal table is always added, before any dttDoc row is read.
            objSalvataggio.TabellaGestionale = "collaudi"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("ce_annocoll", annoColl)
            objSalvataggio.ListCampiValore.Add("ce_progrcoll", numColl)
            listaInformazioniSalvataggio.Add(objSalvataggio)

            riga = 0
            ' Each row of dttDoc yields exactly one entry, in row order, with no duplicate check.
            For Each dr As DataRow In dttDoc.Rows
                objSalvataggio = New Utility.ClsInfoSalvataggio
                objSalvataggio.bPrincipale = False
                riga = 0
                Integer.TryParse(dr("cm_riga"), riga)
                If riga = 0 Then
                    objSalvataggio.TabellaGestionale = "testmag"

                    objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objSalvataggio.ListCampiValore.Add("codditt", codditt)
                    objSalvataggio.ListCampiValore.Add("tm_tipork", dr("cm_tipork"))
                    objSalvataggio.ListCampiValore.Add("tm_anno", dr("cm_anno"))
                    objSalvataggio.ListCampiValore.Add("tm_serie", dr("cm_serie"))
                    objSalvataggio.ListCampiValore.Add("tm_numdoc", dr("cm_numdoc"))
                Else
                    objSalvataggio.TabellaGestionale = "movmag"

                    objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    objSalvataggio.ListCampiValore.Add("codditt", codditt)
                    objSalvataggio.ListCampiValore.Add("mm_tipork", dr("cm_tipork"))
                    objSalvataggio.ListCampiValore.Add("mm_anno", dr("cm_anno"))
                    objSalvataggio.ListCampiValore.Add("mm_serie", dr("cm_serie"))
                    objSalvataggio.ListCampiValore.Add("mm_numdoc", dr("cm_numdoc"))
                    ' mm_riga takes the raw cm_riga value from the row, not the parsed riga.
                    objSalvataggio.ListCampiValore.Add("mm_riga", dr("cm_riga"))
                End If
                listaInformazioniSalvataggio.Add(objSalvataggio)
            Next

            Return True
        Catch ex As Exception
            ' The exception itself is discarded, so callers see only False and a list that may be
            ' partly filled.
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Builds the principal nnmatrics entry, keyed by codMatric and codArticolo. It then adds
    ''' optional artico, anagra and leads entries, in that order. contoCliForn and codLead add their
    ''' entries only when positive.
    ''' </summary>
    Public Shared Function CS_AnagMatricole_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codMatric As String, ByVal codLead As Integer, ByVal codArticolo As String, ByVal contoCliForn As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The principal entry needs both codes. codMatric is compared untrimmed, so a value made
        ' only of blanks still counts, while codArticolo is trimmed. Because And evaluates both
        ' sides, Trim always runs, so codArticolo must not be Nothing.
        If codMatric <> "" And codArticolo.Trim <> "" Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "nnmatrics"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            objSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)
            listaInformazioniSalvataggio.Add(objSalvataggio)

        End If

        ' The artico entry does not depend on the serial code. With an empty codMatric and article
        ' "A1", the list holds only non-principal entries, and artico comes first.
        If codArticolo.Trim() <> "" Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "artico"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' Only a positive account adds the anagra entry.
        If contoCliForn > 0 Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' Only a positive codLead adds the leads entry.
        If codLead > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "leads"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Variant for filing that holds only the nnmatrics principal entry, added when both codes are
    ''' non-empty. Neither code is trimmed here, so codes made only of blanks pass. A Nothing value
    ''' compares equal to "" in VB, so it skips the entry instead of throwing.
    ''' </summary>
    Public Shared Function CS_AnagMatricole_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal codMatric As String, ByVal codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If codMatric <> "" And codArticolo <> "" Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "nnmatrics"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            objSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)

            listaInformazioniSalvataggio.Add(objSalvataggio)

        End If

        Return True

    End Function

    ''' <summary>
    ''' The principal entry is the nnchiam record for codChia. The artico, anagra, leads, commess
    ''' and nnmatrics entries follow in that order, each added only when its code is present, so a
    ''' zero codChia leaves the list with no principal entry.
    ''' </summary>
    Public Shared Function CS_GestChiamate_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codChia As Integer, ByVal codLead As Integer, ByVal codArticolo As String, ByVal codCliFor As Integer, ByVal codMatric As String, ByVal codComme As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If codChia > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "nnchiam"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' codArticolo must not be Nothing, because Trim is called on it here and again in the
        ' nnmatrics test below.
        If codArticolo.Trim() <> "" Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "artico"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        If codCliFor > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", codCliFor)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        If codLead > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "leads"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' Only a positive codComme adds the commess entry, whereas
        ' CS_GestContratti_CreazioneChiaviSalvataggio accepts any nonzero value.
        If codComme > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "commess"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("co_comme", codComme)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' Here the nnmatrics record is a linked entry rather than the principal one. Both codes
        ' are trimmed for the test but stored as given, and codMatric must also be non-Nothing for
        ' Trim.
        If codMatric.Trim <> "" And codArticolo.Trim <> "" Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "nnmatrics"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            objSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)

            listaInformazioniSalvataggio.Add(objSalvataggio)

        End If


        Return True

    End Function

    ''' <summary>
    ''' Variant for filing that holds only the nnchiam principal entry, added when codChia is
    ''' positive; otherwise the list comes back empty.
    ''' </summary>
    Public Shared Function CS_GestChiamate_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal codChia As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If codChia > 0 Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "nnchiam"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function

    ''' <summary>
    ''' The principal entry is the attprevc record for codAttp. It is followed by the nnchiam entry
    ''' for codChia and the leads entry for codLead, each added only when its code is positive.
    ''' </summary>
    Public Shared Function CS_GestChiamate_Att_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codAttp As Integer, ByVal codChia As Integer, ByVal codLead As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean


        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If codAttp > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "attprevc"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("ap_codattp", codAttp)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' The nnchiam record is a linked entry here, with bPrincipale cleared, unlike in the
        ' CS_GestChiamate methods.
        If codChia > 0 Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "nnchiam"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(objSalvataggio)

        End If

        If codLead > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "leads"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Adds a single principal tabprob entry when codProb is positive, and leaves the list empty
    ''' otherwise.
    ''' </summary>
    Public Shared Function CS_ProblemiSoluzioni_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codProb As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If codProb > 0 Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "tabprob"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("tb_codprob", codProb)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function


    ''' <summary>
    ''' Builds the principal nncontras entry for numContr. It then adds an anagra entry for the
    ''' account, one artico entry per row of dtDistinctArticoli, and a commess entry.
    ''' </summary>
    Public Shared Function CS_GestContratti_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal numContr As Integer, ByVal codCliFor As Integer, ByVal dtDistinctArticoli As DataTable, ByVal codComme As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Dim objSalvataggio As Utility.ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        If numContr > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = True
            objSalvataggio.TabellaGestionale = "nncontras"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("nnc_numcontr", numContr)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        ' Only a positive account adds the anagra entry.
        If codCliFor > 0 Then
            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "anagra"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("an_conto", codCliFor)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If


        ' Each row adds one artico entry with no duplicate check, so repeated articles in the
        ' table produce repeated entries. A Nothing table adds none.
        If dtDistinctArticoli IsNot Nothing Then
            Dim dr As DataRow
            For Each dr In dtDistinctArticoli.Rows
                objSalvataggio = New Utility.ClsInfoSalvataggio
                objSalvataggio.bPrincipale = False
                objSalvataggio.TabellaGestionale = "artico"

                objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                ' The codditt key comes from each row's own codditt column, not from the codditt
                ' parameter, so an article entry can carry a different codditt than the contract
                ' entry.
                objSalvataggio.ListCampiValore.Add("codditt", dr("codditt"))
                objSalvataggio.ListCampiValore.Add("ar_codart", dr("nnr_codart"))
                listaInformazioniSalvataggio.Add(objSalvataggio)

            Next
        End If

        ' Any nonzero codComme, including a negative one, adds the commess entry, whereas
        ' CS_GestChiamate_CreazioneChiaviSalvataggio requires a positive value.
        If codComme <> 0 Then

            objSalvataggio = New Utility.ClsInfoSalvataggio
            objSalvataggio.bPrincipale = False
            objSalvataggio.TabellaGestionale = "commess"

            objSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            objSalvataggio.ListCampiValore.Add("codditt", codditt)
            objSalvataggio.ListCampiValore.Add("co_comme", codComme)
            listaInformazioniSalvataggio.Add(objSalvataggio)
        End If

        Return True

    End Function


End Class
