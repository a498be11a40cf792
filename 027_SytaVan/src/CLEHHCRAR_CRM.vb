' Builds, for several kinds of record, the key lists that say which row is being saved and which
' related rows it links to. Each builder replaces the caller's ByRef list with a new one. It first
' adds an entry flagged bPrincipale, holding a table name and a dictionary of key fields. It then
' adds non-principal entries for linked tables such as offer headers, leads, accounts, articles or
' jobs, most of them only when the matching code is set. The builders share no state, can be
' called in any order, and all of them return True once the list is filled.
Imports System.Data.SqlClient
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHCRAR


    ''' <summary>
    ''' Builds the keys for one offer row. The principal movoff entry is identified by type, year,
    ''' series, number, an optional version and the row. Optional testoff, leads and anagra entries
    ''' follow, and an artico entry is always added last. For example, with bCollegaTestata True,
    ''' codLead 0 and contoCliForn 15 the list holds four entries: movoff, testoff, anagra, artico.
    ''' Integer arguments reach the String dictionary through implicit conversion, so numero 42 is
    ''' stored as "42".
    ''' </summary>
    Public Shared Function CRM_OfferteRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                  ByVal numero As Integer, ByVal versione As Integer, ByVal riga As Integer,
                                                                  ByVal codLead As Integer, ByVal contoCliForn As Integer, ByVal codArticolo As String,
                                                                  ByVal bCollegaTestata As Boolean, ByVal bQualsiasiRevisione As Boolean, ByVal bForzaViewDocArticoli As Boolean,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        ' The ByRef variable is always reassigned to a fresh list, so entries in any list the
        ' caller passed in never appear in the result.
        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        ' The principal entry is added first, and every other builder in this class also adds its
        ' principal entry first, so callers can rely on it being at index 0.
        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "movoff",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        ' The company and ditta codes open every entry's dictionary, here and in all the other
        ' builders, before the table-specific key fields.
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        InfoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        InfoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        ' When bQualsiasiRevisione is True, the version field is left out of the movoff keys. The
        ' same flag drops td_vers from the header entry below, so both entries are built from the
        ' same choice.
        If bQualsiasiRevisione = False Then
            InfoSalvataggio.ListCampiValore.Add("mo_vers", versione)
        End If
        InfoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        ' The header entry repeats type, year, series and number under the td_ prefix but carries
        ' no row field. It is added only on request.
        If bCollegaTestata = True Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "testoff",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
            InfoSalvataggio.ListCampiValore.Add("td_anno", anno)
            InfoSalvataggio.ListCampiValore.Add("td_serie", serie)
            ' In this entry the version is inserted before the number, while in the movoff entry
            ' above it comes after the number.
            If bQualsiasiRevisione = False Then
                InfoSalvataggio.ListCampiValore.Add("td_vers", versione)
            End If
            InfoSalvataggio.ListCampiValore.Add("td_numord", numero)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If


        ' A lead code of zero or less adds no leads entry, so a row without a lead yields no link
        ' to that table.
        If codLead > 0 Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "leads",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If

        ' Only a positive account adds the anagra entry. ForzaRicerca is not set here, unlike in
        ' the lead builder, where the same table gets it as True.
        If contoCliForn > 0 Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "anagra",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If

        ' The artico entry is added unconditionally, even when codArticolo is blank. It is the
        ' only entry in this class whose ForzaRicerca comes from a parameter,
        ' bForzaViewDocArticoli.
        InfoSalvataggio = New ClsInfoSalvataggio With {
           .bPrincipale = False,
           .ForzaRicerca = bForzaViewDocArticoli,
           .TabellaGestionale = "artico",
           .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        ' Every path returns True, so callers cannot tell from the result whether any optional
        ' entry was added. They must inspect the list instead.
        Return True
    End Function

    ''' <summary>
    ''' Builds the keys used for filing an offer row: a movoff entry with no version and a testoff
    ''' header entry that is always added. Unlike the saving builder, there is no revision option,
    ''' no header switch and no lead, account or article link. The list therefore always holds
    ''' exactly two entries.
    ''' </summary>
    Public Shared Function CRM_OfferteRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                  ByVal numero As Integer, ByVal riga As Integer,
                                                                  ByRef listaInformazioniFascicolazione As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniFascicolazione = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "movoff",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        InfoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        InfoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        InfoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniFascicolazione.Add(InfoSalvataggio)

        ' The header entry is added unconditionally here, using the same td_ fields as the saving
        ' builder but never td_vers.
        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .TabellaGestionale = "testoff",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        InfoSalvataggio.ListCampiValore.Add("td_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("td_serie", serie)
        InfoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(InfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Builds a single movoff entry for an offer version. It has no mo_riga field, and mo_vers is
    ''' always present, so the key stops at the version instead of naming a row. The list always has
    ''' exactly one entry, with seven fields.
    ''' </summary>
    Public Shared Function CRM_OfferteRigaAll_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                  ByVal numero As Integer, ByVal versione As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "movoff",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        InfoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        InfoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        InfoSalvataggio.ListCampiValore.Add("mo_vers", versione)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        Return True
    End Function


    ''' <summary>
    ''' Builds the keys for a lead: the principal leads entry, plus an anagra entry when
    ''' contoCliForn is positive. With contoCliForn 0 the list holds the leads entry only.
    ''' </summary>
    Public Shared Function CRM_Leads_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal codLead As Integer, ByVal contoCliForn As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "leads",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' codLead is added without any check, so a zero code still produces a principal entry
        ' keyed on "0".
        InfoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        If contoCliForn > 0 Then
            ' ForzaRicerca is set to True on this account entry. The opportunity and activity
            ' builders leave it unset for the same table.
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .ForzaRicerca = True,
                .TabellaGestionale = "anagra",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the keys for an opportunity: the principal opportun entry, a leads entry that is
    ''' always added, then artico and anagra entries when their codes are present. Order is fixed:
    ''' opportun, leads, artico, anagra.
    ''' </summary>
    Public Shared Function CRM_Opportunita_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal codOpportunita As Integer, ByVal codLead As Integer, ByVal codArticolo As String, ByVal contoCliForn As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "opportun",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("op_codoppo", codOpportunita)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        ' Unlike the offer-row builder, the lead entry is not guarded by a positive-code test, so
        ' codLead 0 still yields a leads entry keyed on "0".
        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .TabellaGestionale = "leads",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        ' codArticolo must not be Nothing, because Trim is called on it. A code made only of
        ' spaces trims to empty and adds no artico entry. When an entry is added, the untrimmed
        ' value is what gets stored.
        If codArticolo.Trim <> "" Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "artico",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If


        ' Only a positive account adds anagra. With codArticolo "  " and contoCliForn 8, the list
        ' holds opportun, leads and anagra.
        If contoCliForn > 0 Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "anagra",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the keys for a CRM activity stored in cract, followed by a leads entry that is always
    ''' added and an anagra entry for a positive contoCliForn. With codLead 7 and contoCliForn 0,
    ''' the list holds cract and leads only.
    ''' </summary>
    Public Shared Function CRM_Attivita_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal codAttivita As Integer, ByVal codLead As Integer, ByVal contoCliForn As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)

        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "cract",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("ca_codcrac", codAttivita)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        ' As in the opportunity builder, the leads entry does not depend on codLead, so every
        ' activity list has at least two entries.
        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .TabellaGestionale = "leads",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        If contoCliForn > 0 Then
            InfoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .TabellaGestionale = "anagra",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            InfoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(InfoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Funzione che crea la settaggio chiave primaria - tabella salvataggio dei Centri di costo
    ''' </summary>
    ''' <param name="codAzienda">utente collegato</param>
    ''' <param name="codditt">ditta su cui lavora l'utente collegato</param>
    ''' <param name="codCentro">centro di costo</param>
    Public Shared Function CentriDiCosto_CreazioneChiaviSalvataggio(ByVal codAzienda As String,
                                                                    ByVal codditt As String,
                                                                    ByVal codCentro As Integer,
                                                                    ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        ' Produces exactly one principal tabcena entry, keyed by the cost-centre number converted
        ' to text.
        Dim infoSalvataggio As clsInfoSalvataggio
        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of clsInfoSalvataggio)

        infoSalvataggio = New clsInfoSalvataggio With {
        .bPrincipale = True,
        .TabellaGestionale = "tabcena",
        .ListCampiValore = New Dictionary(Of String, String)
        }
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tb_codcena", codCentro)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Builds the keys for a complaint. The principal reclami entry carries eleven fields in all.
    ''' Optional anagra, artico and commess entries follow, in that order, each added only when its
    ''' code is set.
    ''' </summary>
    Public Shared Function Reclami_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                              ByVal numero As Integer, ByVal tipork As String, ByVal anno As Integer,
                                                              ByVal serie As String, ByVal numdoc As Integer, ByVal riga As Integer,
                                                              ByVal causale As Integer, ByVal numero_interno As String, ByVal codiceRNC As Integer,
                                                              ByVal conto As Integer, ByVal codArticolo As String, ByVal codCommessa As Integer,
                                                              ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As clsInfoSalvataggio
        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of clsInfoSalvataggio)

        infoSalvataggio = New ClsInfoSalvataggio With {
        .bPrincipale = True,
        .TabellaGestionale = "reclami",
        .ListCampiValore = New Dictionary(Of String, String)
        }
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("rf_numero", numero)
        infoSalvataggio.ListCampiValore.Add("rf_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("rf_anno", anno)
        infoSalvataggio.ListCampiValore.Add("rf_serie", serie)
        infoSalvataggio.ListCampiValore.Add("rf_numdoc", numdoc)
        infoSalvataggio.ListCampiValore.Add("rf_riga", riga)
        infoSalvataggio.ListCampiValore.Add("rf_causale", causale)
        infoSalvataggio.ListCampiValore.Add("rf_numero_interno", numero_interno)
        infoSalvataggio.ListCampiValore.Add("rf_codiceRNC", codiceRNC)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' Any non-zero account adds the anagra entry, negative values included, whereas the CRM
        ' builders require a positive value. ForzaRicerca is set explicitly to False on all three
        ' optional entries of this builder.
        If conto <> 0 Then
            infoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .ForzaRicerca = False,
            .TabellaGestionale = "anagra",
            .ListCampiValore = New Dictionary(Of String, String)
            }
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", conto)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Trim is called on codArticolo, so it must not be Nothing. A blank or all-space code
        ' skips the artico entry.
        If codArticolo.Trim <> "" Then
            infoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .TabellaGestionale = "artico",
            .ForzaRicerca = False,
            .ListCampiValore = New Dictionary(Of String, String)
            }
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' A non-zero job code adds a commess entry keyed on co_comme. With conto 0, a blank
        ' article and codCommessa 3, the list holds reclami and commess.
        If codCommessa <> 0 Then
            infoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = False,
            .ForzaRicerca = False,
            .TabellaGestionale = "commess",
            .ListCampiValore = New Dictionary(Of String, String)
            }
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function


    Public Shared Function VisitaIspettiva_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal conto As Integer,
                                                                  ByVal anno As Integer, ByVal progressivo As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)


        ' Builds one principal entry for an inspection visit, keyed by account, year and
        ' progressive number. The list never holds anything else.
        InfoSalvataggio = New ClsInfoSalvataggio With {
        .bPrincipale = True,
        .TabellaGestionale = "hh_visite_ispettive",
        .ListCampiValore = New Dictionary(Of String, String)
        }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("hh_conto", conto)
        InfoSalvataggio.ListCampiValore.Add("hh_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("hh_progr", progressivo)
        ' Besides the bPrincipale flag on the entry, a Principale field with value "S" is written
        ' into the key dictionary itself. The certification and evaluation builders do the same.
        InfoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        Return True
    End Function

    'A.Certificazione_CreazioneChiaviSalvataggio
    Public Shared Function Certificazione_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal anno As Integer, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        ' Builds one principal entry on the certification table, keyed by supplier, year, code and
        ' start date, and marked with Principale "S" like the inspection builder.
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)


        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "veltadex_vw_hh_certif",
            .ListCampiValore = New Dictionary(Of String, String)
            }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        InfoSalvataggio.ListCampiValore.Add("tb_fornitore", fornitore)
        InfoSalvataggio.ListCampiValore.Add("tb_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("tb_codhhct", codhhct)
        ' The start date is stored as text using an explicit day, month, four-digit-year pattern
        ' rather than the implicit Date-to-String conversion, so its day-month order does not
        ' depend on that conversion's default.
        InfoSalvataggio.ListCampiValore.Add("tb_datda", Format(datda, "dd/MM/yyyy"))
        InfoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        Return True
    End Function

    'A.ValutazioneFornitore_CreazioneChiaviSalvataggio
    Public Shared Function ValutazioneFornitore_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                                  ByVal anno As Integer, ByVal conto As Integer,
                                                                  ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        ' Builds one principal entry for a supplier evaluation, keyed by account and year, with
        ' the Principale "S" marker.
        Dim InfoSalvataggio As ClsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of ClsInfoSalvataggio)


        InfoSalvataggio = New ClsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "veltadex_vw_valutaz",
            .ListCampiValore = New Dictionary(Of String, String)
            }
        InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        InfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The account is inserted before the year, even though the parameters arrive as year then
        ' account.
        InfoSalvataggio.ListCampiValore.Add("va_conto", conto)
        InfoSalvataggio.ListCampiValore.Add("va_anno", anno)
        InfoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(InfoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Funzione che crea la settaggio chiave primaria - tabella salvataggio delle fatture elettroniche passive
    ''' </summary>
    ''' <param name="codAzienda">utente collegato</param>
    ''' <param name="codditt">ditta su cui lavora l'utente collegato</param>
    ''' <param name="nomeFattura">nome della fattura</param>
    ''' <param name="idSdi">identificativo SdI della fattura</param>
    Public Shared Function FattElettrPassive_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                              ByVal nomeFattura As String, ByVal idSdi As String,
                                                              ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        ' Builds a single principal entry for a passive electronic invoice, keyed by file name and
        ' SdI identifier. It adds neither ID_Allegati nor an account entry, so its result has the
        ' same fields as the seven-argument overload called with bNoAllegati False and idcontoBus
        ' 0.
        Dim infoSalvataggio As clsInfoSalvataggio
        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of clsInfoSalvataggio)

        infoSalvataggio = New clsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "LANBERIA_FEPA_Fatture",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattura)
        infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
    ''' <summary>
    ''' Passes 0 as idcontoBus, which fails the positive test in the full overload, so no anagra
    ''' entry is ever added through this entry point.
    ''' </summary>
    Public Shared Function FattElettrPassive_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                          ByVal nomeFattura As String, ByVal idSdi As String,
                                                          ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio), ByVal bNoAllegati As Boolean) As Boolean

        Return FattElettrPassive_CreazioneChiaviSalvataggio(codAzienda, codditt, nomeFattura, idSdi, listaInformazioniSalvataggio, bNoAllegati, 0)
    End Function
    ''' <summary>
    ''' Full overload. The principal invoice entry optionally gains an ID_Allegati key, and a
    ''' positive idcontoBus adds an anagra entry. With bNoAllegati True and idcontoBus 12, the list
    ''' holds two entries, and the first has five keys.
    ''' </summary>
    Public Shared Function FattElettrPassive_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                      ByVal nomeFattura As String, ByVal idSdi As String,
                                                      ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio), ByVal bNoAllegati As Boolean, ByVal idcontoBus As Integer) As Boolean
        Dim infoSalvataggio As clsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of clsInfoSalvataggio)

        infoSalvataggio = New clsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "LANBERIA_FEPA_Fatture",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattura)
        infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
        ' Dictionary values may be Nothing, so the ID_Allegati key is present with no value. It
        ' appears only when bNoAllegati is True and is absent otherwise.
        If bNoAllegati Then
            infoSalvataggio.ListCampiValore.Add("ID_Allegati", Nothing)
        End If
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' A zero or negative account adds no anagra entry. ForzaRicerca is set explicitly to
        ' False, as in the complaint builder.
        If idcontoBus > 0 Then
            infoSalvataggio = New ClsInfoSalvataggio With {
                .bPrincipale = False,
                .ForzaRicerca = False,
                .TabellaGestionale = "anagra",
                .ListCampiValore = New Dictionary(Of String, String)
            }
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", idcontoBus)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Builds a single principal entry for an order, keyed by order id, issue date and buyer
    ''' endpoint. It always adds dr_id_adr with a Nothing value, the same pattern the invoice
    ''' builder uses only when bNoAllegati is set.
    ''' </summary>
    Public Shared Function NSO_CreazioneChiaviSalvataggioNoAllegati(ByVal codAzienda As String, ByVal codditt As String,
                                                          ByVal or_id As String, ByVal or_issue_date As Date, ByVal or_buyer_customer_party_endpoint_id As String,
                                                          ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As clsInfoSalvataggio

        listaInformazioniSalvataggio = New System.Collections.Generic.List(Of clsInfoSalvataggio)

        infoSalvataggio = New clsInfoSalvataggio With {
            .bPrincipale = True,
            .TabellaGestionale = "LANBERIA_NSO_vw_Order_AdditionalDocumentReference",
            .ListCampiValore = New Dictionary(Of String, String)
        }
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("or_id", or_id)
        ' The issue date is stored through implicit Date-to-String conversion, so its text follows
        ' that conversion's default format rather than the explicit pattern used for certification
        ' dates.
        infoSalvataggio.ListCampiValore.Add("or_issue_date", or_issue_date)
        infoSalvataggio.ListCampiValore.Add("or_buyer_customer_party_endpoint_id", or_buyer_customer_party_endpoint_id)
        ' The dr_id_adr key is always present with a Nothing value, so the entry always holds six
        ' keys.
        infoSalvataggio.ListCampiValore.Add("dr_id_adr", Nothing)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

End Class
