' Builds the key lists that describe an order, or a warehouse document row, for the document
' archive, and drives automatic archiving of an order by printing it to PDF. Every key builder
' first runs Test_BusinessFile and reads the document header from the first row of a "TESTA"
' table. It then passes plain values to a CLEHHCRAR method, which fills
' informazioniSalvataggio.ListaInfoSalvataggio. Automatic archiving runs its steps in a fixed
' order: a configuration check, a licence check, PDF generation, then the archiving call. The
' toolbar handlers chain the same kind of checks and then key building. Each step that fails ends
' the call early, returning the Boolean default False, and GestException receives any exception.
Option Strict Off
Option Explicit On

Imports Lanveren.BusinessObject.Utilities.Utility


Partial Public Class CLEHHBUSF
   Inherits CLE__BASN

   ''' <summary>
   ''' Shown by Ordini_ArchiviazioneAutomatica, together with
   ''' enumArchAutoResultType.NoArchAutoLicenzaUtente, when the caller reports that the user's
   ''' licence is not authorised.
   ''' </summary>
   Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & ControlChars.CrLf & "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & ControlChars.CrLf & "Tutte le funzionalità integrate con Business File sono disattivate. " & ControlChars.CrLf & "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"
   ''' <summary>
   ''' Returned in strErrore when ArchiviazioneAutomaticaPossibile rejects the order type and
   ''' series.
   ''' </summary>
   Public Const MSG_NOARCHIAUTO_DOC_ELAB As String = "Archiviazione automatica non impostata per il tipo documento elaborato"

   ''' <summary>
   ''' Collects the order-level archive keys from the header's first row and from the distinct
   ''' articles, job orders and cost centres in the body. It returns True only when
   ''' CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio succeeds. On failure informazioniSalvataggio may
   ''' already hold a new, partly filled object.
   ''' </summary>
   Overridable Function Ordini_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal dtTesta As DataTable, ByVal dtCorpo As DataTable, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
      Ordini_CreaArrayValoriChiavi = False

      Dim dttArticoli As DataTable = Nothing
      Dim NomiCampiArt() As String = Nothing
      Dim dttCommesse As DataTable = Nothing
      Dim dttCentriCosti As DataTable = Nothing

      Dim bOrdiniEsclusi As Boolean

      Dim strDitta As String = ""

      Dim lngConto As Integer = 0
      Dim lngDestDiversa As Integer = 0
      Dim lngCommessa As Integer = 0
      Dim lngCentro As Integer = 0

      Dim bVisualForzataTestate As Boolean = False
      Dim bVisualForzataCorpi As Boolean = False
      Dim bVisualTastoArchiviazione As Boolean = False
      Dim bVisualForzataNoImpegniProd As Boolean = False
      Dim bVisualForzataLeads As Boolean = False
      Dim bVisualForzataAltriElementi As Boolean = False
      Dim lstLeads As List(Of Integer) = Nothing
      Try
         If Not (Me.Test_BusinessFile()) Then
            Exit Function
         End If

         ' The caller's object is replaced before any lookup, so an early failure still leaves a
         ' fresh, non-null ClsBusSalvataggio behind.
         informazioniSalvataggio = New ClsBusSalvataggio

         ' Each ReDim creates a new one-element array, so each GetDistinctDataTable call gets its
         ' own column list. The three distinct tables come from columns ec_codart, ec_commeca and
         ' ec_codcena.
         ReDim NomiCampiArt(0)
         NomiCampiArt(0) = "ec_codart"
         dttArticoli = Me.GetDistinctDataTable(dtCorpo, NomiCampiArt)

         ReDim NomiCampiArt(0)
         NomiCampiArt(0) = "ec_commeca"
         dttCommesse = Me.GetDistinctDataTable(dtCorpo, NomiCampiArt)

         ReDim NomiCampiArt(0)
         NomiCampiArt(0) = "ec_codcena"
         dttCentriCosti = Me.GetDistinctDataTable(dtCorpo, NomiCampiArt)

         ' Only row 0 of dtTesta is read, so an empty header table raises an exception here, which
         ' ends in GestException and False.
         strDitta = NTSCStr(dtTesta.Rows(0)("codditt"))
         lngConto = NTSCInt(dtTesta.Rows(0)("et_conto"))
         lngDestDiversa = NTSCInt(dtTesta.Rows(0)("et_coddest"))
         lngCommessa = NTSCInt(dtTesta.Rows(0)("et_commeca"))
         lngCentro = NTSCInt(dtTesta.Rows(0)("et_codcena"))

         ' The forced-display flags are read only when the keys serve display. Otherwise they, and
         ' bOrdiniEsclusi, keep their False defaults.
         If bPerVisualizzazione Then
            If Not (VisualizzazioneForzataDocAltriElementi("BSORGSOR", bVisualForzataTestate, bVisualForzataCorpi, bVisualTastoArchiviazione, bVisualForzataNoImpegniProd, bVisualForzataLeads, bOrdiniEsclusi)) Then
               Exit Function
            End If
            ' Either the no-production-commitment flag or the leads flag is enough to request the
            ' other elements.
            bVisualForzataAltriElementi = (bVisualForzataNoImpegniProd Or bVisualForzataLeads)
         End If

         ' The lead list depends on company, account and alternate destination, plus the two
         ' forced flags, which stay False when not displaying.
         If Not (GetListaLeads(strDitta, lngConto, lngDestDiversa, bPerVisualizzazione, bVisualForzataNoImpegniProd, bVisualForzataLeads, lstLeads)) Then
            Exit Function
         End If

         If Not (CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, strDitta, NTSCStr(dtTesta.Rows(0)("et_tipork")), NTSCInt(dtTesta.Rows(0)("et_anno")),
                                                             NTSCStr(dtTesta.Rows(0)("et_serie")), Me.DocMag_Ordini_Testa_GetCampoNumero(dtTesta.Rows(0)), lngConto, lstLeads,
                                                             lngCommessa, lngCentro, bVisualForzataTestate, bVisualForzataCorpi, bVisualTastoArchiviazione, bOrdiniEsclusi, bVisualForzataAltriElementi,
                                                             dttArticoli, dttCommesse, dttCentriCosti, informazioniSalvataggio.ListaInfoSalvataggio)) Then
            Exit Function
         End If

         Return True

      Catch ex As Exception
         GestException(ex)
      End Try
   End Function
   ''' <summary>
   ''' Builds archive keys for one order row, or, with bAllRighe, for all rows of the order. It uses
   ''' the header in the entity's dsShared rather than a passed table. The row-level archive id is
   ''' the document number for saved orders, or a shared id for new ones.
   ''' </summary>
   Overridable Function OrdiniRighe_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean,
                                                          ByVal bAllRighe As Boolean,
                                                          ByVal bNew As Boolean,
                                                          ByVal dtRiga As DataTable,
                                                          ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
      Dim frmPAD As CLEORGSOR

      Dim strArticolo As String = ""
      Dim lngCommessa As Integer = 0
      Dim bRitornoFunct As Boolean = False
      Dim bCollegaTestateConRigheOld As Boolean = True
      Dim lngIdArchRighe As Integer = 0

      Dim bVisualForzataTestate As Boolean = False
      Dim bVisualForzataRighe As Boolean
      Dim bVisualTastoArchiviazione As Boolean
      Dim bOrdiniEsclusi As Boolean

      Dim lngCentro As Integer = 0
      Dim strDitta As String = ""
      Dim lngConto As Integer = 0
      Dim lngDestDiversa As Integer = 0
      Dim lstLeads As List(Of Integer) = Nothing
      Try
         If Not (Me.Test_BusinessFile()) Then
            Exit Function
         End If

         ' Linking to the old header-level archive only applies to orders already saved. With bNew
         ' True this flag is always False whatever bCollegaTestateConRighe holds.
         bCollegaTestateConRigheOld = bCollegaTestateConRighe And Not bNew

         informazioniSalvataggio = New ClsBusSalvataggio

         frmPAD = DirectCast(Me.Entity, CLEORGSOR)

         ' The entity must expose a shared dataset with at least one header row. Otherwise no keys
         ' are built and the method returns False.
         If frmPAD.dsShared Is Nothing OrElse frmPAD.dsShared.Tables.Count = 0 OrElse frmPAD.dsShared.Tables("TESTA").Rows.Count = 0 Then
            Exit Function
         End If

         ' A row table is required only in single-row mode. The all-rows path never touches
         ' dtRiga.
         If Not (bAllRighe) Then
            If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
               Exit Function
            End If
         End If

         If Not (bNew) Then
            lngIdArchRighe = Me.DocMag_Ordini_Testa_GetCampoNumero(frmPAD.dsShared.Tables("TESTA").Rows(0))
         Else
            ' The id for new documents is fetched once, while it is still zero, and then reused by
            ' later calls. If it cannot be obtained the method fails.
            If IdArchRighePerDocNuovi = 0 Then
               If Not (Me.GetIdArchRighePerDocNuovi()) Then
                  Exit Function
               End If
            End If
            lngIdArchRighe = IdArchRighePerDocNuovi
         End If

         ' The forced-display call also fills bOrdiniEsclusi. When bPerVisualizzazione is False,
         ' bOrdiniEsclusi stays at its False default.
         If bPerVisualizzazione Then
            If Not (VisualizzazioneForzataDocAltriElementi("BSORGSOR", bVisualForzataTestate, bVisualForzataRighe, bVisualTastoArchiviazione, bVisualForzataTestate, bVisualForzataTestate, bOrdiniEsclusi)) Then
               Exit Function
            End If
         End If

         ' Single-row mode reads article, job order and cost centre from the first row of dtRiga
         ' only. Any further rows are ignored.
         If Not (bAllRighe) Then
            strArticolo = NTSCStr(dtRiga.Rows(0)("mo_codart"))
            lngCommessa = NTSCInt(dtRiga.Rows(0)("mo_commeca"))
            lngCentro = NTSCInt(dtRiga.Rows(0)("mo_codcena"))

            strDitta = NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("codditt"))
            lngConto = NTSCInt(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_conto"))
            lngDestDiversa = NTSCInt(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_coddest"))

            ' Unlike the header version, the forced flags are passed as False here, so the lead
            ' list reflects only company, account and destination.
            If Not (GetListaLeads(strDitta, lngConto, lngDestDiversa, bPerVisualizzazione, False, False, lstLeads)) Then
               Exit Function
            End If

            bRitornoFunct = CLEHHCRAR.OrdiniRiga_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome,
                                                                   strDitta,
                                                                   NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                                                                   NTSCInt(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_anno")),
                                                                   NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                                   lngIdArchRighe,
                                                                   NTSCInt(dtRiga.Rows(0)("mo_riga")),
                                                                   lngConto,
                                                                   lstLeads,
                                                                   strArticolo,
                                                                   lngCommessa,
                                                                   lngCentro,
                                                                   bCollegaTestateConRigheOld,
                                                                   bVisualForzataRighe,
                                                                   bVisualTastoArchiviazione,
                                                                   bOrdiniEsclusi,
                                                                   informazioniSalvataggio.ListaInfoSalvataggio)
            If Not (bRitornoFunct) Then
               Exit Function
            End If
         Else
            ' The all-rows variant needs only the header identity and the row archive id, with no
            ' article, lead or display data.
            bRitornoFunct = CLEHHCRAR.OrdiniRigaAll_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome,
                                                                   NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("codditt")),
                                                                   NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                                                                   NTSCInt(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_anno")),
                                                                   NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                                   lngIdArchRighe,
                                                                   informazioniSalvataggio.ListaInfoSalvataggio)
            If Not (bRitornoFunct) Then
               Exit Function
            End If
         End If

         Return True

      Catch ex As Exception
         GestException(ex)
      End Try
   End Function
   ''' <summary>
   ''' Archives the current order automatically. It first checks that automatic archiving is set up
   ''' for type and series, then the user's licence. It then renders the order to PDF files and
   ''' passes them, with the prepared keys and the profile id, to EseguiArchiviazioneAutomatica.
   ''' Failures from the first two checks set strErrore and enumResultType. Later failures leave
   ''' them as the callee set them, or unchanged.
   ''' </summary>
   Overridable Function Ordini_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As ClsBusSalvataggio,
                                                       ByVal bArchiviazioneMassiva As Boolean,
                                                       ByRef strErrore As String,
                                                       ByVal bUtenteLicAutoriz As Boolean,
                                                       ByRef enumResultType As enumArchAutoResultType) As Boolean
      Dim lngIDProfilo As Integer = 0
      Dim listaSources() As String = Nothing
      Dim frmPAD As CLEORGSOR
      Try
         If Not (Me.Test_BusinessFile()) Then
            Exit Function
         End If

         frmPAD = DirectCast(Me.Entity, CLEORGSOR)

         ' The same lngIDProfilo variable given to this check is later handed to
         ' EseguiArchiviazioneAutomatica, so the check must run first. "*" is passed in the same
         ' position in both calls.
         If Not (Me.ArchiviazioneAutomaticaPossibile("ORDINI", NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", lngIDProfilo, bArchiviazioneMassiva)) Then
            strErrore = MSG_NOARCHIAUTO_DOC_ELAB
            enumResultType = enumArchAutoResultType.NoArchAuto
            Exit Function
         End If
         ' The licence is checked only after the configuration check. A document type without
         ' automatic archiving therefore reports NoArchAuto even for an unlicensed user.
         If Not (bUtenteLicAutoriz) Then
            strErrore = CLEHHBUSF.MSG_LICENZE_ESAURITE
            enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
            Exit Function
         End If

         'Genero il PDF
         If Not (Me.Ordini_GeneraPDF(listaSources)) Then
            Exit Function
         End If

         'Eseguo la vera e propria archiviazione
         If Not (Me.EseguiArchiviazioneAutomatica("ORDINI", NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", informazioniSalvataggio, lngIDProfilo, listaSources, bArchiviazioneMassiva, strErrore)) Then
            Exit Function
         End If

         Return True

      Catch ex As Exception
         GestException(ex)
      End Try
   End Function
   ''' <summary>
   ''' Prints the current order through every configured report, each with a selection formula
   ''' limited to this order. Files are produced via StampaPdf and collected in listaPDF, which
   ''' starts as a one-element array. Reports with a custom selection formula are skipped with an
   ''' information message, not treated as failures.
   ''' </summary>
   Overridable Function Ordini_GeneraPDF(ByRef listaPDF() As String) As Boolean
      ' ******************************************************************************
      ' Stampa il PDF per gli ordini
      ' 
      ' Returns: Boolean
      ' ******************************************************************************
      Dim strTipoTest As String = ""
      Dim strSelFormula As String = ""
      Dim vPrinters As Object
      Dim strReportName As String = "Bsorgsor.rpt"
      Dim i As Integer
      Dim nNumRecord As Integer = 0
      Dim nCOlNum As String = ""
      Dim copynum As Integer
      Dim frmPAD As CLEORGSOR
      Dim mnPad As CLE__MENU
      Dim strBackTitle As String = "bsorgsor"
      Dim bHasMultiecontrol As Boolean = False
      Dim strTempFileName As String = ""
      Try
         ReDim listaPDF(0)
         frmPAD = DirectCast(Me.Entity, CLEORGSOR)
         mnPad = DirectCast(oApp.oMenu, CLE__MENU)

         ' Orders of type "Y" (production commitments) are refused with a message, so no PDF is
         ' produced and the method returns False.
         If frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString.ToUpper = "Y" Then
            Me.GestMessaggi("", False, "Per gli impegni di produzione non è ammessa l'archiviazione automatica")
            Exit Function
         End If
         ' Picks the report branch from the header. Currency other than "0" gives Reports3.
         ' Otherwise et_scorpo "S" gives Reports2 and anything else gives Reports1. For example,
         ' currency "0" with scorpo "s" gives Reports2, because the comparison is done on the
         ' upper-cased value.
         If frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_valuta").ToString <> "0" Then
            strTipoTest = "Reports3"
         Else
            If frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_scorpo").ToString.ToUpper = "S" Then
               strTipoTest = "Reports2"
            Else
               strTipoTest = "Reports1"
            End If
         End If

         frmPAD.RunQueryBeforePrint("BSORGSOR")

         ' Limits the report to this company, year, number, series and type. It excludes rows
         ' whose mo_stasino is 'N' and rows where the header's second warehouse equals the key's
         ' warehouse. Values are concatenated directly into the formula text.
         strSelFormula = "{MOVORD.codditt} = '" & frmPAD.strDittaCorrente &
                         "' And {MOVORD.mo_anno} = " & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_anno").ToString &
                         " AND {MOVORD.mo_numord} = " & Me.DocMag_Ordini_Testa_GetCampoNumero(frmPAD.dsShared.Tables("TESTA").Rows(0)).ToString & " AND {MOVORD.mo_serie} = '" & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_serie").ToString &
                         "' AND {MOVORD.mo_tipork} = '" & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString &
                         "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

         ' A personalised report branch with the "_BF" suffix takes precedence when
         ' UsaRamoReportPers reports it is in use.
         If ocldHhBusF.UsaRamoReportPers(strBackTitle & "_BF") Then strBackTitle = strBackTitle & "_BF"

         bHasMultiecontrol = VisualizzaFormMultireport(strBackTitle, NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")))
         ' With the multireport option active the report init needs a calling form. Without
         ' FormChiamante the method stops before touching the print engine.
         If bHasMultiecontrol And (FormChiamante Is Nothing) Then
            Me.GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione ordini/impegni in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
            Exit Function
         End If

         ' The no-view override is set just for ReportPEInit and restored right after it. The
         ' Finally block restores it again, so an exception cannot leave it forced.
         mnPad.oCrpe.LANVEREN_bForceNoViewFormMultireport = Not bHasMultiecontrol
         vPrinters = mnPad.ReportPEInit(frmPAD.strDittaCorrente, FormChiamante, strBackTitle, strTipoTest, frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                0, 0, strReportName, False, "Stampa Ordine", False)
         RestoreDefaultForceNoViewFormMultireport()

         If vPrinters Is Nothing Then
            Exit Function
         End If
         ' vPrinters is a two-dimensional array whose second index counts reports from 1. Per
         ' report, index 0 is the handle passed to the PE calls, index 2 a custom selection
         ' formula, and indices 3 to 12 formula names.
         For i = 1 To UBound(vPrinters, 2)
            ' Any non-blank selection formula other than "userep1selectionformula" (compared in
            ' lower case) means the report was customised, so it is skipped. The loop then moves
            ' to the next report without producing its PDF.
            If vPrinters(2, i) IsNot Nothing AndAlso vPrinters(2, i).Trim <> "" AndAlso CStr(vPrinters(2, i)).ToLower <> "userep1selectionformula" Then
               Me.GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
               Continue For
            End If

            nNumRecord = mnPad.PESetSelectionFormula(NTSCInt(vPrinters(0, i)), strSelFormula)

            ' Each non-blank formula name among slots 3 to 12 gets its value from hhdttFormule.
            ' The last row whose FormulaNome matches wins. With no match, an empty string is
            ' passed through CStrSQL. A missing or empty formula table only produces a message,
            ' and the formula is left unset.
            For copynum = 3 To 12
               If Trim(vPrinters(copynum, i)) <> "" Then
                  ' The inner Try keeps a failure on one formula from aborting the whole print.
                  ' The error is reported as an information message and the loop continues.
                  Try
                     If (hhdttFormule Is Nothing) Then
                        Me.GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        Exit Try
                     ElseIf (hhdttFormule.Rows.Count() = 0) Then
                        Me.GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        Exit Try
                     Else
                        Dim intI As Integer = 0
                        Dim strValOut As String = ""
                        For intI = 0 To hhdttFormule.Rows.Count() - 1
                           If (NTSCStr(hhdttFormule.Rows(intI)("FormulaNome")) = CStr(vPrinters(copynum, i))) Then
                              strValOut = NTSCStr(hhdttFormule.Rows(intI)("Valore"))
                           End If
                        Next
                        nNumRecord = mnPad.PESetFormula(NTSCInt(vPrinters(0, i)), CStr(vPrinters(copynum, i)), CStrSQL(strValOut))
                     End If
                  Catch ex As Exception
                     Me.GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                  End Try
               End If
            Next

            ' Built by plain concatenation with no separators after the company part. For example,
            ' company "A", year 1, number 15, series "B" and type "O" give "BNORGSOR_A_115BO". The
            ' same name is rebuilt for every report, and i is passed alongside it to StampaPdf.
            strTempFileName = "BNORGSOR_" & frmPAD.strDittaCorrente & "_" & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_anno").ToString & Me.DocMag_Ordini_Testa_GetCampoNumero(frmPAD.dsShared.Tables("TESTA").Rows(0)).ToString & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_serie").ToString & frmPAD.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString & ""
            StampaPdf(listaPDF, strTempFileName, i, vPrinters, nNumRecord, nCOlNum, mnPad)
         Next
         ' True is returned even when every report was skipped, so listaPDF may contain no
         ' generated file.
         Return True
      Catch ex As Exception
         GestException(ex)
      Finally
         RestoreDefaultForceNoViewFormMultireport()
      End Try
   End Function

   ''' <summary>
   ''' Toolbar action that inserts the current warehouse document into the archive. It runs only
   ''' when the custom hook allows it and the archive button is visible, and only with a non-empty
   ''' shared header.
   ''' </summary>
   Overridable Sub DocMag_ArchiviazioneDaToolbar()
      Dim infoSalvataggio As ClsBusSalvataggio = Nothing
      Dim frmPAD As CLEVEBOLL

      Try
         If Not (Me("DocMag_ArchiviazioneDaToolbar")) Or Not (Me.bVisualizzaTastoArchiviazione) Then
            Exit Sub
         End If

         frmPAD = DirectCast(Me.Entity, CLEVEBOLL)
         If (frmPAD.dsShared Is Nothing) OrElse (frmPAD.dsShared.Tables.Count = 0) OrElse (frmPAD.dsShared.Tables("TESTA").Rows.Count() = 0) Then
            Exit Sub
         End If

         ' The two False arguments select the general document checks. The row-level handler below
         ' passes True as the second argument.
         If Not (Me.DocMag_TestEventiBusinessFilePossibili(False, False)) Then
            Exit Sub
         End If

         ' Keys are built with bPerVisualizzazione False, from the shared TESTA and CORPO tables.
         ' InserimentoDaSdk receives them with "DOC_MAG", the header type and series, and "*".
         If Not (Me.DocMag_CreaArrayValoriChiavi(False, frmPAD.dsShared.Tables("TESTA"), frmPAD.dsShared.Tables("CORPO"), infoSalvataggio)) Then
            Exit Sub
         End If

         InserimentoDaSdk("DOC_MAG",
                           NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                           NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                           "*",
                           infoSalvataggio)

      Catch ex As Exception
         GestException(ex)
      End Try
   End Sub

   ''' <summary>
   ''' Toolbar action that shows the automatic folder for one selected warehouse-document row. It
   ''' requires the document to be saved, because a new document is rejected with a message before
   ''' any folder keys are built.
   ''' </summary>
   Overridable Sub DocMagRighe_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drRigaSelezionata As DataRow)
      Dim infoSalvataggio As ClsBusSalvataggio = Nothing
      Dim frmPAD As CLEVEBOLL

      Try
         ' The entity cast comes before the hook check here, so a wrong entity type fails into
         ' GestException even when the action would be disabled.
         frmPAD = DirectCast(Me.Entity, CLEVEBOLL)
         If Not (Me("DocMagRighe_VisualizzaFascicoloAutomaticoDaToolbar")) Or Not (Me.bVisualizzaTastoArchiviazione) Then
            Exit Sub
         End If

         If Not (Me.DocMag_TestEventiBusinessFilePossibili(False, True)) Then
            Exit Sub
         End If

         If (frmPAD.bNew) Then
            Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare.")
            Exit Sub
         End If

         ' The True final argument and the False second argument are passed through to
         ' DocMagRighe_FascicolazioneAutomatica. Its keys then feed VisualizzaFascicoloAutomatico
         ' with "DOC_MAG_RIGHE".
         If Not (Me.DocMagRighe_FascicolazioneAutomatica(drRigaSelezionata, False, infoSalvataggio, True)) Then
            Exit Sub
         End If

         VisualizzaFascicoloAutomatico("DOC_MAG_RIGHE",
                           infoSalvataggio)

      Catch ex As Exception
         GestException(ex)
      End Try
   End Sub

   ''' <summary>
   ''' Builds the folder keys for one warehouse-document row. It combines the header identity
   ''' (company, type, year, series, number) with the row number mm_riga and the row's mm_ortipo,
   ''' mm_oranno, mm_orserie, mm_ornum and mm_orriga values. Only the first row of dtRiga is used. A
   ''' missing header or an empty dtRiga returns False.
   ''' </summary>
   Public Overridable Function DocMagRighe_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable,
                                                   ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
      ' ******************************************************************************
      ' dtRiga = tabella contenente la riga del movimento
      ' informazioniSalvataggio = informazioni per il salvataggio
      ' Returns: Boolean
      ' ******************************************************************************
      Dim frmPAD As CLEVEBOLL

      Try
         If Not (Me.Test_BusinessFile()) Then
            Exit Function
         End If

         ' A new ClsBusSalvataggio is assigned before the dataset checks, so callers get a
         ' non-null object even when the method returns False.
         informazioniSalvataggio = New ClsBusSalvataggio

         frmPAD = DirectCast(Me.Entity, CLEVEBOLL)
         If (frmPAD.dsShared Is Nothing OrElse frmPAD.dsShared.Tables.Count = 0 OrElse frmPAD.dsShared.Tables("TESTA").Rows.Count = 0) Then
            Exit Function
         End If

         If (dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0) Then
            Exit Function
         End If

         If Not (CLEHHCRAR.DocMagRiga_CreazioneChiaviFascicolazione(
                 DirectCast(oApp.Db, CLA__DBAS).Nome,
                 NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("codditt")),
                 NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                 NTSCInt(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_anno")),
                 NTSCStr(frmPAD.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                 DocMag_Ordini_Testa_GetCampoNumero(frmPAD.dsShared.Tables("TESTA").Rows(0)),
                 NTSCInt(dtRiga.Rows(0)("mm_riga")),
                 NTSCStr(dtRiga.Rows(0)("mm_ortipo")),
                 NTSCInt(dtRiga.Rows(0)("mm_oranno")),
                 NTSCStr(dtRiga.Rows(0)("mm_orserie")),
                 NTSCInt(dtRiga.Rows(0)("mm_ornum")),
                 NTSCInt(dtRiga.Rows(0)("mm_orriga")),
                 informazioniSalvataggio.ListaInfoSalvataggio)) Then
            Exit Function
         End If

         Return True

      Catch ex As Exception
         GestException(ex)
      End Try
   End Function

End Class
