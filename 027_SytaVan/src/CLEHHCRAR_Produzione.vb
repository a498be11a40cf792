' Builds, for each kind of management record, a list of ClsInfoSalvataggio entries that identify
' it. Each entry holds a table name in TabellaGestionale and a dictionary mapping key field names
' to string values, and its first two keys are always AziendaBusiness and codditt. The first entry
' added is marked bPrincipale = True, and any later entries link related records such as an
' account, a job order, a cost centre or a ledger entry. Every function replaces the ByRef list
' with a new one, fills it and returns True. The only shared state is the pair of e-mail suffix
' constants, which the message-ID method uses to normalize its input.
Partial Public Class CLEHHCRAR

    'Per  solo  ora  riceviamo  una  mail  ha  prendiamo  il
    'MessageID  e  verifichiamo  che  sia  un  identificativo
    'esistente,  in  caso  affermativo erediteremmo  tutte le
    'informazioni e cosi da  poter aprire  una mail  a  scopo
    'consultazione
    Public Const SUFFISSO_EMAIL_INVIO_BOZZA As String = "@bozze.example"
    ''' <summary>
    ''' These suffixes are used together by ConsoleEmail_CreazioneChiaviSalvataggio, which replaces
    ''' every occurrence of the first with the second before building the key. Message IDs obtained
    ''' under either suffix therefore produce the same em_idmsgest value. Changing either constant
    ''' changes which stored e-mail records those keys will match.
    ''' </summary>
    Public Const SUFFISSO_EMAIL_INVIO_DEFINITIVO As String = "0@definitivo.example"

    ''' <summary>
    ''' Builds the key for a contract in nncontras. The contract is included only when numContr is
    ''' positive, so a value of 0 or below leaves the returned list empty while the function still
    ''' returns True.
    ''' </summary>
    Public Shared Function CS_GestContratti_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal numContr As Integer, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        ' Assigning a new list means anything the caller had in the list passed in is dropped
        ' rather than appended to, and the caller's ByRef variable ends up pointing at this new
        ' instance. Every function in this class follows the same pattern.
        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        If numContr > 0 Then
            Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ClsInfoSalvataggio.bPrincipale = True
            ClsInfoSalvataggio.TabellaGestionale = "nncontras"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The dictionary holds strings, so the Integer is converted implicitly; for example,
            ' 42 is stored as "42". Every numeric key in this class relies on that implicit
            ' conversion.
            ClsInfoSalvataggio.ListCampiValore.Add("nnc_numcontr", numContr)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        ' True is returned even when no entry was added, so a caller has to inspect the list's
        ' Count to find out whether a key was produced.
        Return True
    End Function

    ''' <summary>
    ''' Builds the key for a test record in collaudi. The record is added only when numColl is
    ''' positive; annoColl is not checked, so a year of 0 is stored as "0" alongside a valid number.
    ''' </summary>
    Public Shared Function Collaudo_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal annoColl As Integer, ByVal numColl As Integer, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        If numColl > 0 Then
            Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ClsInfoSalvataggio.bPrincipale = True
            ClsInfoSalvataggio.TabellaGestionale = "collaudi"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("ce_annocoll", annoColl)
            ClsInfoSalvataggio.ListCampiValore.Add("ce_progrcoll", numColl)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Always yields exactly one principal tabcage entry, with no check on the codes. CodAnagra is
    ''' stored under an_conto in that same entry instead of in a separate linked entry.
    ''' </summary>
    Public Shared Function Azioni_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "tabcage"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ClsInfoSalvataggio.ListCampiValore.Add("CodAzione", CodAzione)
        ClsInfoSalvataggio.ListCampiValore.Add("an_conto", CodAnagra)
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Yields a principal tabvett entry keyed by codVettore. When codFornitore is nonzero, a second
    ''' non-principal anagra entry linking the supplier account follows it. Negative values count as
    ''' nonzero; for example, codFornitore = 0 gives one entry and codFornitore = 15 gives two.
    ''' </summary>
    Public Shared Function Vettori_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codVettore As Integer, ByVal codFornitore As Integer, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "tabvett"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ClsInfoSalvataggio.ListCampiValore.Add("tb_codvett", codVettore)
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        ' The test is <> 0, not > 0 as in FE_BUS_CreazioneChiaviSalvataggio, so a negative code
        ' still adds the anagra link.
        If codFornitore <> 0 Then
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ClsInfoSalvataggio.bPrincipale = False
            ClsInfoSalvataggio.TabellaGestionale = "anagra"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("an_conto", codFornitore)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Yields one principal emails entry keyed by the message ID, after the draft suffix has been
    ''' rewritten to the definitive one. Because messageId is ByVal, the rewrite does not change the
    ''' caller's string. A messageId of Nothing makes the Replace call throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Shared Function ConsoleEmail_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal messageId As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        'Al sottoscritto è brillata un'idea
        'Le email recuperate con la stringa
        'di autenticazione XXXXXX + SUFFISSO_EMAIL_INVIO_BOZZA
        'sono email da NON memorizzare sui database
        'tipo emails, ma automaticamente devono collidere
        'con quelle che sono, ad esempio, spedite con
        'il + anzichè con il -
        'Questo per dire cosa ?
        'Semplicemente che per tutto il resto della mia
        'esistenza dò per scontato che il MessageId
        'in collisione sia del tipo XXXXXX + SUFFISSO_EMAIL_INVIO_DEFINITIVO
        messageId = messageId.Replace(SUFFISSO_EMAIL_INVIO_BOZZA, SUFFISSO_EMAIL_INVIO_DEFINITIVO)

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "emails"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' This is the normalized ID. For example, an ID ending in SUFFISSO_EMAIL_INVIO_BOZZA is
        ' stored with SUFFISSO_EMAIL_INVIO_DEFINITIVO in its place, and an ID containing neither
        ' suffix is stored unchanged.
        ClsInfoSalvataggio.ListCampiValore.Add("em_idmsgest", messageId)
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Builds up to six entries in a fixed order: fetestmag (principal, always), then testmag,
    ''' anagra, commess, tabcena and prinot. Each later entry has its own condition.
    ''' bPerFascicolazione suppresses only the anagra, commess and tabcena links. For example,
    ''' tipork "A", contoCliForn 100, commeca 0, codcena 5, numRegPN 0 and bPerFascicolazione False
    ''' give fetestmag, testmag, anagra and tabcena. With bPerFascicolazione True, the same input
    ''' gives only fetestmag and testmag.
    ''' </summary>
    Public Shared Function FE_BUS_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal numRegPN As Integer, ByVal dataRegPN As DateTime, ByVal contoCliForn As Integer, ByVal commeca As Integer, ByVal codcena As Integer, ByVal bPerFascicolazione As Boolean, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "fetestmag"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The fetestmag key is tipork, anno, serie and numero under fe_tm_ field names. The
        ' optional testmag entry below reuses the same four values under tm_ names.
        ClsInfoSalvataggio.ListCampiValore.Add("fe_tm_tipork", tipork)
        ClsInfoSalvataggio.ListCampiValore.Add("fe_tm_anno", anno)
        ClsInfoSalvataggio.ListCampiValore.Add("fe_tm_serie", serie)
        ClsInfoSalvataggio.ListCampiValore.Add("fe_tm_numdoc", numero)
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        'SONO UNA FATTURA ELETTRONICA
        If (tipork <> "-" And tipork <> "+") Then
            'PRIMA TESTATA
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' This entry is added when tipork is neither "-" nor "+". Those two values therefore
            ' yield only the fetestmag entry plus any accounting links, never a testmag entry.
            ClsInfoSalvataggio.bPrincipale = False
            ClsInfoSalvataggio.TabellaGestionale = "testmag"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
            ClsInfoSalvataggio.ListCampiValore.Add("tm_anno", anno)
            ClsInfoSalvataggio.ListCampiValore.Add("tm_serie", serie)
            ClsInfoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        'VOCAZIONI CONTABILI ?
        If (contoCliForn > 0 And Not bPerFascicolazione) Then
            'PRIMA VOCAZIONE CONTABILE
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' Added only for a positive contoCliForn with bPerFascicolazione False; zero or
            ' negative accounts are skipped.
            ClsInfoSalvataggio.bPrincipale = False
            ' ForzaRicerca is explicitly set to False on the anagra, commess and tabcena links.
            ' The fetestmag, testmag and prinot entries leave it at whatever value
            ' ClsInfoSalvataggio gives by default.
            ClsInfoSalvataggio.ForzaRicerca = False
            ClsInfoSalvataggio.TabellaGestionale = "anagra"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        'COMMESSA ?
        If (commeca > 0 And Not bPerFascicolazione) Then
            'PRIMA VOCAZIONE CONTABILE
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' Added only for a positive commeca with bPerFascicolazione False, keyed by co_comme.
            ClsInfoSalvataggio.bPrincipale = False
            ClsInfoSalvataggio.ForzaRicerca = False
            ClsInfoSalvataggio.TabellaGestionale = "commess"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("co_comme", commeca)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        'CENTRO DI COSTO ?
        If (codcena > 0 And Not bPerFascicolazione) Then
            'PRIMA VOCAZIONE CONTABILE
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' Added only for a positive codcena with bPerFascicolazione False, keyed by
            ' tb_codcena.
            ClsInfoSalvataggio.bPrincipale = False
            ClsInfoSalvataggio.ForzaRicerca = False
            ClsInfoSalvataggio.TabellaGestionale = "tabcena"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ClsInfoSalvataggio.ListCampiValore.Add("tb_codcena", codcena)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        'ALLACCIAMO ANCHE LA PRIMA NOTA SE SIAMO IN CALCOLO DEL DOCUMENTO
        If numRegPN Then
            'PRIMA NOTA
            ClsInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
            ' The preceding If converts numRegPN from Integer to Boolean, so any nonzero value,
            ' negative included, adds this prinot entry, and 0 does not. Unlike the three links
            ' above, bPerFascicolazione has no effect on this entry.
            ClsInfoSalvataggio.bPrincipale = False
            ClsInfoSalvataggio.TabellaGestionale = "prinot"
            ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' Format with "dd/MM/yyyy" pads day and month to two digits and writes a four-digit
            ' year. In a .NET custom format, "/" becomes the current culture's date separator, so
            ' the stored text depends on the culture the code runs under.
            ClsInfoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
            ClsInfoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN)
            listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Yields one principal entry in lanberia_cart_elettr_categorie_bf, keyed by the six drawing
    ''' fields. That gives 8 keys in total, or 9 when bConsideraCodCategoria adds the category. The
    ''' string arguments are stored exactly as given, without trimming.
    ''' </summary>
    Public Shared Function CE_Disegno_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codDisegno As String, ByVal partNumber As String, ByVal codCliente As Integer, ByVal codTipologia As Integer, ByVal codNumero As Integer, ByVal codRevisione As String, ByVal codCategoria As Integer, ByVal bConsideraCodCategoria As Boolean, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "lanberia_cart_elettr_categorie_bf"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_disegno", codDisegno)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_part_number", partNumber)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_cliente", codCliente)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_tipologia", codTipologia)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_nr_disegno", codNumero)
        ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_revisione", codRevisione)
        ' When the flag is False, the category key is omitted altogether rather than stored as 0,
        ' so the key identifies the drawing regardless of category.
        If bConsideraCodCategoria Then
            ClsInfoSalvataggio.ListCampiValore.Add("cect_cod_categoria_bf", codCategoria)
        End If
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Identifies a tool-category row in lanberia_cart_elettr_utens_categorie_bf by its utct_id
    ''' alone. The overload below targets the same table through the article, phase and setup
    ''' fields.
    ''' </summary>
    Public Shared Function CE_Utensili_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal guidSezioneCategoriaUtensili As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "lanberia_cart_elettr_utens_categorie_bf"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_id", guidSezioneCategoriaUtensili)
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Same table as the previous overload, but the key is built from seven utct_ fields, giving 9
    ''' keys, or 10 when bConsideraCodCategoria adds utct_cod_categoria_bf. revisione and
    ''' codArticolo are stored untrimmed.
    ''' </summary>
    Public Shared Function CE_Utensili_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codArticolo As String, ByVal fase As Integer, ByVal codCentroLavoro As Integer, ByVal anno As Integer, ByVal numero As Integer, ByVal revisione As String, ByVal idSetup As Integer, ByVal codCategoria As Integer, ByVal bConsideraCodCategoria As Boolean, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        Dim ClsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        ClsInfoSalvataggio.bPrincipale = True
        ClsInfoSalvataggio.TabellaGestionale = "lanberia_cart_elettr_utens_categorie_bf"
        ClsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ClsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        ClsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_codart", codArticolo)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_fase", fase)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_codcent", codCentroLavoro)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_anno", anno)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_numero", numero)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_revisione", revisione)
        ClsInfoSalvataggio.ListCampiValore.Add("utct_id_setup", idSetup)
        If bConsideraCodCategoria Then
            ClsInfoSalvataggio.ListCampiValore.Add("utct_cod_categoria_bf", codCategoria)
        End If
        listaInformazioniSalvataggio.Add(ClsInfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Delegates to the six-argument overload with bSoloPrincipale = False, so the resulting key
    ''' carries no Principale entry.
    ''' </summary>
    Public Shared Function PM_Macchine_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        Return PM_Macchine_CreazioneChiaviSalvataggio(codAzienda, codditt, IdMacchina, Matricola, listaInformazioniSalvataggio, False)

    End Function

    ''' <summary>
    ''' Yields one principal artico entry keyed by mc_idmacchina and mc_matricola. When
    ''' bSoloPrincipale is True, it also adds the literal pair Principale = "S", making four keys
    ''' instead of three.
    ''' </summary>
    Public Shared Function PM_Macchine_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio), ByVal bSoloPrincipale As Boolean) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim clsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        clsInfoSalvataggio.bPrincipale = True
        clsInfoSalvataggio.TabellaGestionale = "artico"
        clsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        clsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        clsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        clsInfoSalvataggio.ListCampiValore.Add("mc_idmacchina", IdMacchina)
        clsInfoSalvataggio.ListCampiValore.Add("mc_matricola", Matricola)
        If bSoloPrincipale Then
            clsInfoSalvataggio.ListCampiValore.Add("Principale", "S")
        End If
        listaInformazioniSalvataggio.Add(clsInfoSalvataggio)

        Return True

    End Function

    ''' <summary>
    ''' Yields one principal dbnote entry with ten keys. codDb, codPadre, versione and codCiclo are
    ''' trimmed, and any of them being Nothing throws a NullReferenceException. The three Integer
    ''' arguments are converted implicitly to strings.
    ''' </summary>
    Public Shared Function VersioniDb_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codDb As String, ByVal dataIniVal As DateTime, ByVal codLotto As Integer, ByVal commessa As Integer, ByVal codCliente As Integer, ByVal codPadre As String, ByVal versione As String, ByVal codCiclo As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim clsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        clsInfoSalvataggio.bPrincipale = True
        clsInfoSalvataggio.TabellaGestionale = "dbnote"
        clsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        clsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        clsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_coddb", codDb.Trim)
        ' DateTime.ToString with "dd/MM/yyyy" follows the same culture-dependent separator rule as
        ' the Format call in FE_BUS_CreazioneChiaviSalvataggio. Any time-of-day part of dataIniVal
        ' is dropped.
        clsInfoSalvataggio.ListCampiValore.Add("dbn_dtinval", dataIniVal.ToString("dd/MM/yyyy"))
        clsInfoSalvataggio.ListCampiValore.Add("dbn_lottoin", codLotto)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_commeca", commessa)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_codclie", codCliente)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_codpadre", codPadre.Trim)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_vers", versione.Trim)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_codcicl", codCiclo.Trim)
        listaInformazioniSalvataggio.Add(clsInfoSalvataggio)

        Return True

    End Function

    ''' <summary>
    ''' A reduced overload for the same dbnote table with only three keys. It trims codDb the same
    ''' way as the full overload, so " X " and "X" yield the same dbn_coddb value.
    ''' </summary>
    Public Shared Function VersioniDb_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codDb As String, ByRef listaInformazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean

        listaInformazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

        'PRIMA TESTATA
        Dim clsInfoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio
        clsInfoSalvataggio.bPrincipale = True
        clsInfoSalvataggio.TabellaGestionale = "dbnote"
        clsInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        clsInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        clsInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        clsInfoSalvataggio.ListCampiValore.Add("dbn_coddb", codDb.Trim)
        listaInformazioniSalvataggio.Add(clsInfoSalvataggio)

        Return True

    End Function

#Region "Costanti interne"

    ''' <summary>
    ''' A private value type that pairs numeroRegistro with serieRegistro, both held as strings.
    ''' </summary>
    Private Structure structReg
        Dim numeroRegistro As String
        Dim serieRegistro As String
    End Structure

#End Region

End Class
