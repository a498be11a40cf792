Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

#Region "Const"
#End Region

#Region "Variables"
#End Region

#Region "Enumerators"
    Public Enum EnumProviderInvio
        DocEasy = 0
        PEC
        Tutti
    End Enum
    Public Enum EnumJoinType
        LEFT = 0
        INNER
    End Enum
#End Region

#Region "Filtro Stato"
    Public Overridable Function GetStatiInvioProvider(ByVal provider As EnumProviderInvio, ByRef dttStati As DataTable) As Boolean
        ' The provider goes through as its enum name, so the data layer receives "DocEasy", "PEC"
        ' or "Tutti".
        Return oCldCofe.GetStatiInvioProvider(provider.ToString, dttStati)
    End Function
#End Region

#Region "Metodi Consolle Controllo"

    Public Overridable Function GetDsRecConsToChek(ByVal anno As Integer, ByVal tipork As String, ByVal daSerie As String, ByVal aSerie As String,
                          ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer,
                          ByVal daData As Date, ByVal aData As Date, ByVal statoDoc As String, ByVal statoDocEasy As String, ByVal statoPec As String, ByVal filterQuery As String, ByVal codTipologiaCliente As String, ByRef ds As DataSet) As Boolean


        Try
            ' The ds argument may be Nothing. An existing TESTA table is removed so that LoadDati
            ' rebuilds it instead of mixing in old rows.
            If Not ds Is Nothing AndAlso ds.Tables.Contains(TESTA) Then ds.Tables.Remove(TESTA)
            If Not LoadDati(anno, tipork, daSerie, aSerie, daNumero, aNumero, daConto, aConto,
                            daData, aData, statoDoc, statoDocEasy, statoPec, filterQuery, codTipologiaCliente, ds) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        Return False
    End Function
    Public Overridable Function UpdTabCheckConsolle(ByVal strChekType As String, ByRef dtFeConsolle As DataTable, ByVal anno As Integer, ByVal TipoDoc As String, ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, ByVal StatoDocEasy As String, ByVal TipoCli As String, ByRef instid As Integer, ByRef dsCheckFe As DataSet, ByRef strErrCheckFe As String) As Boolean

        Try
            ' The current company and bModuloCOGEAttivo come from this instance rather than from
            ' the caller. instid, dsCheckFe and strErrCheckFe are filled by the data layer.
            If Not oCldCofe.UpdTabCheckConsolle(strChekType, dtFeConsolle, strDittaCorrente, anno, TipoDoc, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData,
                                                   Stato, StatoDocEasy, TipoCli, bModuloCOGEAttivo, instid, dsCheckFe, strErrCheckFe) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        Return False

    End Function
    ''' <summary>
    ''' The instid passed here is the one filled by UpdTabCheckConsolle.
    ''' </summary>
    Public Overridable Function CancellaCheckFe(ByVal instid As Integer) As Boolean

        Return oCldCofe.CancellaCheckFe(instid)

    End Function


#End Region

#Region "FEINPA: Gestione TAG CodiceDestinatario: CodiceDestinatario e PECDestinatario "

    ''' <summary>
    ''' Ritorna il valore di un parametro contenuto in un gruppo della cella PARAM_FE
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="intAnno"></param>
    ''' <param name="strCodice"></param>
    ''' <param name="strValore"></param>
    ''' <param name="strGruppo"></param>
    ''' <returns></returns>
    ''' <remarks>MEV FEINPA_DEV-8 Gestione invio fatture su canale PEC/Sdi</remarks>
    Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean

        ' The value, description and group are returned by reference. The Boolean only tells
        ' whether the read succeeded.
        Return oCldCofe.GetParamFE(strDitta, intAnno, strCodice, strValore, strDescrizione, strGruppo)

    End Function

#End Region

