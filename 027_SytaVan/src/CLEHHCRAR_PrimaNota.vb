' Builds the key lists that tie a stored item to the records of the management tables. Each shared
' builder replaces a List(Of ClsInfoSalvataggio) passed ByRef with a new list. In that list every
' entry names a table in TabellaGestionale, carries its key columns in ListCampiValore and uses
' bPrincipale to mark whether it is a main record. There are builders for warehouse document rows,
' whole documents, job orders, accounting entries and any table the caller names, and the
' accounting-entry filing builder splits its output into a main list and a separate search list.
' Every builder returns True; only PrimaNota_CercaInfoRegistro can return False, after deriving
' one VAT register number and series from the rows of an accounting entry.
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHCRAR


#Region "CrezioneChiaviSalvataggio"

    ''' <summary>
    ''' Returns the save keys for one warehouse document row, appended in a fixed order: the row
    ''' itself (movmag, principal), optionally the header, the account, each positive lead, the
    ''' item, then job order, cost centre and lot when their codes are non-zero, the order header
    ''' and last the order row. The account and item entries are always added, even when
    ''' contoCliForn is 0 or codArticolo is empty. Two entries can be principal: movmag and, when
    ''' ordine_riga &gt; 0, movord.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviSalvataggio(
                             ByVal codAzienda As String _
                             , ByVal codditt As String _
                             , ByVal tipork As String _
                             , ByVal anno As Integer _
                             , ByVal serie As String _
                             , ByVal numero As Integer _
                             , ByVal riga As Integer _
                             , ByVal contoCliForn As Integer _
                             , ByVal ltLeads As List(Of Integer) _
                             , ByVal codArticolo As String _
                             , ByVal codCommessa As Integer _
                             , ByVal codCentro As Integer _
                             , ByVal codLotto As Integer _
                             , ByVal codLottoAlfanumerico As String _
                             , ByVal bCollegaTestata As Boolean _
                             , ByVal bForzaViewDocArticoli As Boolean _
                             , ByVal bForzaViewDocCommesse As Boolean _
                             , ByVal bForzaViewDocCentro As Boolean _
                             , ByVal ordine_tipork As String _
                             , ByVal ordine_anno As Integer _
                             , ByVal ordine_serie As String _
                             , ByVal ordine_numero As Integer _
                             , ByVal ordine_riga As Integer _
                             , ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio) _
                             ) As Boolean
        ' The ByRef list is always replaced, so anything the caller passed in is discarded.
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio

        ' Every entry carries AziendaBusiness and codditt next to its table-specific keys; integer
        ' arguments end up in ListCampiValore as their text form.
        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "movmag"
        ' Each entry gets its own dictionary, so the repeated AziendaBusiness and codditt keys
        ' never collide in Add, which throws on a duplicate key.
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("mm_tipork", tipork)
        infoSal.ListCampiValore.Add("mm_anno", anno)
        infoSal.ListCampiValore.Add("mm_serie", serie)
        infoSal.ListCampiValore.Add("mm_numdoc", numero)
        infoSal.ListCampiValore.Add("mm_riga", riga)
        listaInformazioniSalvataggio.Add(infoSal)

        ' The header entry reuses the row's type, year, series and number but has no row key.
        If bCollegaTestata Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.TabellaGestionale = "testmag"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("tm_tipork", tipork)
            infoSal.ListCampiValore.Add("tm_anno", anno)
            infoSal.ListCampiValore.Add("tm_serie", serie)
            infoSal.ListCampiValore.Add("tm_numdoc", numero)
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = False
        infoSal.TabellaGestionale = "anagra"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSal)

        ' A Nothing list adds no lead entries; zero and negative codes are skipped, while a code
        ' listed twice produces two entries.
        If Not ltLeads Is Nothing Then
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSal = New ClsInfoSalvataggio
                    infoSal.bPrincipale = False
                    infoSal.TabellaGestionale = "leads"
                    infoSal.ListCampiValore = New Dictionary(Of String, String)
                    infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSal.ListCampiValore.Add("codditt", codditt)
                    infoSal.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSal)
                End If
            Next
        End If

        ' ForzaRicerca is set only on the item, job order, cost centre and lot entries; the others
        ' keep whatever ClsInfoSalvataggio gives it by default.
        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = False
        infoSal.ForzaRicerca = bForzaViewDocArticoli
        infoSal.TabellaGestionale = "artico"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(infoSal)

        ' Zero means no job order; a negative code still produces an entry, since only <> 0 is
        ' tested.
        If codCommessa <> 0 Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.ForzaRicerca = bForzaViewDocCommesse
            infoSal.TabellaGestionale = "commess"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        ' Same rule as the job order: only a code of exactly 0 skips the cost centre entry.
        If codCentro <> 0 Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.ForzaRicerca = bForzaViewDocCentro
            infoSal.TabellaGestionale = "tabcena"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("tb_codcena", codCentro)
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        ' The lot entry reuses the item flag bForzaViewDocArticoli and adds alo_codart and
        ' alo_codalf only when they are neither Nothing nor empty, so lot 7 with no item and no
        ' alphanumeric code yields just AziendaBusiness, codditt and alo_lotto.
        If codLotto <> 0 Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.ForzaRicerca = bForzaViewDocArticoli
            infoSal.TabellaGestionale = "analotti"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("alo_lotto", codLotto)
            If Not String.IsNullOrEmpty(codArticolo) Then
                infoSal.ListCampiValore.Add("alo_codart", codArticolo)
            End If
            If Not String.IsNullOrEmpty(codLottoAlfanumerico) Then
                infoSal.ListCampiValore.Add("alo_codalf", codLottoAlfanumerico)
            End If
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        ' And evaluates all three tests; a Nothing ordine_tipork compares equal to "" in Visual
        ' Basic, so it also suppresses the order header, as does ordine_anno 0 whatever the
        ' number.
        If ordine_anno > 0 And ordine_numero > 0 And ordine_tipork <> "" Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.TabellaGestionale = "testord"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("td_tipork", ordine_tipork)
            infoSal.ListCampiValore.Add("td_anno", ordine_anno)
            infoSal.ListCampiValore.Add("td_serie", ordine_serie)
            infoSal.ListCampiValore.Add("td_numord", ordine_numero)
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        ' The order row depends only on ordine_riga > 0, so it can be added without the order
        ' header when year, number or type is missing; it is marked principal like the movmag
        ' entry.
        If ordine_riga > 0 Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = True
            infoSal.TabellaGestionale = "movord"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("mo_tipork", ordine_tipork)
            infoSal.ListCampiValore.Add("mo_anno", ordine_anno)
            infoSal.ListCampiValore.Add("mo_serie", ordine_serie)
            infoSal.ListCampiValore.Add("mo_numord", ordine_numero)
            infoSal.ListCampiValore.Add("mo_riga", ordine_riga)
            listaInformazioniSalvataggio.Add(infoSal)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the filing keys for a warehouse document row: the row (principal) and its header are
    ''' always included, plus the order row when ordNumero &gt; 0. Unlike the save builder, the
    ''' order row here is not principal and no account, item or lead entries are added.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String _
                                                   , ByVal numeroDoc As Integer, ByVal numeroRiga As Integer, ByVal ordTipo As String, ByVal ordAnno As Integer _
                                                   , ByVal ordSerie As String, ByVal ordNumero As Integer, ByVal ordRiga As Integer _
                                                   , ByRef listaInformazioniFascicolazione As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniFascicolazione = New List(Of ClsInfoSalvataggio)

        Dim infoSal As ClsInfoSalvataggio
        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "movmag"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("mm_tipork", tipork)
        infoSal.ListCampiValore.Add("mm_anno", anno)
        infoSal.ListCampiValore.Add("mm_serie", serie)
        infoSal.ListCampiValore.Add("mm_numdoc", numeroDoc)
        infoSal.ListCampiValore.Add("mm_riga", numeroRiga)
        listaInformazioniFascicolazione.Add(infoSal)


        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = False
        infoSal.TabellaGestionale = "testmag"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("tm_tipork", tipork)
        infoSal.ListCampiValore.Add("tm_anno", anno)
        infoSal.ListCampiValore.Add("tm_serie", serie)
        infoSal.ListCampiValore.Add("tm_numdoc", numeroDoc)
        listaInformazioniFascicolazione.Add(infoSal)

        ' ordTipo, ordAnno and ordRiga are not checked, so once ordNumero > 0 they are copied as
        ' given, a zero row number included.
        If ordNumero > 0 Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.TabellaGestionale = "movord"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("mo_tipork", ordTipo)
            infoSal.ListCampiValore.Add("mo_anno", ordAnno)
            infoSal.ListCampiValore.Add("mo_serie", ordSerie)
            infoSal.ListCampiValore.Add("mo_numord", ordNumero)
            infoSal.ListCampiValore.Add("mo_riga", ordRiga)
            listaInformazioniFascicolazione.Add(infoSal)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds one principal movmag entry keyed on the document alone, with no mm_riga key, unlike
    ''' the per-row builders.
    ''' </summary>
    Public Shared Function DocMagRigaAll_CreazioneChiaviSalvataggio(Byval codAzienda As String, Byval codditt As String, Byval tipork As String, Byval anno As Integer _
                                    , Byval serie As String, Byval numero As Integer, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio


        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "movmag"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("mm_tipork", tipork)
        infoSal.ListCampiValore.Add("mm_anno", anno)
        infoSal.ListCampiValore.Add("mm_serie", serie)
        infoSal.ListCampiValore.Add("mm_numdoc", numero)
        listaInformazioniSalvataggio.Add(infoSal)

        Return True
    End Function

    ''' <summary>
    ''' Wraps caller-supplied key columns into one principal entry for strTableName; the pairs are
    ''' copied into a new dictionary, so adding or removing keys in keyValue later leaves the entry
    ''' unchanged. keyValue must not be Nothing, because For Each over Nothing throws.
    ''' </summary>
    Public Shared Function generic_CreazioneChiaviSalvataggio(ByVal strTableName As String, ByVal keyValue As Dictionary(Of String, String), ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio

        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = strTableName
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        For Each pair As KeyValuePair(Of String, String) In keyValue
            infoSal.ListCampiValore.Add(pair.Key, pair.Value)
        Next
        listaInformazioniSalvataggio.Add(infoSal)

        Return True
    End Function

    ''' <summary>
    ''' Single principal entry for a job order; unlike the row builder, a zero codCommessa is still
    ''' added.
    ''' </summary>
    Public Shared Function Commesse_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codCommessa As Integer, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio

        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "commess"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("co_comme", codCommessa)
        listaInformazioniSalvataggio.Add(infoSal)

        Return True
    End Function

    ''' <summary>
    ''' Save keys for an accounting entry: the entry itself (prinot, principal), then one account
    ''' entry per row of dtClientiFornitori, one lead entry per positive code and one warehouse
    ''' header entry per row of dtDocMagazzino. A Nothing table or list simply contributes no
    ''' entries.
    ''' </summary>
    Public Shared Function PrimaNota_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal numeroReg As Integer, ByVal dataReg As Date _
                                               , ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocLeads As Boolean _
                                               , ByVal dtClientiFornitori As DataTable, ByVal ltCodLeads As List(Of Integer) _
                                               , ByVal dtDocMagazzino As DataTable, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean

        Dim row As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio

        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "prinot"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        ' The registration date is keyed as two-digit day, two-digit month and four-digit year;
        ' Format uses the current culture, so the / placeholder becomes that culture's date
        ' separator.
        infoSal.ListCampiValore.Add("pn_datreg", Format(dataReg, "dd/MM/yyyy"))
        infoSal.ListCampiValore.Add("pn_numreg", numeroReg)
        listaInformazioniSalvataggio.Add(infoSal)

        If Not dtClientiFornitori Is Nothing Then
            ' The account number is taken from the first column of each row, whatever that column
            ' is called.
            For Each row In dtClientiFornitori.Rows
                infoSal = New ClsInfoSalvataggio
                infoSal.bPrincipale = False
                infoSal.ForzaRicerca = bForzaViewDocCliente
                infoSal.TabellaGestionale = "anagra"
                infoSal.ListCampiValore = New Dictionary(Of String, String)
                infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSal.ListCampiValore.Add("codditt", codditt)
                infoSal.ListCampiValore.Add("an_conto", row(0))
                listaInformazioniSalvataggio.Add(infoSal)
            Next
        End If

        If Not ltCodLeads Is Nothing Then
            ' Unlike the row builder, lead entries here carry their own force flag,
            ' bForzaViewDocLeads.
            For Each codLead As Integer In ltCodLeads
                If codLead > 0 Then
                    infoSal = New ClsInfoSalvataggio
                    infoSal.bPrincipale = False
                    infoSal.ForzaRicerca = bForzaViewDocLeads
                    infoSal.TabellaGestionale = "leads"
                    infoSal.ListCampiValore = New Dictionary(Of String, String)
                    infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSal.ListCampiValore.Add("codditt", codditt)
                    infoSal.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSal)
                End If
            Next
        End If

        If Not dtDocMagazzino Is Nothing Then
            ' Columns are read by name, so dtDocMagazzino must contain tm_tipork, tm_anno,
            ' tm_serie and tm_numdoc; ToString turns a DBNull value into an empty string.
            For Each row In dtDocMagazzino.Rows
                infoSal = New ClsInfoSalvataggio
                infoSal.bPrincipale = False
                infoSal.TabellaGestionale = "testmag"
                infoSal.ListCampiValore = New Dictionary(Of String, String)
                infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSal.ListCampiValore.Add("codditt", codditt)
                infoSal.ListCampiValore.Add("tm_tipork", row("tm_tipork").ToString)
                infoSal.ListCampiValore.Add("tm_anno", row("tm_anno").ToString)
                infoSal.ListCampiValore.Add("tm_serie", row("tm_serie").ToString)
                infoSal.ListCampiValore.Add("tm_numdoc", row("tm_numdoc").ToString)
                listaInformazioniSalvataggio.Add(infoSal)
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Filing keys for an accounting entry, split over two ByRef lists:
    ''' listaInformazioniSalvataggio gets only the prinot entry, while
    ''' listaInformazioniSalvataggioRicerca gets a principal testmag entry followed by a movmag
    ''' entry for each row of dtDocMagazzino, then the electronic invoice entry when a name is
    ''' given. Both lists are always recreated, so the search list is empty rather than Nothing when
    ''' there are no documents and no invoice name.
    ''' </summary>
    Public Shared Function PrimaNota_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal numeroReg As Integer, ByVal dataReg As Date _
                                              , ByVal dtDocMagazzino As DataTable, ByVal nomeFattElettr As String _
                                              , ByVal idSdi As String _
                                              , ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio) _
                                              , ByRef listaInformazioniSalvataggioRicerca As List(Of ClsInfoSalvataggio)) As Boolean
        Dim row As DataRow = Nothing
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)
        listaInformazioniSalvataggioRicerca = New List(Of ClsInfoSalvataggio)
        Dim infoSal As ClsInfoSalvataggio

        infoSal = New ClsInfoSalvataggio
        infoSal.bPrincipale = True
        infoSal.TabellaGestionale = "prinot"
        infoSal.ListCampiValore = New Dictionary(Of String, String)
        infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSal.ListCampiValore.Add("codditt", codditt)
        infoSal.ListCampiValore.Add("pn_datreg", Format(dataReg, "dd/MM/yyyy"))
        infoSal.ListCampiValore.Add("pn_numreg", numeroReg)
        listaInformazioniSalvataggio.Add(infoSal)

        If Not dtDocMagazzino Is Nothing Then
            listaInformazioniSalvataggioRicerca = New List(Of ClsInfoSalvataggio)
            For Each row In dtDocMagazzino.Rows

                ' Each document row yields a pair of entries, so two documents give four entries:
                ' header, rows, header, rows.
                infoSal = New ClsInfoSalvataggio
                infoSal.bPrincipale = True
                infoSal.TabellaGestionale = "testmag"
                infoSal.ListCampiValore = New Dictionary(Of String, String)
                infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSal.ListCampiValore.Add("codditt", codditt)
                infoSal.ListCampiValore.Add("tm_tipork", row("tm_tipork").ToString)
                infoSal.ListCampiValore.Add("tm_anno", row("tm_anno").ToString)
                infoSal.ListCampiValore.Add("tm_serie", row("tm_serie").ToString)
                infoSal.ListCampiValore.Add("tm_numdoc", row("tm_numdoc").ToString)
                listaInformazioniSalvataggioRicerca.Add(infoSal)

                ' The movmag entry copies the header keys into the mm_ columns, carries no mm_riga
                ' key and is not principal.
                infoSal = New ClsInfoSalvataggio
                infoSal.bPrincipale = False
                infoSal.TabellaGestionale = "movmag"
                infoSal.ListCampiValore = New Dictionary(Of String, String)
                infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSal.ListCampiValore.Add("codditt", codditt)
                infoSal.ListCampiValore.Add("mm_tipork", row("tm_tipork").ToString)
                infoSal.ListCampiValore.Add("mm_anno", row("tm_anno").ToString)
                infoSal.ListCampiValore.Add("mm_serie", row("tm_serie").ToString)
                infoSal.ListCampiValore.Add("mm_numdoc", row("tm_numdoc").ToString)
                listaInformazioniSalvataggioRicerca.Add(infoSal)
            Next
        End If

        ' nomeFattElettr must not be Nothing, since Trim is called on it; a blank or
        ' whitespace-only name skips the invoice entry, while idSdi is stored as given, even when
        ' empty.
        If nomeFattElettr.Trim <> "" Then
            infoSal = New ClsInfoSalvataggio
            infoSal.bPrincipale = False
            infoSal.TabellaGestionale = "LANBERIA_FEPA_Fatture"
            infoSal.ListCampiValore = New Dictionary(Of String, String)
            infoSal.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSal.ListCampiValore.Add("codditt", codditt)
            infoSal.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
            infoSal.ListCampiValore.Add("ie_id_sdi", idSdi)
            listaInformazioniSalvataggioRicerca.Add(infoSal)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Derives one VAT register number and series from the rows of an accounting entry. Distinct
    ''' registers are collected by number plus type, ignoring rows whose number is blank or 0. With
    ''' exactly one register the result is that register; with several it is the last row of type A;
    ''' with none it is 0 and a blank. Returns True on success and False when dtPrimaNota is Nothing
    ''' or an exception occurs, leaving numRegistro and serieRegistro unchanged and setting
    ''' strMsgErrore only for the exception.
    ''' </summary>
    Public Shared Function PrimaNota_CercaInfoRegistro(ByVal dtPrimaNota As DataTable, ByRef numRegistro As String, ByRef serieRegistro As String, ByRef strMsgErrore As String) As Boolean
        Dim bRet As Boolean

        ' Keys join number and type, e.g. 3 and V give 3V, so the same number in two register
        ' types counts as two registers.
        Dim dictinfo As New Dictionary(Of String, structReg)
        ' These hold the type A register, used only when several registers are found; they stay 0
        ' and a blank if no row has type A.
        Dim numReg As String = "0"
        Dim serReg As String = " "
        Dim numRegGlb As String = "0"
        Dim serRegGlb As String = " "
        Dim tipoReg As String = " "

        Dim strRegKey As String = ""
        Dim infoReg As structReg
        ' k holds the last key added; it is read only when the dictionary has exactly one key, so
        ' it then names that key.
        Dim k As String = ""

        Try

            ' Exit Function returns the function's default value, False, without touching
            ' strMsgErrore or the output registers.
            If dtPrimaNota Is Nothing Then
                bRet = False
                Exit Function
            End If

            For Each row As DataRow In dtPrimaNota.Rows
                ' Null columns fall back to 0 and a blank; type and series are upper-cased, so v
                ' and V share a key.
                numRegGlb = If(row.IsNull("pn_nregiva"), "0", CStr(row("pn_nregiva")))
                tipoReg = If(row.IsNull("pn_tregiva"), " ", CStr(row("pn_tregiva")).ToUpper)
                serRegGlb = If(row.IsNull("pn_alfpro"), " ", CStr(row("pn_alfpro")).ToUpper)
                strRegKey = numRegGlb & tipoReg
                infoReg.numeroRegistro = numRegGlb
                infoReg.serieRegistro = serRegGlb
                ' The first row for a key wins: later rows with the same number and type but
                ' another series are ignored, e.g. rows 1 V x then 1 V y keep series X.
                If numRegGlb.Trim <> "" AndAlso numRegGlb.Trim <> "0" AndAlso Not dictinfo.ContainsKey(strRegKey) Then
                    dictinfo.Add(strRegKey, infoReg)
                    k = strRegKey
                End If
                ' A type A row sets the fallback whether or not its number is valid, and a later A
                ' row overwrites an earlier one.
                If tipoReg = "A" Then
                    numReg = numRegGlb
                    serReg = serRegGlb
                End If
            Next

            ' Example: rows 1 V a and 2 A b give keys 1V and 2A, so the result is 2 and B; if both
            ' rows were type V the result would stay 0 and a blank.
            If dictinfo.Count > 1 Then
                numRegistro = numReg
                serieRegistro = serReg
            ElseIf dictinfo.Count = 1 Then
                numRegistro = dictinfo(k).numeroRegistro
                serieRegistro = dictinfo(k).serieRegistro
            Else
                numRegistro = "0"
                serieRegistro = " "
            End If

            bRet = True
        Catch ex As Exception
            ' The full exception text, stack trace included, is returned, and bRet stays False.
            strMsgErrore = ex.ToString
        End Try
        Return bRet
    End Function

#End Region

End Class
