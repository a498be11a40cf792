' Builds lists of save keys that tell the document-saving layer which business-table record a
' document belongs to and which other records it should also be linked to. Each builder makes one
' main entry, marked with bPrincipale = True, holding the table name and a fresh field-to-value
' dictionary. Company and firm codes come first, then that table's own key fields. The order
' builders then append secondary entries for the customer or supplier, leads, items, job orders
' and cost centres, and their ForzaRicerca flags come from the caller's bForzaViewDoc switches.
' Callers get the result through a ByRef list or a returned ClsBusSalvataggio, and every builder
' starts from a new list, so earlier contents are never merged.
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHCRAR

    ' Declared in CLEHHCRAR_Produzione.vb beside ConsoleEmail_CreazioneChiaviSalvataggio, their only user:
    'Public Const SUFFISSO_EMAIL_INVIO_BOZZA As String = "@archive.example"
    'Public Const SUFFISSO_EMAIL_INVIO_DEFINITIVO As String = "0@archive-send.example"

#Region "Creazione Chiavi Salvataggio"

    ''' <summary>
    ''' Short form for item keys that passes False, so no "Principale" marker is added. The lot
    ''' overload below defaults the other way.
    ''' </summary>
    Shared Function Articoli_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        Return Articoli_CreazioneChiaviSalvataggio(codAzienda, codditt, codArticolo, listaInformazioniSalvataggio, False)
    End Function

    ''' <summary>
    ''' Builds a single main entry for the "artico" table, keyed by company, firm and item code. The
    ''' code is stored as given, so an empty or Nothing code is not filtered out. The method returns
    ''' True on every path.
    ''' </summary>
    Shared Function Articoli_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio), bSoloPrincipale As Boolean) As Boolean
        ' The ByRef list is always replaced, so anything the caller passed in is discarded rather
        ' than extended.
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "artico"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)

        ' The "Principale" = "S" pair goes into the same field dictionary as the key fields, so
        ' whatever reads ListCampiValore sees it as one more field/value pair.
        If bSoloPrincipale = True Then
            infoSalvataggio.ListCampiValore.Add("Principale", "S")
        End If

        listaInformazioniSalvataggio.Add(infoSalvataggio)
        Return True
    End Function

    ''' <summary>
    ''' Same shape as the item builder, but keyed on the process id in the workflow process view.
    ''' Unlike the item builder, it has no short overload, so callers must always choose
    ''' bSoloPrincipale.
    ''' </summary>
    Shared Function WorkFlow_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codProcesso As String, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio), bSoloPrincipale As Boolean) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "LANBERIA_WF_vw_Proces"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ipr_idproces", codProcesso)

        If bSoloPrincipale = True Then
            infoSalvataggio.ListCampiValore.Add("Principale", "S")
        End If

        listaInformazioniSalvataggio.Add(infoSalvataggio)
        Return True
    End Function

    ''' <summary>
    ''' Builds a single main entry for the general registry view. It has no "Principale" option and
    ''' no secondary entries.
    ''' </summary>
    Shared Function Anagen_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, ag_codanag As Integer, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio))
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()
        Dim infoSalvataggio As New ClsInfoSalvataggio()

        ' Informazioni Principali
        infoSalvataggio = New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "LANBERIA_vw_Anagen"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The integer code is turned into text explicitly, so 123 is stored as "123". Other
        ' builders pass integers directly and rely on Visual Basic's implicit conversion to
        ' String.
        infoSalvataggio.ListCampiValore.Add("ag_codanag", ag_codanag.ToString)
        listaInformazioniSalvataggio.Add(infoSalvataggio)
        Return True
    End Function

    Shared Function LottiArticoli_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codArticolo As String, codLotto As String, codAlfNum As String, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' Short form for lot keys that passes True, so the "Principale" = "S" marker is added by
        ' default, unlike the item short form.
        Return LottiArticoli_CreazioneChiaviSalvataggio(codAzienda, codditt, codArticolo, codLotto, codAlfNum, listaInformazioniSalvataggio, True)
    End Function

    ''' <summary>
    ''' Lot, item and alphanumeric code are all optional here. Only those with text become key
    ''' fields, so the key set can shrink to just company and firm when all three are empty.
    ''' </summary>
    Shared Function LottiArticoli_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codArticolo As String, codLotto As String, codAlfNum As String, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio), bSoloPrincipale As Boolean) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "analotti"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' For example, lot "L1" with an empty item code and alphanumeric code "X" gives the keys
        ' AziendaBusiness, codditt, alo_lotto and alo_codalf, and alo_codart is left out.
        If Not String.IsNullOrEmpty(codLotto) Then infoSalvataggio.ListCampiValore.Add("alo_lotto", codLotto)
        If Not String.IsNullOrEmpty(codArticolo) Then infoSalvataggio.ListCampiValore.Add("alo_codart", codArticolo)
        If Not String.IsNullOrEmpty(codAlfNum) Then infoSalvataggio.ListCampiValore.Add("alo_codalf", codAlfNum)

        If bSoloPrincipale = True Then
            infoSalvataggio.ListCampiValore.Add("Principale", "S")
        End If

        listaInformazioniSalvataggio.Add(infoSalvataggio)
        Return True
    End Function

    ''' <summary>
    ''' Main entry for the "anagra" account, followed by one "leads" entry for each positive lead
    ''' id.
    ''' </summary>
    Shared Function ClientiFornitori_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, conto As Integer, ltLeads As List(Of Integer), ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "anagra"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The integer account is converted to text implicitly. An account of 0 is still added,
        ' because there is no check on the value.
        infoSalvataggio.ListCampiValore.Add("an_conto", conto)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' LEAD
        If Not ltLeads Is Nothing Then
            ' Ids of zero or below are skipped. Duplicates are not removed, so a list {4, 0, 4}
            ' yields two identical lead entries.
            For Each singoloLead As Integer In ltLeads
                If singoloLead > 0 Then
                    infoSalvataggio = New ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    ' In this builder, lead entries always have ForzaRicerca set to True. The
                    ' order builders instead take it from a caller flag.
                    infoSalvataggio.ForzaRicerca = True
                    infoSalvataggio.TabellaGestionale = "leads"

                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", singoloLead)

                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds a single main entry for the "anacesp" table, keyed by the integer code, which is
    ''' converted to text implicitly. It has no "Principale" option.
    ''' </summary>
    Shared Function Cespiti_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, codCespite As Integer, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "anacesp"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ae_codcesp", codCespite)

        listaInformazioniSalvataggio.Add(infoSalvataggio)
        Return True
    End Function

    Shared Function Ordini_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer, contoCliForn As Integer, ltLeads As List(Of Integer), ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, dtDistinctArticoli As DataTable, dtDistinctCommesse As DataTable, dtDistinctCentri As DataTable, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' This short form passes 0 for commeca and codcena, so the full builder adds no single
        ' job-order or cost-centre entry. Only rows from the two DataTables can add them.
        Return Ordini_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, contoCliForn, ltLeads, 0, 0, bForzaViewDocCliente, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentri, bForzaViewDocLeads, dtDistinctArticoli, dtDistinctCommesse, dtDistinctCentri, listaInformazioniSalvataggio)
    End Function

    ''' <summary>
    ''' The incoming informazioniSalvataggio is passed ByVal and replaced at once. Its content is
    ''' ignored, and only the returned object carries the result.
    ''' </summary>
    Shared Function StampaSchedeOrdini_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, drCorrente As DataRow, informazioniSalvataggio As ClsBusSalvataggio) As ClsBusSalvataggio

        informazioniSalvataggio = New ClsBusSalvataggio()
        informazioniSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)()

        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The row must expose columns ko_tipork, ko_anno, ko_serie and ko_numord. Their values are
        ' converted to text implicitly, so a DBNull cell raises an InvalidCastException rather
        ' than storing an empty value.
        infoSalvataggio.ListCampiValore.Add("td_tipork", drCorrente("ko_tipork"))
        infoSalvataggio.ListCampiValore.Add("td_anno", drCorrente("ko_anno"))
        infoSalvataggio.ListCampiValore.Add("td_serie", drCorrente("ko_serie"))
        infoSalvataggio.ListCampiValore.Add("td_numord", drCorrente("ko_numord"))

        informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio)

        Return informazioniSalvataggio
    End Function

    ''' <summary>
    ''' Same as the print-sheet builder, but the DataRow already uses the td_* column names of the
    ''' order header.
    ''' </summary>
    Shared Function BrogliaccioOrdini_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, drCorrente As DataRow, informazioniSalvataggio As ClsBusSalvataggio) As ClsBusSalvataggio

        informazioniSalvataggio = New ClsBusSalvataggio()
        informazioniSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)()

        Dim infoSalvataggio As New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' A missing column makes the DataRow indexer throw. A DBNull value fails the implicit
        ' conversion to String.
        infoSalvataggio.ListCampiValore.Add("td_tipork", drCorrente("td_tipork"))
        infoSalvataggio.ListCampiValore.Add("td_anno", drCorrente("td_anno"))
        infoSalvataggio.ListCampiValore.Add("td_serie", drCorrente("td_serie"))
        infoSalvataggio.ListCampiValore.Add("td_numord", drCorrente("td_numord"))

        informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio)

        Return informazioniSalvataggio
    End Function

    ''' <summary>
    ''' Builds the header entry plus every linked record, in this order: account, leads, items, the
    ''' single job order, job orders from the table, the single cost centre, then cost centres from
    ''' the table. For example, leads {5, 0, 7}, two item rows, commeca 12, job-order rows with 12
    ''' and 0, and codcena 0 yield 8 entries: testord, anagra, lead 5, lead 7, two artico entries,
    ''' and commess 12 twice, because values are not deduplicated.
    ''' </summary>
    Shared Function Ordini_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer, contoCliForn As Integer, ltLeads As List(Of Integer), commeca As Integer, codcena As Integer, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, dtDistinctArticoli As DataTable, dtDistinctCommesse As DataTable, dtDistinctCentri As DataTable, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        ' This one variable is reused as the loop row for all three DataTables.
        Dim rChiaviSalvataggio As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()
        Dim infoSalvataggio As ClsInfoSalvataggio

        ' Informazioni Principali
        infoSalvataggio = New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        ' The year and number are integers converted to text implicitly, so the stored values
        ' match the digits of the numbers.
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' Clienti Fornitori
        infoSalvataggio = New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        ' The account entry is always added, even when contoCliForn is 0. Only its ForzaRicerca
        ' comes from the caller.
        infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
        infoSalvataggio.TabellaGestionale = "anagra"

        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Visual Basic converts the integer account to text here. For example, account 1050 is
        ' stored as "1050".
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' LEAD
        If Not ltLeads Is Nothing Then
            ' Same rule as for customer/supplier keys: only positive ids are kept, and each kept
            ' id gets its own entry.
            For Each singoloLead As Integer In ltLeads
                If singoloLead > 0 Then
                    infoSalvataggio = New ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocLeads
                    infoSalvataggio.TabellaGestionale = "leads"

                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", singoloLead)

                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' ARTICOLI
        If Not dtDistinctArticoli Is Nothing Then
            ' Every row becomes an "artico" entry with no check on the value. The table must have
            ' an ec_codart column, and a DBNull cell fails the conversion to String.
            For Each rChiaviSalvataggio In dtDistinctArticoli.Rows
                infoSalvataggio = New ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
                infoSalvataggio.TabellaGestionale = "artico"

                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("ar_codart", rChiaviSalvataggio("ec_codart"))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        ' COMMESSE
        If commeca > 0 Then
            ' This single job order is added only when it is positive. The table loop below tests
            ' <> 0 instead, so a negative table value would still be added.
            infoSalvataggio = New ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", commeca)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If Not dtDistinctCommesse Is Nothing Then
            For Each rChiaviSalvataggio In dtDistinctCommesse.Rows
                ' CInt throws on a DBNull cell, so every row must carry a numeric ec_commeca. Rows
                ' with 0 are skipped.
                If CInt(rChiaviSalvataggio("ec_commeca")) <> 0 Then
                    infoSalvataggio = New ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
                    infoSalvataggio.TabellaGestionale = "commess"

                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("co_comme", rChiaviSalvataggio("ec_commeca"))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next

        End If

        ' CENTRI DI COSTO
        If codcena > 0 Then
            ' Handled the same way as the single job order: it is added only when codcena is
            ' positive, and is not checked against the table rows.
            infoSalvataggio = New ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codcena)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If Not dtDistinctCentri Is Nothing Then
            For Each rChiaviSalvataggio In dtDistinctCentri.Rows
                ' As with job orders, a DBNull in ec_codcena makes CInt throw, and rows holding 0
                ' produce no entry.
                If CInt(rChiaviSalvataggio("ec_codcena")) <> 0 Then
                    infoSalvataggio = New ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
                    infoSalvataggio.TabellaGestionale = "tabcena"

                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("tb_codcena", rChiaviSalvataggio("ec_codcena"))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' There is no path that returns False. A failure surfaces as an exception from a row
        ' access or a conversion.
        Return True
    End Function

    ''' <summary>
    ''' Builds filing keys, with one header entry followed by one "movord" entry per body row, in
    ''' row order. dtCorpo must not be Nothing, because its Rows are read without a check. An empty
    ''' table yields only the header entry.
    ''' </summary>
    Shared Function Ordini_CreazioneChiaviFascicolazione(codAzienda As String, codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer, dtCorpo As DataTable, ByRef listaInformazioniFascicolazione As List(Of ClsInfoSalvataggio)) As Boolean
        listaInformazioniFascicolazione = New List(Of ClsInfoSalvataggio)()
        Dim infoFascicolazione As ClsInfoSalvataggio

        ' TESTATA
        infoFascicolazione = New ClsInfoSalvataggio()
        infoFascicolazione.bPrincipale = True
        infoFascicolazione.TabellaGestionale = "testord"
        infoFascicolazione.ListCampiValore = New Dictionary(Of String, String)
        infoFascicolazione.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoFascicolazione.ListCampiValore.Add("codditt", codditt)
        infoFascicolazione.ListCampiValore.Add("td_tipork", tipork)
        infoFascicolazione.ListCampiValore.Add("td_anno", anno)
        infoFascicolazione.ListCampiValore.Add("td_serie", serie)
        infoFascicolazione.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(infoFascicolazione)

        ' CORPO
        For jj As Integer = 0 To dtCorpo.Rows.Count - 1
            ' These line entries get no ForzaRicerca assignment, unlike the secondary entries of
            ' the save-key builders.
            infoFascicolazione = New ClsInfoSalvataggio()
            infoFascicolazione.bPrincipale = False
            infoFascicolazione.TabellaGestionale = "movord"
            infoFascicolazione.ListCampiValore = New Dictionary(Of String, String)
            infoFascicolazione.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoFascicolazione.ListCampiValore.Add("codditt", codditt)
            infoFascicolazione.ListCampiValore.Add("mo_tipork", tipork)
            infoFascicolazione.ListCampiValore.Add("mo_anno", anno)
            infoFascicolazione.ListCampiValore.Add("mo_serie", serie)
            infoFascicolazione.ListCampiValore.Add("mo_numord", numero)
            ' The line number comes from the body row's ec_riga column, while type, year, series
            ' and number repeat the header values. For example, two rows with ec_riga 1 and 3 give
            ' two entries that differ only in mo_riga.
            infoFascicolazione.ListCampiValore.Add("mo_riga", dtCorpo.Rows(jj)("ec_riga"))

            listaInformazioniFascicolazione.Add(infoFascicolazione)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds keys for one order line: the "movord" entry is the main one, followed by an optional
    ''' header link, the account, leads, the item, and an optional job order and cost centre.
    ''' </summary>
    Shared Function OrdiniRiga_CreazioneChiaviSalvataggio(codAzienda As String, codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer, riga As Integer, contoCliForn As Integer, ltLeads As List(Of Integer), codArticolo As String, codCommessa As Integer, codCentro As Integer, bCollegaTestata As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)()

        ' Informazioni Principali
        infoSalvataggio = New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        infoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' Testata 
        If bCollegaTestata Then
            ' The header is linked only on request, and its key fields mirror the line's type,
            ' year, series and number.
            infoSalvataggio = New ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "testord"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("td_anno", anno)
            infoSalvataggio.ListCampiValore.Add("td_serie", serie)
            infoSalvataggio.ListCampiValore.Add("td_numord", numero)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' In this builder, the account entry and the lead entries have no ForzaRicerca assignment,
        ' and there is no caller flag for them.
        infoSalvataggio = New ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' LEAD
        If Not ltLeads Is Nothing Then
            ' Lead ids of zero or below are dropped. Duplicates each produce an entry.
            For Each singoloLead As Integer In ltLeads
                If singoloLead > 0 Then
                    infoSalvataggio = New ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "leads"

                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", singoloLead)

                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' Articoli
        infoSalvataggio = New ClsInfoSalvataggio()
        ' The item entry is always added, even when codArticolo is empty or Nothing.
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
        infoSalvataggio.TabellaGestionale = "artico"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' Commesse
        If codCommessa <> 0 Then
            ' The test here is <> 0, so a negative code is also linked. A code of 0 adds nothing.
            infoSalvataggio = New ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Centri 
        If codCentro <> 0 Then
            ' The cost centre uses the same <> 0 rule as the job order, with its ForzaRicerca
            ' taken from bForzaViewDocCentri.
            infoSalvataggio = New ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codCentro)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If
        ' Like the other builders, this one always reports True.
        Return True
    End Function

#End Region

End Class
