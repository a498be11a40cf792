' Connects request-for-purchase (RDA), request-for-offer (RDO) and CRM offer documents to the
' document archiving module. It builds the key list that identifies a document, prints the
' document's reports to PDF files, and passes both to the base-class routines for automatic
' archiving, manual insertion, viewing, update or deletion. For each document type the key builder
' runs first and fills a ClsBusSalvataggio, which every later archiving call for that document
' receives. The automatic-archiving functions run a fixed sequence: they check that archiving is
' configured, then check the licence, then generate the PDFs, and only then archive. Exceptions go
' to GestException, after which the functions return the Boolean default, False.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Dichiarazioni"

    ''' <summary>
    ''' Set when bUtenteLicAutoriz is False, together with NoArchAutoLicenzaUtente.
    ''' </summary>
    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf & "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'        "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'        "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"
#End Region

#Region "RDA"

    ''' <summary>
    ''' Builds a new ClsBusSalvataggio and fills its ListaInfoSalvataggio through
    ''' CLEHHCRAR.RDA_CreazioneChiaviSalvataggio, using the first TESTRDA row of the current entity.
    ''' The key is made of the database name, company code, type, year, series and number. It
    ''' returns True only when key creation succeeds. If the module test fails, the ByRef argument
    ''' is left as the caller passed it; if the dataset is missing or empty, the caller receives a
    ''' new, empty object.
    ''' </summary>
    Public Overridable Function RDA_CreaArrayValoriChiavi _
                    (ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) _
            As Boolean

        ' Setting a Boolean function result to Nothing makes it False, so every Exit Function
        ' below returns False.
        RDA_CreaArrayValoriChiavi = Nothing
        Dim Entity As CLERAGRDA = Nothing
        Try

            If Not Test_BusinessFile() Then Exit Function						' test se modulo BusinessFile è abilitato

            ' The object is created before the dataset checks, so a caller whose RDA has no header
            ' row still gets a non-null but empty object.
            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            Entity = CType(Me.Entity, CLERAGRDA)
            ' Without at least one TESTRDA row there are no key values to read, so the function
            ' stops here and returns False.
            If Entity.dsShared Is Nothing OrElse _
                    Entity.dsShared.Tables.Count = 0 OrElse Entity.dsShared.Tables("TESTRDA").Rows.Count = 0 Then _
                Exit Function

            With Entity.dsShared.Tables("TESTRDA").Rows(0)
                ' The database name of the open connection is the first key part, so identical
                ' document numbers in different databases produce different keys.
                Dim strDatabase As String = CType(oApp.Db, CLA__DBAS).Nome
                Dim strKeyCodditt As String = NTSCStr(.Item("codditt"))
                Dim strKeyTipork As String = NTSCStr(.Item("td_tipork"))
                Dim strKeyAnno As Integer = NTSCInt(.Item("td_anno"))
                Dim strKeySerie As String = NTSCStr(.Item("td_serie"))
                Dim strKeyNumero As Integer = NTSCInt(.Item("td_numrda"))

                If Not CLEHHCRAR.RDA_CreazioneChiaviSalvataggio(strDatabase, strKeyCodditt, strKeyTipork, strKeyAnno, strKeySerie, _
                                            strKeyNumero, informazioniSalvataggio.ListaInfoSalvataggio) _
                Then _
                    Exit Function

            End With

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Automatic archiving for the current RDA, taking its type and series from the first TESTRDA
    ''' row. The order is: archiving configured, user licence, PDF generation, then
    ''' EseguiArchiviazioneAutomatica. Each of the two refusals sets strErrore and its own
    ''' enumResultType value before returning False. Any other failure leaves enumResultType as the
    ''' caller set it.
    ''' </summary>
    Public Overridable Function RDA_ArchiviazioneAutomatica _
                            (informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                             ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String,
                             ByVal bUtenteLicAutoriz As Boolean,
                             ByRef enumResultType As CLEHHBUSF.enumArchAutoResultType) As Boolean

        RDA_ArchiviazioneAutomatica = Nothing

        Dim lIdOggetto As Integer = 0         'La funzione lIdOggetto ritorna 0,positivo o negativo 
        'Restituisce 0 se non esiste la gestione , >0 se è presente ed abilitata
        'ma è previsto l'inserimento massivo e <0 se è negativa l'archiviazione automatica
        'oppure non ci sono più licenze disponibili
        Dim arrayPDF() As String = Nothing
        Dim Entity As CLERAGRDA = Nothing

        Try
            If Not Test_BusinessFile() Then Exit Function						' test se modulo BusinessFile è abilitato

            Entity = CType(Me.Entity, CLERAGRDA)

            ' The same "*" selector and lIdOggetto are passed later to
            ' EseguiArchiviazioneAutomatica, so the check and the archiving work on the same
            ' configuration entry.
            If Not ArchiviazioneAutomaticaPossibile("RDA",
                                                    NTSCStr(
                                                    Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")),
                                                    NTSCStr(
                                                    Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")),
                                                    "*",
                                                    lIdOggetto) _
            Then
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                Return Nothing
            End If

            ' The licence is tested only after the configuration check. A document type with no
            ' automatic archiving therefore reports NoArchAuto, even when the user has no licence.
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
                Return Nothing
            End If

            '----> Generazione Files PDF 
            If Not RDA_GeneraPDF(arrayPDF) Then Exit Function


            ' arrayPDF holds the files produced by RDA_GeneraPDF. Any error text from the
            ' archiving step comes back to the caller through strErrore.
            If Not EseguiArchiviazioneAutomatica("RDA",
                                                 NTSCStr(
                                                 Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")),
                                                 NTSCStr(
                                                 Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")), "*",
                                                 informazioniSalvataggio, lIdOggetto, arrayPDF, bArchiviazioneMassiva,
                                                 strErrore) _
            Then _
                Exit Function

            '----------------------------------------------------------
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Prints the current RDA to PDF files. It sets a report selection formula on the TESTRDA key
    ''' fields and chooses the report branch, using "bsragrda_BF" when a personalised branch exists.
    ''' It starts the report engine and then, for each report it returns, applies the formula and
    ''' calls StampaPdf. Reports that carry their own selection formula are skipped, because
    ''' overwriting that formula would change what they select.
    ''' </summary>
    Public Overridable Function RDA_GeneraPDF(ByRef listaPDF() As String) As Boolean

        Dim lApplicationName As String = "Reports1"
        Dim lFormulaScelta As String = ""
        Dim LResult As Object
        Dim lReportRPT As String = "BSRAGRDA.RPT"
        Dim lsrc As Integer
        Dim x As Integer = 0
        Dim pdfFileName As String = ""
        Dim Entity As CLERAGRDA = Nothing
        Dim oAppMenu As CLE__MENU = Nothing
        Dim strIdRamo As String = "bsragrda"
        Dim bViewFormMultireport As Boolean = False
        Dim NomeFilePdf As String = ""

        Try

            ' Any array the caller passed is discarded, so listaPDF starts as a one-element array.
            ReDim listaPDF(0)

            Entity = CType(Me.Entity, CLERAGRDA)

            oAppMenu = CType(oApp.oMenu, CLE__MENU)

            ' Text keys pass through CStrSQL and numeric ones through NTSCInt. For example,
            ' company X1, type R, year 24, series A and number 7 give a formula of the form
            ' {TESTRDA.codditt} = <X1> AND {TESTRDA.td_tipork} = <R> AND {TESTRDA.td_anno} = 24
            ' AND {TESTRDA.td_serie} = <A> AND {TESTRDA.td_numrda} = 7.
            lFormulaScelta = _
                "{TESTRDA.codditt} = " & CStrSQL(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("codditt")) & _
                " AND {TESTRDA.td_tipork} = " & CStrSQL(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")) & _
                " AND {TESTRDA.td_anno} = " & NTSCInt(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_anno")) & _
                " AND {TESTRDA.td_serie} = " & CStrSQL(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie")) & _
                " AND {TESTRDA.td_numrda} = " & NTSCInt(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_numrda"))

            ' The branch id chosen here is the one used both for the multireport check and for
            ' ReportPEInit.
            If ocldHhBusF.UsaRamoReportPers(strIdRamo & "_BF") Then _
                strIdRamo = strIdRamo & "_BF"

            bViewFormMultireport = VisualizzaFormMultireport(strIdRamo, NTSCStr(Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork")))
            ' Showing the multireport form needs a parent form. Without FormChiamante the run is
            ' refused with a message and returns False.
            If bViewFormMultireport And Me.FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione RDA in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If
            ' The force flag affects only the ReportPEInit call. It is restored right after that
            ' call, and again in Finally so that an exception cannot leave it set.
            oAppMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bViewFormMultireport
            LResult = oAppMenu.ReportPEInit(Entity.strDittaCorrente, Me.FormChiamante, strIdRamo, lApplicationName, Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork").ToString, 0, 0, lReportRPT, False, "Richieste di acquisto", False)
            RestoreDefaultForceNoViewFormMultireport()
            ' Return Nothing in a Boolean function yields False, so a failed report start counts
            ' as a failed generation.
            If LResult Is Nothing Then
                Return Nothing
            End If

            ' Creo tanti file PDF quante sono le pagine del programma BSRAGRDA
            For lsrc = LBound(LResult, 2) To UBound(LResult, 2)
                'Controlliamo se il report possiede una Selection Formula Personalizzata
                If LResult.GetValue(2, lsrc) IsNot Nothing AndAlso LCase(LResult.GetValue(2, lsrc)) <> "userep1selectionformula" AndAlso LResult.GetValue(2, lsrc).Trim <> "" Then
                    ' LResult is two-dimensional, and its second index runs over the reports.
                    ' Index 0 holds the value passed to PESetSelectionFormula, and index 2 holds
                    ' any custom formula; an empty value or "userep1selectionformula" counts as no
                    ' custom formula. A skipped report produces no PDF, but the loop continues.
                    GestMessaggi("MSG_INFO", False, "Nella gestione RDA c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                    Continue For
                End If

                ' The value returned by PESetSelectionFormula is passed to StampaPdf as x.
                x = oAppMenu.PESetSelectionFormula(NTSCInt(LResult.GetValue(0, lsrc)), lFormulaScelta)
                ' The parts are joined with no separators. For example, company X1, year 24,
                ' number 7, series A and type R give "BNRAGRDA_X1_247AR". Every report in the loop
                ' gets the same name; StampaPdf also receives lsrc.
                NomeFilePdf = _
                    "BNRAGRDA_" + Entity.dsShared.Tables("TESTRDA").Rows(0).Item("codditt") & _
                    "_" & Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_anno").ToString & _
                    Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_numrda").ToString & _
                    Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_serie").ToString & _
                    Entity.dsShared.Tables("TESTRDA").Rows(0).Item("td_tipork").ToString & ""

                StampaPdf(listaPDF, NomeFilePdf, lsrc, LResult, x, pdfFileName, oAppMenu)  ' GENERA IL FILE PDF  
            Next

            ' True means the loop finished, even if every report was skipped.
            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            ' Runs on every exit path, including the early returns above, so the report engine's
            ' multireport flag goes back to its default.
            RestoreDefaultForceNoViewFormMultireport()
        End Try

    End Function
#End Region

#Region "RDO"

    ''' <summary>
    ''' Archiving logic run when an RDO is saved. It refuses when the integration module is off,
    ''' turns off the SDK checks on documents and folders, and builds the keys. In view-only mode it
    ''' logs the attempt and returns False. Otherwise it updates archived data for existing
    ''' documents, runs automatic archiving, and may offer manual archiving for new documents. The
    ''' flags it changes are all reset in Finally.
    ''' </summary>
    Public Overridable Function RDO_Salvataggio _
            (ByVal bNew As Boolean, ByVal codditt As String, ByVal tipork As String, ByVal serie As String,
             ByVal anno As Integer, ByVal numero As Integer,
             ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) _
        As Boolean

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim bNoMessaggioLicenzaArchiviazioneAutomatica As Boolean = True
        Dim enumResultType As CLEHHBUSF.enumArchAutoResultType
        Dim bRetArchiviazioneAutomatica As Boolean

        Try
            Me.BusFCalledBySalva = True

            If Not Me.IsModuloIntegrazioneAbilitatoArchivAutomatica Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            ' This value does two jobs: it gates AggiornaDati, and it is passed as the
            ' user-licence flag to RDO_ArchiviazioneAutomatica.
            bNoMessaggioLicenzaArchiviazioneAutomatica = Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive

            ' The SDK checks are turned back on in Finally, so every return below, early ones
            ' included, restores them.
            objSdk.SetDisabilitaControlliDocFascicoli(True)
            '----------------------------------------------------------------------------------
            '-----> Creazione Struttura dei Valori delle Chiavi per le successive elaborazioni
            If Not RDO_CreaArrayValoriChiavi(codditt, tipork, serie, anno, numero, informazioniSalvataggio) Then Return False
            '<----------------------------------------------------------------------------------

            If Me.IsModuloVisualizzazioneAbilitato Then
                ' The keys are already built, but a read-only module may not write. The attempt is
                ' logged as INSERT or UPDATE depending on bNew, with the quoted error, type and
                ' series, and the year and number.
                strErrore = MSG_BF00_READONLY
                ScriviLog_Modulo_BF00("RDO_Salvataggio", CType(IIf(bNew, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE), enumLogModuloOperazType),
                                      String.Format("errore: {0} tipork: {1} anno: {2} serie: {3} numero: {4}",
                                                    CStrSQL(NTSCStr(strErrore)),
                                                    CStrSQL(tipork),
                                                    anno,
                                                    CStrSQL(serie),
                                                    numero)
                                      )
                Return False
            End If

            ' Only an existing document (bNew False) can already have archived entries to update.
            If bNoMessaggioLicenzaArchiviazioneAutomatica AndAlso Not bNew Then
                AggiornaDati("RDO", informazioniSalvataggio)
            End If

            '----> Archiviaziione automatica
            If Me.IsModuloBF_94_96_Abilitato Then
                bNoMessaggioLicenzaArchiviazioneAutomatica = True
                NoMessLicenzaArchAutomBundle_94_96(True)
            End If
            ' Preset because RDO_ArchiviazioneAutomatica changes this value only on its two
            ' refusals. Any other False result is therefore read as NoArchAuto.
            enumResultType = enumArchAutoResultType.NoArchAuto
            bRetArchiviazioneAutomatica = _
                        RDO_ArchiviazioneAutomatica(codditt, tipork, serie, anno, numero, informazioniSalvataggio, bArchiviazioneMassiva, strErrore, bNoMessaggioLicenzaArchiviazioneAutomatica, enumResultType)
            ' With NoArchAuto an interactive save continues (the empty branch), while a mass
            ' archiving run stops with False. A licence refusal always returns False, and shows
            ' the message only when the save is interactive.
            If Not bRetArchiviazioneAutomatica AndAlso
               enumResultType = enumArchAutoResultType.NoArchAuto Then
                If Not bArchiviazioneMassiva Then
                Else
                    Return False
                End If
            ElseIf Not bRetArchiviazioneAutomatica AndAlso
               enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
                If Not bArchiviazioneMassiva Then GestMessaggi("MSG_EXCLAMATION", False, strErrore)
                Return False
            End If
            '<---- Archiviaziione automatica

            '----> Visualizzazione form archiviazione manuale 
            If bNew AndAlso _
               VisualizzaMsgArchManualeDopoNuovo("BSRAGSRO", tipork) AndAlso _
               GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" AndAlso _
               Not InserimentoDaSdk("RDO", tipork, serie, "*", informazioniSalvataggio) _
            Then _
                    Return False

            ' Before this point, AndAlso short-circuiting means the manual-archiving question is
            ' asked only for a new document whose type allows it. InserimentoDaSdk runs only on a
            ' YES answer, and only its failure makes the save return False.
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            ' objSdk is checked for Nothing here because the Finally block also runs when an
            ' exception occurred before or during its use.
            If Not Me.objSdk Is Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
            Me.BusFCalledBySalva = False
            NoMessLicenzaArchAutomBundle_94_96(False)
        End Try

    End Function

    ''' <summary>
    ''' RDO version of the key builder. The values come from the parameters, not from the entity, so
    ''' RDO_Salvataggio and the toolbar routines can all share it. It returns False when the module
    ''' test fails, which leaves the ByRef argument untouched, when key creation fails, or on an
    ''' exception.
    ''' </summary>
    Public Overridable Function RDO_CreaArrayValoriChiavi _
            (ByVal codditt As String, ByVal tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal numero As Integer,
             ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) _
        As Boolean

        Try
            If Not Test_BusinessFile() Then Return False ' test se modulo BusinessFile è abilitato

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            With informazioniSalvataggio
                ' The key order is the same as for RDA: database name, company, type, year,
                ' series, number.
                Dim strDatabase As String = CType(oApp.Db, CLA__DBAS).Nome
                Dim strKeyCodditt As String = codditt
                Dim strKeyTipork As String = tipork
                Dim strKeyAnno As Integer = anno
                Dim strKeySerie As String = serie
                Dim strKeyNumero As Integer = numero

                If Not CLEHHCRAR.RDO_CreazioneChiaviSalvataggio(strDatabase, strKeyCodditt, strKeyTipork, strKeyAnno, strKeySerie, _
                                            strKeyNumero, .ListaInfoSalvataggio) _
                Then _
                    Return False
            End With

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same sequence as RDA_ArchiviazioneAutomatica: configuration check, licence check, PDF
    ''' generation, archiving. Here the type, series and keys come from the parameters. Only the two
    ''' refusals set enumResultType.
    ''' </summary>
    Public Overridable Function RDO_ArchiviazioneAutomatica _
            (codditt As String, tipork As String, serie As String, anno As Integer, numero As Integer,
             informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
             ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String,
             ByVal bUtenteLicAutoriz As Boolean,
             ByRef enumResultType As CLEHHBUSF.enumArchAutoResultType) As Boolean

        Dim lIdOggetto As Integer = 0         'La funzione lIdOggetto ritorna 0,positivo o negativo 
        'Restituisce 0 se non esiste la gestione , >0 se è presente ed abilitata
        'ma è previsto l'inserimento massivo e <0 se è negativa l'archiviazione automatica
        'oppure non ci sono più licenze disponibili
        Dim arrayPDF() As String = Nothing

        Try
            If Not Test_BusinessFile() Then Return False ' test se modulo BusinessFile è abilitato

            ' A False result here is reported as NoArchAuto, which RDO_Salvataggio lets an
            ' interactive save ignore.
            If Not ArchiviazioneAutomaticaPossibile("RDO", tipork, serie, "*", lIdOggetto) Then
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                Return Nothing
            End If

            ' In RDO_Salvataggio this flag is
            ' IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive, or True when the 94/96
            ' bundle is active.
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
                Return Nothing
            End If

            '----> Generazione Files PDF
            If Not Me.RDO_GeneraPDF(codditt, tipork, serie, anno, numero, arrayPDF) Then Return False
            '<---- Generazione Files PDF


            If Not EseguiArchiviazioneAutomatica _
                        ("RDO", tipork, serie, "*", informazioniSalvataggio, lIdOggetto, arrayPDF, bArchiviazioneMassiva, strErrore) _
            Then _
                    Return False


            ' True is reached only when the PDFs were generated and EseguiArchiviazioneAutomatica
            ' succeeded.
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Prints an RDO to PDF files with the report BSRAGSRO.RPT, selecting it by the TESTRDO fields
    ''' to_rdotipork, to_rdoanno, to_rdoserie and to_rdonum taken from the parameters. The branch
    ''' choice, multireport guard and flag handling match RDA_GeneraPDF. Every report from index 1
    ''' up to the upper bound receives the formula, and no custom-formula check is made.
    ''' </summary>
    Public Overridable Function RDO_GeneraPDF(codditt As String, tipork As String, serie As String, anno As Integer, numero As Integer, ByRef listaPDF() As String) As Boolean

        Dim lApplicationName As String = "Reports1"
        Dim lFormulaScelta As String = ""
        Dim LResult As Object
        Dim lReportRPT As String = "BSRAGSRO.RPT"
        Dim lsrc As Integer
        Dim x As Integer = 0
        Dim pdfFileName As String = ""
        Dim oAppMenu As CLE__MENU = Nothing
        Dim strIdRamo As String = "BSRAGSRO"
        Dim bViewFormMultireport As Boolean = False
        Dim NomeFilePdf As String = ""

        Try

            ' The caller's array is replaced by a one-element array before any report is printed.
            ReDim listaPDF(0)

            oAppMenu = CType(oApp.oMenu, CLE__MENU)

            ' For example, company X1, type R, year 24, series A and number 7 give
            ' {TESTRDO.codditt} = <X1> AND {TESTRDO.to_rdotipork} = <R> AND {TESTRDO.to_rdoanno} =
            ' 24 AND {TESTRDO.to_rdoserie} = <A> AND {TESTRDO.to_rdonum} = 7.
            lFormulaScelta = _
                "{TESTRDO.codditt} = " & CStrSQL(codditt) & _
                " AND {TESTRDO.to_rdotipork} = " & CStrSQL(tipork) & _
                " AND {TESTRDO.to_rdoanno} = " & NTSCInt(anno) & _
                " AND {TESTRDO.to_rdoserie} = " & CStrSQL(serie) & _
                " AND {TESTRDO.to_rdonum} = " & NTSCInt(numero)

            If ocldHhBusF.UsaRamoReportPers(strIdRamo & "_BF") Then _
                strIdRamo = strIdRamo & "_BF"

            bViewFormMultireport = VisualizzaFormMultireport(strIdRamo, tipork)
            ' The report is refused with a message when multireport display is requested but there
            ' is no parent form to show it on.
            If bViewFormMultireport And Me.FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione RDO in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If
            ' The flag is cleared right after ReportPEInit and again in Finally.
            oAppMenu.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bViewFormMultireport
            LResult = oAppMenu.ReportPEInit(codditt, Me.FormChiamante, strIdRamo, lApplicationName, tipork, 0, 0, lReportRPT, False, "Richieste di offerta", False)
            RestoreDefaultForceNoViewFormMultireport()
            If LResult Is Nothing Then
                ' Return Nothing here yields False.
                Return Nothing
            End If

            ' Creo tanti file PDF quante sono le pagine del programma BSRAGSRO
            For lsrc = 1 To UBound(LResult, 2)
                x = oAppMenu.PESetSelectionFormula(NTSCInt(LResult.GetValue(0, lsrc)), lFormulaScelta)
                ' With company X1, year 24, number 7, series A and type R the name is
                ' "BNRAGSRO_X1_247AR", the same for every report in the loop.
                NomeFilePdf =
                    "BNRAGSRO_" & codditt & "_" & anno.ToString & numero.ToString & serie.ToString & tipork.ToString & ""


                StampaPdf(listaPDF, NomeFilePdf, lsrc, LResult, x, pdfFileName, oAppMenu)  ' GENERA IL FILE PDF  
            Next

            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try

    End Function

    ''' <summary>
    ''' Manual archiving from the toolbar for the RDO currently loaded. It exits unless both
    ''' Me("RDO_ArchiviazioneDaToolbar") and bVisualizzaTastoArchiviazione are true. Keys come from
    ''' the first TESTRDO row of dsTestrdoShared, and InserimentoDaSdk is called with the same type
    ''' and series. If that table has no row, Rows(0) throws and the exception goes to
    ''' GestException.
    ''' </summary>
    Public Overridable Sub RDO_ArchiviazioneDaToolbar()

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim Entity As CLERAGSRO = Nothing

        Try
            Entity = CType(Me.Entity, CLERAGSRO)

            If Not Me("RDO_ArchiviazioneDaToolbar") OrElse Not Me.bVisualizzaTastoArchiviazione Then Exit Sub

            '-----> Creazione Struttura dei Valori delle Chiavi per le successive elaborazioni
            If Not Me.RDO_CreaArrayValoriChiavi(
                                NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")),
                                informazioniSalvataggio) _
            Then _
                Exit Sub
            '<----------------------------------------------------------------------------------

            InserimentoDaSdk("RDO",
                             NTSCStr(
                             Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")),
                             NTSCStr(
                             Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")),
                             "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the archived files of the loaded RDO. It has the same key path as the toolbar
    ''' archiving routine but only checks Me("RDO_VisualizzazioneDaToolbar"); the archiving-button
    ''' flag is not tested here.
    ''' </summary>
    Public Overridable Sub RDO_VisualizzazioneDaToolbar()

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim Entity As CLERAGSRO = Nothing

        Try
            Entity = CType(Me.Entity, CLERAGSRO)

            If Not Me("RDO_VisualizzazioneDaToolbar") Then Exit Sub

            '-----> Creazione Struttura dei Valori delle Chiavi per le successive elaborazioni
            If Not Me.RDO_CreaArrayValoriChiavi(
                                NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")),
                                informazioniSalvataggio) _
            Then _
                Exit Sub
            '<----------------------------------------------------------------------------------

            VisualizzazioneDaSdk("RDO",
                                 NTSCStr(
                                 Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item(
                                 "to_rdotipork")),
                                 NTSCStr(
                                 Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item(
                                 "to_rdoserie")), "*",
                                 informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the archived entries of the loaded RDO through CancellaDati. When the operation is
    ''' not enabled, or the module for non-interactive archiving is off, nothing is deleted. In
    ''' view-only mode the attempt is written to the log as DELETE.
    ''' </summary>
    Public Overridable Sub RDO_Cancellazione()

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim Entity As CLERAGSRO = Nothing

        Try
            Entity = CType(Me.Entity, CLERAGSRO)

            If Not Me("RDO_Cancellazione") OrElse Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                If Me.IsModuloVisualizzazioneAbilitato Then
                    Dim strErrore As String = MSG_BF00_READONLY
                    Dim strTipoRicOff As String = NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork"))
                    ' The year is narrowed to Short for the log; a value outside the Short range
                    ' raises an exception, which GestException handles.
                    Dim intAnno As Short = CType(NTSCInt(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")), Short)
                    Dim strSerie As String = NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie"))
                    ' The number is read as text and then converted to Integer, so a value that is
                    ' not numeric raises an exception before anything is logged.
                    Dim intNumero As Integer = CType(NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")), Integer)
                    Dim strLogInfo As String =
                        String.Format("errore: {0} to_rdotipork: {1} to_rdoanno: {2} to_rdoserie: {3} to_rdonum: {4}",
                        CStrSQL(NTSCStr(strErrore)), CStrSQL(strTipoRicOff), intAnno, CStrSQL(strSerie), intNumero
                        )
                    ScriviLog_Modulo_BF00("RDO_Cancellazione", enumLogModuloOperazType.DELETE, strLogInfo)
                End If
                Exit Sub
            End If

            '-----> Creazione Struttura dei Valori delle Chiavi per le successive elaborazioni
            If Not Me.RDO_CreaArrayValoriChiavi(
                                NTSCStr(Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")),
                                NTSCStr(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")),
                                NTSCInt(
                                Entity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")),
                                informazioniSalvataggio) _
            Then _
                Exit Sub
            '<----------------------------------------------------------------------------------

            CancellaDati("RDO", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "CRM OFFERTE"

    ''' <summary>
    ''' Manual archiving from the toolbar for a CRM offer. Unlike the RDO routines, it first checks
    ''' that the TESTA table has a row. It then checks the toolbar permission and the archiving
    ''' button, and asks CRM_Offerte_TestEventiBusinessFilePossibili whether events may run. Keys
    ''' are built from both TESTA and CORPO, and InserimentoDaSdk is called with et_tipork and
    ''' et_serie.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_ArchiviazioneDaToolbar()

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim Entity As CLECRGSOF = Nothing

        Try
            Entity = CType(Me.Entity, CLECRGSOF)

            ' Returning here keeps the Rows(0) reads below from failing when no offer is loaded.
            If Entity.dsShared Is Nothing OrElse _
                Entity.dsShared.Tables.Count = 0 OrElse Entity.dsShared.Tables("TESTA").Rows.Count = 0 Then _
            Exit Sub

            If Not Me("CRM_Offerte_ArchiviazioneDaToolbar") OrElse Not Me.bVisualizzaTastoArchiviazione Then Exit Sub

            '-----> Eventi Business File
            If Not Me.CRM_Offerte_TestEventiBusinessFilePossibili(False) Then Exit Sub
            '<-----


            '-----> Creazione Struttura dei Valori delle Chiavi per le successive elaborazioni
            If Not Me.CRM_Offerte_CreaArrayValoriChiavi(False, Entity.dsShared.Tables("TESTA"), Entity.dsShared.Tables("CORPO"), informazioniSalvataggio) Then Exit Sub
            '<----------------------------------------------------------------------------------

            InserimentoDaSdk("CRM_OFFERTE",
                                NTSCStr(
                                Entity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")),
                                NTSCStr(
                                Entity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*",
                                informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

End Class
