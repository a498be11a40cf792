Option Strict Off
Option Explicit On

Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHCRAR

    ''' <summary>
    ''' Builds one movord key without mo_riga, so it identifies the whole order rather than a single
    ''' line. Always returns True.
    ''' </summary>
    Public Shared Function OrdiniRigaAll_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                    ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer,
                                                                    ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean

        ' The ByRef list is replaced, not appended to.
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)

        Dim CIN As ClsInfoSalvataggio
        CIN = New ClsInfoSalvataggio
        CIN.bPrincipale = True
        CIN.TabellaGestionale = "movord"
        ' Each entry gets its own new dictionary, and Dictionary.Add throws on a repeated field
        ' name, so every field name appears once per entry.
        CIN.ListCampiValore = New Dictionary(Of String, String)
        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
        CIN.ListCampiValore.Add("codditt", codditt)
        CIN.ListCampiValore.Add("mo_tipork", tipork)
        ' Integers are turned into text by CStr with no padding, so anno 7 is stored as "7" and
        ' numero 120 as "120". String arguments, including Nothing, are stored as passed.
        CIN.ListCampiValore.Add("mo_anno", CStr(anno))
        CIN.ListCampiValore.Add("mo_serie", serie)
        CIN.ListCampiValore.Add("mo_numord", CStr(numero))
        ' When the method returns, the list holds exactly this one principal entry.
        listaInformazioniSalvataggio.Add(CIN)

        Return True

    End Function

    ''' <summary>
    ''' The line key (principal, with mo_riga) comes first, then the order header key built from the
    ''' same values under the td_ field names. Always returns True.
    ''' </summary>
    Public Shared Function OrdiniRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String,
                                                                    ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                    ByVal numeroOrd As Integer, ByVal numeroRiga As Integer,
                                                                    ByRef listaInformazioniFascicolazione As List(Of ClsInfoSalvataggio)) As Boolean

        'creo la lista
        listaInformazioniFascicolazione = New List(Of ClsInfoSalvataggio)

        ' The line entry is built first and marked principal, so the principal line key sits at
        ' index 0 and the testord key at index 1.
        Dim CIN As ClsInfoSalvataggio
        CIN = New ClsInfoSalvataggio
        CIN.bPrincipale = True
        CIN.TabellaGestionale = "movord"
        CIN.ListCampiValore = New Dictionary(Of String, String)
        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
        CIN.ListCampiValore.Add("codditt", codditt)
        CIN.ListCampiValore.Add("mo_tipork", tipork)
        CIN.ListCampiValore.Add("mo_anno", CStr(anno))
        CIN.ListCampiValore.Add("mo_serie", serie)
        CIN.ListCampiValore.Add("mo_numord", CStr(numeroOrd))
        ' mo_riga is the only field that sets this key apart from the order-level key built by
        ' OrdiniRigaAll_CreazioneChiaviSalvataggio; numeroRiga 3 is stored as "3".
        CIN.ListCampiValore.Add("mo_riga", CStr(numeroRiga))
        listaInformazioniFascicolazione.Add(CIN)

        ' CIN now points to a fresh object. The first entry is already in the list, so reassigning
        ' the variable leaves that entry untouched.
        CIN = New ClsInfoSalvataggio
        CIN.bPrincipale = False
        ' The header key has no line field, so every line of the same order produces an identical
        ' testord entry.
        CIN.TabellaGestionale = "testord"
        CIN.ListCampiValore = New Dictionary(Of String, String)
        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
        CIN.ListCampiValore.Add("codditt", codditt)
        CIN.ListCampiValore.Add("td_tipork", tipork)
        CIN.ListCampiValore.Add("td_anno", CStr(anno))
        CIN.ListCampiValore.Add("td_serie", serie)
        CIN.ListCampiValore.Add("td_numord", CStr(numeroOrd))
        listaInformazioniFascicolazione.Add(CIN)

        Return True

    End Function

    ''' <summary>
    ''' This is the shortest overload. It forwards to the overload that takes a header job and
    ''' centre, which forwards to the full builder with a Nothing lot table. A call here yields
    ''' header, account, lead, item, row job, row centre and journal keys, but never header job,
    ''' header centre or lot keys.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                             ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer,
                                                             ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable,
                                                             ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable,
                                                             ByVal numRegPN As Integer,
                                                             ByVal dataRegPN As Date,
                                                             ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean,
                                                             ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean,
                                                             ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean

        ' Header job and centre are passed as 0, so only the row tables contribute commess and
        ' tabcena keys.
        Return DocMag_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero,
                                          contoCliForn, ltLeads, dtDistinctArticoli, dtDistinctCommesse, dtDistinctCentri,
                                          numRegPN, dataRegPN, 0, 0,
                                                 bForzaViewDocCliente, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentri, bForzaViewDocLeads, listaInformazioniSalvataggio)

    End Function

    ''' <summary>
    ''' This overload adds a header job (commeca) and a header centre (codcena) to the parameters.
    ''' The full builder adds a key for each of them only when the value is greater than zero.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                             ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer,
                                                             ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable,
                                                             ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable,
                                                             ByVal numRegPN As Integer,
                                                             ByVal dataRegPN As Date,
                                                             ByVal commeca As Integer, ByVal codcena As Integer,
                                                             ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean,
                                                             ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean,
                                                             ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean

        ' Passes no lot table, so this overload never adds lot keys.
        Dim dtDistinctLotti As DataTable = Nothing

        ' The argument list matches this overload's parameters, with the lot table inserted after
        ' dtDistinctCentri.
        Return DocMag_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero,
                                          contoCliForn, ltLeads, dtDistinctArticoli, dtDistinctCommesse, dtDistinctCentri, dtDistinctLotti,
                                          numRegPN, dataRegPN, commeca, codcena,
                                          bForzaViewDocCliente, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentri, bForzaViewDocLeads, listaInformazioniSalvataggio)

    End Function

    ''' <summary>
    ''' The full builder walks its inputs in a fixed sequence and appends one entry per key. The
    ''' item, job and centre tables are read with For Each and must not be Nothing; ltLeads and
    ''' dtDistinctLotti may be Nothing. No de-duplication is done, so a repeated row or lead, or a
    ''' header job equal to a row job, gives repeated entries with the same fields. Example: two
    ''' item rows, header job 5, one row job 5, an empty centre table, no leads and numRegPN 0 give
    ''' testmag, anagra, two artico and two commess entries.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                             ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer,
                                                             ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable,
                                                             ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable, ByVal dtDistinctLotti As DataTable,
                                                             ByVal numRegPN As Integer,
                                                             ByVal dataRegPN As Date,
                                                             ByVal commeca As Integer, ByVal codcena As Integer,
                                                             ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean,
                                                             ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean,
                                                             ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean


        ' dr is shared by the item, job, centre and lot loops. Each For Each reassigns it, so no
        ' value carries over between loops.
        Dim dr As DataRow = Nothing

        ' The ByRef list is replaced, not appended to, so anything the caller held in it is
        ' dropped.
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)


        '------------------------------------------------------------------------------------------------------
        Dim CIN As ClsInfoSalvataggio
        CIN = New ClsInfoSalvataggio
        ' The document header is always the first entry and the only principal one. Secondary
        ' entries follow in a fixed order: account, leads, items, header job, row jobs, header
        ' centre, row centres, journal entry, lots. ForzaRicerca is left at its default on the
        ' header and journal entries.
        CIN.bPrincipale = True
        ' The header key fields use the tm_ prefix. tm_numdoc receives numero, the same value the
        ' filing method writes into mm_numdoc.
        CIN.TabellaGestionale = "testmag"
        CIN.ListCampiValore = New Dictionary(Of String, String)
        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
        CIN.ListCampiValore.Add("codditt", codditt)
        CIN.ListCampiValore.Add("tm_tipork", tipork)
        CIN.ListCampiValore.Add("tm_anno", CStr(anno))
        CIN.ListCampiValore.Add("tm_serie", serie)
        CIN.ListCampiValore.Add("tm_numdoc", CStr(numero))
        listaInformazioniSalvataggio.Add(CIN)

        ' The account entry takes its ForzaRicerca from bForzaViewDocCliente. Leads, items, jobs
        ' and centres take theirs from their own flags, and lots share the items flag.
        CIN = New ClsInfoSalvataggio
        CIN.bPrincipale = False
        CIN.ForzaRicerca = bForzaViewDocCliente
        CIN.TabellaGestionale = "anagra"
        CIN.ListCampiValore = New Dictionary(Of String, String)
        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
        CIN.ListCampiValore.Add("codditt", codditt)
        ' The account key is added unconditionally; an account of 0 still produces an anagra
        ' entry.
        CIN.ListCampiValore.Add("an_conto", CStr(contoCliForn))
        listaInformazioniSalvataggio.Add(CIN)

        '3 Marzo 2020
        'NUOVO INSERIMENTO SU AZIENDE MULTI ANAGRAFICHE
        If ltLeads IsNot Nothing Then
            ' Leads are taken in list order. Zero and negative numbers are skipped, and an empty
            ' list adds nothing.
            For Each numLead As Integer In ltLeads
                If numLead > 0 Then
                    CIN = New ClsInfoSalvataggio
                    CIN.bPrincipale = False
                    CIN.ForzaRicerca = bForzaViewDocLeads
                    CIN.TabellaGestionale = "leads"
                    CIN.ListCampiValore = New Dictionary(Of String, String)
                    CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    CIN.ListCampiValore.Add("codditt", codditt)
                    ' le_codlead stores the number as plain text, so 42 becomes "42".
                    CIN.ListCampiValore.Add("le_codlead", CStr(numLead))
                    listaInformazioniSalvataggio.Add(CIN)
                End If
            Next
        End If

        'articoli
        For Each dr In dtDistinctArticoli.Rows
            ' Every item row yields an entry with no check on the code. Duplicate codes in the
            ' table are not filtered and give duplicate artico entries.
            CIN = New ClsInfoSalvataggio
            CIN.bPrincipale = False
            CIN.ForzaRicerca = bForzaViewDocArticoli
            CIN.TabellaGestionale = "artico"
            CIN.ListCampiValore = New Dictionary(Of String, String)
            CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
            CIN.ListCampiValore.Add("codditt", codditt)
            ' ec_codart is read by name, so the table needs that column; CStr of a DBNull value
            ' throws InvalidCastException.
            CIN.ListCampiValore.Add("ar_codart", CStr(dr("ec_codart")))
            listaInformazioniSalvataggio.Add(CIN)
        Next

        'commessa in testata
        If commeca > 0 Then
            ' The header job is tested with > 0 while the row jobs use <> 0. A negative commeca is
            ' therefore skipped here, but a negative ec_commeca still gets a key.
            CIN = New ClsInfoSalvataggio
            CIN.bPrincipale = False
            ' Header and row jobs share bForzaViewDocCommesse, and both go to the commess table
            ' under co_comme.
            CIN.ForzaRicerca = bForzaViewDocCommesse
            CIN.TabellaGestionale = "commess"
            CIN.ListCampiValore = New Dictionary(Of String, String)
            CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
            CIN.ListCampiValore.Add("codditt", codditt)
            CIN.ListCampiValore.Add("co_comme", CStr(commeca))
            listaInformazioniSalvataggio.Add(CIN)
        End If

        'commesse
        For Each dr In dtDistinctCommesse.Rows
            ' Rows with job 0 are skipped, but negative values still produce keys. CInt on DBNull
            ' throws, so the column must be filled.
            If CInt(dr("ec_commeca")) <> 0 Then
                CIN = New ClsInfoSalvataggio
                CIN.bPrincipale = False
                CIN.ForzaRicerca = bForzaViewDocCommesse
                CIN.TabellaGestionale = "commess"
                CIN.ListCampiValore = New Dictionary(Of String, String)
                CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                CIN.ListCampiValore.Add("codditt", codditt)
                ' The key is CStr of the raw cell, not of the CInt used in the test, so the stored
                ' text follows the cell's own type.
                CIN.ListCampiValore.Add("co_comme", CStr(dr("ec_commeca")))
                listaInformazioniSalvataggio.Add(CIN)
            End If
        Next

        'centro in testata
        If codcena > 0 Then
            ' The header centre uses the same > 0 test as the header job. The codcena of 0 passed
            ' by the shortest overload never adds an entry.
            CIN = New ClsInfoSalvataggio
            CIN.bPrincipale = False
            CIN.ForzaRicerca = bForzaViewDocCentri
            CIN.TabellaGestionale = "tabcena"
            CIN.ListCampiValore = New Dictionary(Of String, String)
            CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
            CIN.ListCampiValore.Add("codditt", codditt)
            CIN.ListCampiValore.Add("tb_codcena", CStr(codcena))
            listaInformazioniSalvataggio.Add(CIN)
        End If

        'centri
        For Each dr In dtDistinctCentri.Rows
            ' Rows with centre 0 are skipped; negative values still produce keys. A DBNull in the
            ' column throws.
            If CInt(dr("ec_codcena")) <> 0 Then
                ' Row centres share bForzaViewDocCentri with the header centre. They are tabcena
                ' entries under tb_codcena, with the text taken from the raw cell.
                CIN = New ClsInfoSalvataggio
                CIN.bPrincipale = False
                CIN.ForzaRicerca = bForzaViewDocCentri
                CIN.TabellaGestionale = "tabcena"
                CIN.ListCampiValore = New Dictionary(Of String, String)
                CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                CIN.ListCampiValore.Add("codditt", codditt)
                CIN.ListCampiValore.Add("tb_codcena", CStr(dr("ec_codcena")))
                listaInformazioniSalvataggio.Add(CIN)
            End If
        Next

        'primanota
        If numRegPN <> 0 Then
            ' Any non-zero registration number, negative included, adds a journal entry here,
            ' whereas the filing method requires numRegPN > 0.
            CIN = New ClsInfoSalvataggio
            CIN.bPrincipale = False
            CIN.TabellaGestionale = "prinot"
            CIN.ListCampiValore = New Dictionary(Of String, String)
            CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
            CIN.ListCampiValore.Add("codditt", codditt)
            ' Day and month are zero-padded to two digits. The "/" in the pattern is the current
            ' culture's date separator, so the stored text follows the thread culture.
            CIN.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
            ' The journal key pairs the formatted date with the number. With numRegPN 0 no entry
            ' exists and dataRegPN is ignored.
            CIN.ListCampiValore.Add("pn_numreg", CStr(numRegPN))
            listaInformazioniSalvataggio.Add(CIN)
        End If

        'lotti
        If dtDistinctLotti IsNot Nothing Then
            ' The lot table is optional. When it is present it needs both ec_lotto and ec_codart,
            ' because each lot key carries its item code.
            For Each dr In dtDistinctLotti.Rows
                ' Lots with value 0 are skipped and negative values are kept, as for jobs; a
                ' DBNull in ec_lotto throws on CInt.
                If CInt(dr("ec_lotto")) <> 0 Then
                    CIN = New ClsInfoSalvataggio
                    CIN.bPrincipale = False
                    ' Lot entries reuse the items flag, so bForzaViewDocArticoli sets ForzaRicerca
                    ' on both artico and analotti entries.
                    CIN.ForzaRicerca = bForzaViewDocArticoli
                    CIN.TabellaGestionale = "analotti"
                    CIN.ListCampiValore = New Dictionary(Of String, String)
                    CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    CIN.ListCampiValore.Add("codditt", codditt)
                    CIN.ListCampiValore.Add("alo_lotto", CStr(dr("ec_lotto")))
                    CIN.ListCampiValore.Add("alo_codart", CStr(dr("ec_codart")))
                    listaInformazioniSalvataggio.Add(CIN)
                End If
            Next
        End If


        ' The return value carries no information about what was built. Callers read the list,
        ' whose first entry is always the testmag header.
        Return True

    End Function

    ''' <summary>
    ''' Builds filing keys for a warehouse document: the header, each body line with its linked
    ''' order header and order line, the journal entry and the electronic invoice. Always returns
    ''' True, even when no key is built.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String,
                                                                ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer,
                                                                 ByVal dtCorpo As DataTable,
                                                                 ByVal numRegPN As Integer,
                                                                 ByVal dataRegPN As Date,
                                                                 ByVal nomeFattElettr As String,
                                                                 ByVal idSdi As String,
                                                                 ByRef listaInformazioniFascicolazione As List(Of ClsInfoSalvataggio)) As Boolean
        ' CIN is reassigned for each entry, and i indexes the rows of dtCorpo.
        Dim CIN As ClsInfoSalvataggio
        Dim i As Integer

        'ddt
        'documento mag 
        'movmag 

        'creo la lista
        listaInformazioniFascicolazione = New List(Of ClsInfoSalvataggio)

        ' Types are matched upper-cased, but the keys keep tipork as passed, so "a" matches here
        ' and is stored as "a". Any other type returns True with an empty list; a Nothing tipork
        ' throws on ToUpper.
        Select Case tipork.ToUpper
            ' Twelve document types are handled, and each gets the same set of keys. Adding a type
            ' here also gives it movmag and order keys from dtCorpo.
            Case "A", "B", "C", "E", "J", "L", "M", "N", "S", "Z", "T", "U"
                'documento di magazzino
                'testmag
                CIN = New ClsInfoSalvataggio
                ' The warehouse document header is placed first and is the only principal entry.
                CIN.bPrincipale = True
                CIN.TabellaGestionale = "testmag"
                CIN.ListCampiValore = New Dictionary(Of String, String)
                CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                CIN.ListCampiValore.Add("codditt", codditt)
                CIN.ListCampiValore.Add("tm_tipork", tipork)
                CIN.ListCampiValore.Add("tm_anno", CStr(anno))
                CIN.ListCampiValore.Add("tm_serie", serie)
                CIN.ListCampiValore.Add("tm_numdoc", CStr(numero))
                listaInformazioniFascicolazione.Add(CIN)

                'movmag
                For i = 0 To dtCorpo.Rows.Count - 1
                    ' One movmag entry is added per body row, in table order. An empty dtCorpo
                    ' yields none and Rows(0) is never read; a Nothing dtCorpo throws on Rows.
                    CIN = New ClsInfoSalvataggio
                    CIN.bPrincipale = False
                    CIN.TabellaGestionale = "movmag"
                    CIN.ListCampiValore = New Dictionary(Of String, String)
                    CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    ' Company, type, year and series come from the first body row for every line,
                    ' and only the line number is read from row i, so dtCorpo is expected to hold
                    ' the lines of one document; mm_numdoc comes from the numero argument, not
                    ' from the row.
                    CIN.ListCampiValore.Add("codditt", dtCorpo.Rows(0)("codditt"))
                    ' Row values are Objects, and Option Strict Off lets them convert implicitly
                    ' to String for the dictionary. A DBNull cell throws at that conversion.
                    CIN.ListCampiValore.Add("mm_tipork", dtCorpo.Rows(0)("ec_tipork"))
                    CIN.ListCampiValore.Add("mm_anno", dtCorpo.Rows(0)("ec_anno"))
                    CIN.ListCampiValore.Add("mm_serie", dtCorpo.Rows(0)("ec_serie"))
                    CIN.ListCampiValore.Add("mm_numdoc", CStr(numero))
                    ' mm_riga is the only value taken from row i, so two lines of the same
                    ' document differ only in this field.
                    CIN.ListCampiValore.Add("mm_riga", dtCorpo.Rows(i)("ec_riga"))
                    listaInformazioniFascicolazione.Add(CIN)

                    'ordine
                    If CInt(dtCorpo.Rows(i)("ec_ornum")) <> 0 Then
                        'testord
                        CIN = New ClsInfoSalvataggio
                        ' An order link exists when ec_ornum is non-zero. The column is read
                        ' through CInt, so a DBNull there throws.
                        CIN.bPrincipale = False
                        CIN.TabellaGestionale = "testord"
                        CIN.ListCampiValore = New Dictionary(Of String, String)
                        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        ' Unlike the movmag key, the order keys read every field from row i.
                        CIN.ListCampiValore.Add("codditt", dtCorpo.Rows(i)("codditt"))
                        CIN.ListCampiValore.Add("td_tipork", dtCorpo.Rows(i)("ec_ortipo"))
                        CIN.ListCampiValore.Add("td_anno", dtCorpo.Rows(i)("ec_oranno"))
                        CIN.ListCampiValore.Add("td_serie", dtCorpo.Rows(i)("ec_orserie"))
                        ' td_numord keeps the raw cell value, turned into text only by the
                        ' implicit conversion.
                        CIN.ListCampiValore.Add("td_numord", dtCorpo.Rows(i)("ec_ornum"))
                        listaInformazioniFascicolazione.Add(CIN)

                        'movord
                        CIN = New ClsInfoSalvataggio
                        ' The movord entry adds ec_orriga, so it points to the order line. Several
                        ' body lines drawn from one order each repeat the same testord entry, but
                        ' they get distinct movord entries when their order lines differ.
                        CIN.bPrincipale = False
                        CIN.TabellaGestionale = "movord"
                        CIN.ListCampiValore = New Dictionary(Of String, String)
                        CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        CIN.ListCampiValore.Add("codditt", dtCorpo.Rows(i)("codditt"))
                        CIN.ListCampiValore.Add("mo_tipork", dtCorpo.Rows(i)("ec_ortipo"))
                        CIN.ListCampiValore.Add("mo_anno", dtCorpo.Rows(i)("ec_oranno"))
                        CIN.ListCampiValore.Add("mo_serie", dtCorpo.Rows(i)("ec_orserie"))
                        CIN.ListCampiValore.Add("mo_numord", dtCorpo.Rows(i)("ec_ornum"))
                        CIN.ListCampiValore.Add("mo_riga", dtCorpo.Rows(i)("ec_orriga"))
                        listaInformazioniFascicolazione.Add(CIN)
                    End If
                Next

                'ANCHE PER PRIMA NOTA... 25/11/2019
                If numRegPN > 0 Then
                    ' Only a positive registration number adds the journal entry. A value of 0 or
                    ' below skips it, and dataRegPN is then unused.
                    CIN = New ClsInfoSalvataggio
                    CIN.bPrincipale = False
                    CIN.TabellaGestionale = "prinot"
                    CIN.ListCampiValore = New Dictionary(Of String, String)
                    CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    CIN.ListCampiValore.Add("codditt", codditt)
                    ' Same pattern as the save keys, so the same registration yields the same key
                    ' text when saving and when filing.
                    CIN.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
                    CIN.ListCampiValore.Add("pn_numreg", CStr(numRegPN))
                    listaInformazioniFascicolazione.Add(CIN)
                End If

                ' A blank or whitespace-only name skips the invoice key, and a Nothing name throws
                ' on Trim. idSdi is stored as passed, even when empty.
                If nomeFattElettr.Trim <> "" Then
                    ' The electronic invoice entry is keyed by the untrimmed name, so spaces
                    ' around it are kept in ie_nome_fattura even though the test trims them.
                    CIN = New ClsInfoSalvataggio
                    CIN.bPrincipale = False
                    CIN.TabellaGestionale = "LANBERIA_FEPA_Fatture"
                    CIN.ListCampiValore = New Dictionary(Of String, String)
                    CIN.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    CIN.ListCampiValore.Add("codditt", codditt)
                    CIN.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
                    CIN.ListCampiValore.Add("ie_id_sdi", idSdi)
                    listaInformazioniFascicolazione.Add(CIN)
                End If

        End Select


        ' True is returned for every tipork, including unlisted types that leave the list empty,
        ' so an empty list is the only sign that no key applies.
        Return True


    End Function


#Region " Fattura differita - Raggruppamento "


    ''' <summary>
    ''' This is the shortest row-level overload. It fills in the lot values and passes everything
    ''' else through, reaching the longest overload in two more steps.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal riga As Integer,
                                                        ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer),
                                                        ByVal codArticolo As String, ByVal codCommessa As Integer, ByVal codCentro As Integer,
                                                        ByVal bCollegaTestata As Boolean,
                                                        ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentro As Boolean,
                                                        ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' Delegates with lot 0 and an empty alphanumeric lot.
        Dim codLotto = 0
        ' The empty alphanumeric lot pairs with the zero numeric lot, and both go in the lot
        ' positions just before bCollegaTestata.
        Dim codLottoAlfanumerico As String = ""
        ' The arguments keep their order; only codLotto and codLottoAlfanumerico are inserted
        ' after codCentro.
        Return DocMagRiga_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, riga,
                                            contoCliForn, ltLeads, codArticolo, codCommessa, codCentro, codLotto, codLottoAlfanumerico,
                                            bCollegaTestata, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentro, listaInformazioniSalvataggio)
    End Function

    ''' <summary>
    ''' The lot values pass through unchanged. Only the four order arguments before
    ''' listaInformazioniSalvataggio are added.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal riga As Integer,
                                                        ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer),
                                                        ByVal codArticolo As String, ByVal codCommessa As Integer, ByVal codCentro As Integer, ByVal codLotto As Integer, ByVal codLottoAlfanumerico As String,
                                                        ByVal bCollegaTestata As Boolean,
                                                        ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentro As Boolean,
                                                        ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' Delegates with an empty order type and series and a zero order year and number.
        Return DocMagRiga_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, riga,
                                            contoCliForn, ltLeads, codArticolo, codCommessa, codCentro, codLotto, codLottoAlfanumerico,
                                            bCollegaTestata, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentro, "", 0, "", 0, listaInformazioniSalvataggio)
    End Function

    ''' <summary>
    ''' The order type, year, series and number supplied by the caller are passed on unchanged with
    ''' every other argument. The ByRef list is passed through too, so the list the callee assigns
    ''' becomes the caller's list.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal riga As Integer,
                                                    ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer),
                                                    ByVal codArticolo As String, ByVal codCommessa As Integer, ByVal codCentro As Integer, codLotto As Integer, ByVal codLottoAlfanumerico As String,
                                                    ByVal bCollegaTestata As Boolean,
                                                    ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentro As Boolean,
                                                    ByVal ordine_tipork As String, ByVal ordine_anno As Integer, ByVal ordine_serie As String, ByVal ordine_numero As Integer,
                                                    ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' Delegates with an extra trailing 0.
        Return DocMagRiga_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, riga,
                                           contoCliForn, ltLeads, codArticolo, codCommessa, codCentro, codLotto, codLottoAlfanumerico,
                                           bCollegaTestata, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentro, ordine_tipork, ordine_anno, ordine_serie, ordine_numero, 0, listaInformazioniSalvataggio)

    End Function
#End Region

End Class