#Region "Consolle di Monitoraggio Produzione"
    ''' <summary>
    ''' Aggiorna i dati di testa relativamente allo 'Stato DocEasy' e allo 'ID Documento DocEasy', cercando i corrispondenti metadati nell'archivio Doc/Easy.
    ''' </summary>
    ''' <param name="strErr">Messaggio di Errore</param>
    ''' <returns></returns>
    ''' <remarks>MEV FEINPA_CEN-14 Modifica massiva stati Doc/Easy</remarks>
    Public Overridable Function AllineamentoRecordDocEasy(ByVal dataInizioRicerca As Nullable(Of Date), ByVal dataFineRicerca As Nullable(Of Date), ByRef strErr As String) As Boolean
        Try
            ' On an exception the error is reported and the function falls through to its default
            ' return value, False. The same holds for the other methods that have no final Return.
            If Not ObjBusf.FattElettr_AllineamentoRecordDocEasy(dataInizioRicerca, dataFineRicerca, strErr) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetParametro_RangeDateModMassStatiDoceasy(ByRef dataInizioRicerca As Date, ByRef dataFineRicerca As Date, ByRef strErr As String) As Boolean
        Try
            ' Both dates are filled by reference only when the read succeeds. On failure, strErr
            ' carries the reason.
            If Not ObjBusf.FattElettr_LeggiParametroRangeDateModMassStatiDoceasy(dataInizioRicerca, dataFineRicerca, strErr) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Applica un nuovo 'Stato DocEasy' a tutte le righe testa selezionate nella Consolle.
    ''' </summary>
    ''' <param name="drRows">Array di righe selezionate nella Consolle</param>
    ''' <param name="nuovoStatoDoceasy">Nuovo 'Stato DocEasy'</param>
    ''' <param name="strErr">Messaggio di Errore</param>
    ''' <returns></returns>
    ''' <remarks>MEV FEINPA_CEN-14 Modifica massiva stati Doc/Easy</remarks>
    Public Overridable Function ModificaStatoDocEasyFattureElettr(ByVal drRows() As DataRow, ByVal nuovoStatoDoceasy As String, ByRef strErr As String) As Boolean
        Try
            Dim listIdWorkingDocument As New List(Of Integer)
            For Each dr As DataRow In drRows
                'Al momento le uniche distinte non processabili in maniera 'tracciabile' sono quelle generate con le vecchie inserzioni massive FEINPA-315 (id da 0 a n)
                If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    listIdWorkingDocument.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next
            'lancia la modifica solo se effettivamente ci sono distinte per le quali effettuare l'inserimento se non ce ne sono non ha senso proseguire
            If listIdWorkingDocument.Count > 0 Then
                If Not ObjBusf.FattElettr_ModificaStatoDocEasy(strDittaCorrente, listIdWorkingDocument, nuovoStatoDoceasy, strErr) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Avvia l'invio delle Fatture Elettroniche archiviate o firmate.
    ''' </summary>
    ''' <param name="numFattureInviate">Numero di Fatture Inviate</param>
    ''' <returns></returns>
    ''' <remarks>MEV FEINPA_CEN-14 Modifica massiva stati Doc/Easy</remarks>
    Public Overridable Function ArchiviazioneFattureDocEasy(ByVal drRows() As DataRow, ByRef numFattureInviate As Integer) As Boolean
        Try
            Dim listIdWorkingDocument As New List(Of Integer)
            For Each dr As DataRow In drRows
                'solo se lo stato del documento è archiviato o firmato
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD OrElse _
                    NTSCStr(dr("xx_stato")) = STATO_FIRMATO_COD Then

                    'Al momento le uniche distinte non processabili in maniera 'tracciabile' sono quelle generate con le vecchie inserzioni massive FEINPA-315 (id da 0 a n)
                    If NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                        listIdWorkingDocument.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                    End If

                End If
            Next
            'lancia la modifica solo se effettivamente ci sono distinte per le quali effettuare l'inserimento se non ce ne sono non ha senso proseguire
            If listIdWorkingDocument.Count > 0 Then
                If Not ObjBusf.FattElettr_ArchiviazioneFattureDocEasy(strDittaCorrente, listIdWorkingDocument, numFattureInviate) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function


    ''' <summary>
    ''' Effettua le verifiche sulla PRINOT propedeutiche al corretto funzionamento del DSE e dell'invio delle Fatture Elettroniche.
    ''' </summary>
    ''' <param name="bSimulazione">Booleano che indica se il check della PRINOT viene richiamato in ambito SIMULAZIONE DSE.</param>
    ''' <param name="codditt">Codice DITTA</param>
    ''' <param name="drRow">Riga corrente</param>
    ''' <param name="bWriteLog">Scrivi nel log dei processi eventuali errori.</param>
    ''' <returns></returns>
    ''' <remarks>MEV FEINPA_CEN-14 Modifica massiva stati Doc/Easy</remarks>
    Public Overridable Function CheckPrinotBeforeGeneraFE(ByVal bSimulazione As Boolean, ByVal codditt As String, ByVal drRow As DataRow, bWriteLog As Boolean) As Boolean
        Dim strTipoRK, strTipoRKPN As String
        Dim intAnno, intNumDoc As Integer
        Dim strSerie, strMsgDoc As String
        Dim bContabilizzato As Boolean = False
        Dim msgIniziale As String = ""

        Try
            ' When the ledger module is off, the check is skipped and every document passes, so
            ' generation is never blocked here.
            If Not bModuloCOGEAttivo Then Return True

            'MEV FEINPA_CEN-14 Modifica massiva stati Doc/Easy
            'Se il Documento RK è gia presente in PRINOT il DSE può essere richiamato senza i controlli di contabilizzazione
            If NTSCInt(drRow("hh_numregpn")) <> 0 AndAlso
                NTSCDate(drRow("hh_datregpn")) <> "#1/1/1900#" Then
                Return True
            End If

            strTipoRK = NTSCStr(drRow("xx_tipork"))
            ' The ledger lookup uses hh_tipork, while xx_tipork only labels the log message.
            strTipoRKPN = NTSCStr(drRow("hh_tipork"))
            intAnno = NTSCInt(drRow("hh_anno"))
            strSerie = NTSCStr(drRow("hh_serie"))
            intNumDoc = NTSCInt(drRow("hh_numdoc"))

            ' For xx_tipork "A", document 15 in series "B" and year 2020 this gives "A numero: 15
            ' - serie: 'B' - anno: 2020".
            msgIniziale = strTipoRK & " numero: " & intNumDoc & " - serie: '" & strSerie & "' - anno: " & intAnno

            ' A failed lookup logs the returned strMsgDoc as the cause. A successful lookup that
            ' finds the document unposted logs a fixed cause below. Both return False.
            If Not oCldCofe.CheckPrinotBeforeGeneraFE(codditt, strTipoRKPN, intAnno, strSerie, intNumDoc, bModuloCOGEAttivo, bContabilizzato, strMsgDoc) Then
                If bWriteLog Then
                    ' In simulation the message reads SIMULAZIONE FALLITA, otherwise NON
                    ' ARCHIVIATA.
                    Me.LogWrite(msgIniziale & ControlChars.NewLine &
                                IIf(bSimulazione,
                                    "SIMULAZIONE FALLITA",
                                    "NON ARCHIVIATA").ToString & ControlChars.NewLine &
                                    "Cause errore:" & ControlChars.NewLine & strMsgDoc & ControlChars.NewLine & ControlChars.NewLine, True)
                End If
                Return False
            End If

            If Not bContabilizzato Then
                If bWriteLog Then
                    Me.LogWrite(msgIniziale & ControlChars.NewLine &
                                IIf(bSimulazione,
                                    "SIMULAZIONE FALLITA",
                                    "NON ARCHIVIATA").ToString & ControlChars.NewLine &
                                    "Cause errore:" & ControlChars.NewLine & "Documento non contabilizzato o conto non censito nell'anagrafica Cli/For" & ControlChars.NewLine & ControlChars.NewLine, True)
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function


#End Region

End Class
