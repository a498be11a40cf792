Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Xml.Xsl
Imports org.pdfclown.files
Imports NTSPCLib
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Convenience overload: it forwards to the full overload with a literal True in the ByRef
    ''' bCancellazioneEffettuata position. VB copies that literal into a temporary, so whatever the
    ''' SDK writes back into the flag is discarded, and the caller only receives the XML, the
    ''' console id and the error text.
    ''' </summary>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(ByVal dittaBus As String, ByVal dati As FattElettrScambio.FatturaElettronicaType, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer, ByVal idBusinessFileFattDaRigenerare As Integer, ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Integer,
                                                            ByRef strErrori As String) As Boolean

        Return FattElettr_GenerazioneFatturaElettronica(dittaBus, dati, tipork, anno, serie, numdoc, idBusinessFileFattDaRigenerare, True, fatturaXmlGenerata, idConsoleFattElettrBF, strErrori)

    End Function

    ''' <summary>
    ''' Generates an electronic invoice for the warehouse document identified by tipork, anno, serie
    ''' and numdoc. It checks the module flag, builds the save keys from the document, fills the
    ''' save descriptor with user, database, company and object identity, then hands everything to
    ''' the SDK. Returns True only when every step succeeds; an exception stores its full text in
    ''' strErrori and the function falls through to False, the Boolean default.
    ''' </summary>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(ByVal dittaBus As String, ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                            ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer, ByVal idBusinessFileFattDaRigenerare As Integer,
                                            ByRef bCancellazioneEffettuata As Boolean, ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Integer, ByRef strErrori As String) As Boolean

        ' Starts as Nothing; FattElettr_CreaArrayValoriChiavi creates the instance through its
        ' ByRef parameter, so the property assignments below must run after that call.
        Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Checked first, so no database read or SDK call happens when the module is
            ' unavailable.
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            ' When the document header or body is missing, the key builder has already written its
            ' own message into strErrori.
            If Not FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, oInfoSalvataggio, strErrori) Then
                Return False
            End If

            oInfoSalvataggio.UtenteBUS = oApp.User.Nome
            oInfoSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            oInfoSalvataggio.DittaBUS = dittaBus
            ' "DOC_MAG" with the document type as TipoOggetto and the real series identifies
            ' warehouse documents. The journal-entry paths use "PRIMA_NOTA" with the causale
            ' instead, and "*" as the series.
            oInfoSalvataggio.CodiceOggetto = "DOC_MAG"
            oInfoSalvataggio.TipoOggetto = tipork
            oInfoSalvataggio.Serie = serie
            ' All four descriptors built in this class set Registro to "*".
            oInfoSalvataggio.Registro = "*"
            oInfoSalvataggio.Provenienza = enumTipoProvenienza.TipoProvenienzaOrdinaria
            ' idConsoleFattElettrBF, fatturaXmlGenerata, bCancellazioneEffettuata and strErrori
            ' are passed ByRef straight through, so their final values are whatever the SDK leaves
            ' in them.
            If Not objSdk.GenerazioneFatturaElettronica(CType(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, dati, oInfoSalvataggio, idBusinessFileFattDaRigenerare, idConsoleFattElettrBF, fatturaXmlGenerata, bCancellazioneEffettuata, strErrori) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' There is no Return in the handler, so the function ends and yields False.
            strErrori = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Richiama SDK GenerazioneFatturaElettronica passando i dati della registrazione di prima nota
    ''' </summary>
    ''' <param name="dati">Dati prima nota trasformati in oggetto FatturaElettronicaType</param>
    ''' <param name="datreg">Di Prima nota</param>
    ''' <param name="numreg">Di Prima nota</param>
    ''' <param name="iCodiceCausale">Causale prima nota</param>
    ''' <param name="bCancellazioneEffettuata">Parametro che verrà ritornato alla DLL esterna che indica se è stata effettuata la cancellazione preventiva</param>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica_PrimaNota(ByVal dittaBus As String, ByVal dati As FattElettrScambio.FatturaElettronicaType, ByVal datreg As Date, ByVal numreg As Integer, ByVal iCodiceCausale As Short, ByVal idBusinessFileFattDaRigenerare As Integer,
                                                          ByRef bCancellazioneEffettuata As Boolean, ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Integer, ByRef strErrori As String) As Boolean

        ' Same flow as the document version but keyed on a journal entry (datreg, numreg). The
        ' causale supplied by the caller becomes TipoOggetto.
        Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            ' False as the first argument distinguishes this call from the journal-entry download,
            ' which passes True. No error string is passed here, so strErrori keeps the caller's
            ' value when this step fails.
            If Not PrimaNota_CreaArrayValoriChiavi(False, dittaBus, datreg, numreg, oInfoSalvataggio) Then
                Return False
            End If

            oInfoSalvataggio.UtenteBUS = oApp.User.Nome
            oInfoSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            oInfoSalvataggio.DittaBUS = dittaBus
            oInfoSalvataggio.CodiceOggetto = "PRIMA_NOTA"
            ' The numeric causale is stored as text, e.g. causale 12 becomes "12".
            oInfoSalvataggio.TipoOggetto = iCodiceCausale.ToString()
            oInfoSalvataggio.Serie = "*"
            oInfoSalvataggio.Registro = "*"
            ' DataRowMappatura is cleared explicitly here; the document paths leave it as the key
            ' builder returned it.
            oInfoSalvataggio.DataRowMappatura = Nothing
            oInfoSalvataggio.Provenienza = enumTipoProvenienza.TipoProvenienzaOrdinaria

            If Not objSdk.GenerazioneFatturaElettronica(CType(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, dati, oInfoSalvataggio, idBusinessFileFattDaRigenerare, idConsoleFattElettrBF, fatturaXmlGenerata, bCancellazioneEffettuata, strErrori) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' As in the other generation path, falling out of the handler returns False with the
            ' exception text in strErrori.
            strErrori = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Copies the files archived for a warehouse document into pathCopiaFile and returns their
    ''' paths in listaFileGenerati. The descriptor is built exactly as in the document generation
    ''' path, so both address the same archived object.
    ''' </summary>
    Public Overridable Function FattElettr_DownloadDocumentiArchiviati(ByVal dittaBus As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                       ByVal numdoc As Integer, ByVal pathCopiaFile As String, ByRef listaFileGenerati As List(Of String), ByRef strErrori As String) As Boolean

        Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing

        Try

            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            If Not FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, oInfoSalvataggio, strErrori) Then
                Return False
            End If

            oInfoSalvataggio.UtenteBUS = oApp.User.Nome
            oInfoSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            oInfoSalvataggio.DittaBUS = dittaBus
            oInfoSalvataggio.CodiceOggetto = "DOC_MAG"
            oInfoSalvataggio.TipoOggetto = tipork
            oInfoSalvataggio.Serie = serie
            oInfoSalvataggio.Registro = "*"
            oInfoSalvataggio.Provenienza = enumTipoProvenienza.TipoProvenienzaOrdinaria

            ' This overload of SDKDownloadDocumentiArchiviati takes only the file list; the
            ' journal-entry download uses a longer overload that also returns Documento objects.
            If Not objSdk.SDKDownloadDocumentiArchiviati(oInfoSalvataggio, pathCopiaFile, listaFileGenerati, strErrori) Then
                Return False
            End If

            Return True


        Catch ex As Exception
            ' A failed download or a thrown exception both leave the function returning False;
            ' only the exception case replaces strErrori with the exception text.
            strErrori = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Aligns self-invoice attachments for one data row. It resolves the journal entry behind the
    ''' row, downloads that entry's archived documents into oApp.AscDir, then passes the resulting
    ''' Documento list and hh_Id_DatiGenerali to PopolaTabellaAllegatiAutofatture. Exceptions go
    ''' through GestErr and return False.
    ''' </summary>
    Public Overridable Function AllineamentoAllegatiAutofattura(ByVal dr As DataRow) As Boolean

        Dim ListaDocumenti As List(Of Documento)
        Try
            Dim strErrori As String
            strErrori = ""
            Dim ListaFileGenerati As New List(Of String)
            Dim tipork As String
            tipork = ""
            Dim anno As Integer
            anno = 0
            Dim serie As String
            serie = ""
            Dim numdoc As Integer
            numdoc = 0
            Dim numrig As Integer
            numrig = 0
            Dim DatReg As Date
            ' A non-zero hh_numregpn means the row already points at a journal entry, which is
            ' then used directly together with hh_datregpn.
            numrig = NTSCInt(dr("hh_numregpn"))
            DatReg = NTSCDate(dr("hh_datregpn"))
            ' With no registration number on the row, the entry is looked up from the document
            ' key, and GetPrimaNotaDaDocumento writes DatReg and numrig back ByRef. When the
            ' lookup returns False, an informational message is shown and the flow still goes on
            ' to the download with the values then held.
            If numrig = 0 Then
                tipork = NTSCStr(dr("hh_tipork"))
                anno = NTSCInt(dr("hh_anno"))
                serie = NTSCStr(dr("hh_serie"))
                numdoc = NTSCInt(dr("hh_numdoc"))
                If Not ocldHhBusF.GetPrimaNotaDaDocumento(NTSCStr(dr("codditt")), tipork, anno, serie, numdoc, DatReg, numrig) Then
                    oApp.MsgBoxInfo("Attenzione! Nessuna prima nota associata.  ")
                End If
            End If
            ' ListaDocumenti is filled ByRef here and is the input of the next step. The texts
            ' collected in strErrori by either call are not shown to the user; the method just
            ' returns False.
            If Not FattElettr_DownloadDocumentiArchiviatiPrimaNota(NTSCStr(dr("codditt")), DatReg, numrig, oApp.AscDir, ListaFileGenerati, ListaDocumenti, strErrori) Then
                Return False
            End If

            ' The link to the target rows is the hh_Id_DatiGenerali value of the same input row.
            If Not ocldHhBusF.PopolaTabellaAllegatiAutofatture(NTSCInt(dr("hh_Id_DatiGenerali")), ListaDocumenti, strErrori) Then
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Downloads the archived files of a journal entry like the document download does. It also
    ''' reads the entry's causale from the database and asks the SDK for Documento objects alongside
    ''' the file paths.
    ''' </summary>
    Public Overridable Function FattElettr_DownloadDocumentiArchiviatiPrimaNota(ByVal dittaBus As String, ByVal datareg As Date, ByVal numReg As Integer, ByVal pathCopiaFile As String,
                                                                                ByRef listaFileGenerati As List(Of String), ByRef listaFileDocumenti As List(Of Documento), ByRef strErrori As String) As Boolean

        Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
        Try

            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato o numero licenze insufficienti in Business File"
                Return False
            End If

            ' True as the first argument, where the generation path passes False. The parameters
            ' already have Date and Integer types; they go through NTSCDate and NTSCInt again
            ' before the call.
            If Not PrimaNota_CreaArrayValoriChiavi(True, dittaBus, NTSCDate(datareg), NTSCInt(numReg), oInfoSalvataggio) Then
                Return False
            End If

            '' Recupero del codice causale della prima nota
            '' --------------------------------------
            Dim oDt As DataTable = Nothing
            ' The entry's own row supplies pn_causale. If no row comes back, the method returns
            ' False without setting strErrori.
            oDt = ocldHhBusF.PrimaNota_InfoPrimaNota(dittaBus, datareg, numReg)
            If oDt Is Nothing OrElse oDt.Rows.Count = 0 Then
                Return False
            End If

            oInfoSalvataggio.UtenteBUS = oApp.User.Nome
            oInfoSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            oInfoSalvataggio.DittaBUS = dittaBus
            oInfoSalvataggio.CodiceOggetto = "PRIMA_NOTA"
            ' CStr throws on a DBNull causale; that exception is caught below and reported through
            ' strErrori.
            oInfoSalvataggio.TipoOggetto = CStr(oDt.Rows(0)("pn_causale"))
            oInfoSalvataggio.Serie = "*"
            oInfoSalvataggio.Registro = "*"
            oInfoSalvataggio.Provenienza = enumTipoProvenienza.TipoProvenienzaOrdinaria

            ' The True flag and listaFileDocumenti select the overload that also fills Documento
            ' objects, which AllineamentoAllegatiAutofattura relies on.
            If Not objSdk.SDKDownloadDocumentiArchiviati(oInfoSalvataggio, pathCopiaFile, True, listaFileDocumenti, listaFileGenerati, strErrori) Then
                Return False
            End If

            Return True


        Catch ex As Exception
            strErrori = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Builds the save keys for a warehouse document. It reads the header and rows, derives
    ''' single-column tables for mm_codart, mm_commeca and mm_codcena, and resolves the lead tied to
    ''' the customer and destination. It then lets CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio fill
    ''' informazioniSalvataggio.ListaInfoSalvataggio. Only the missing-header and missing-body cases
    ''' write a message to strErrore.
    ''' </summary>
    Public Overridable Function FattElettr_CreaArrayValoriChiavi(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                 ByVal numdoc As Integer, ByRef informazioniSalvataggio As ClsBusSalvataggio, ByRef strErrore As String) As Boolean

        Dim dttFatt_LavAtt_Raggruppata_Articoli As DataTable = Nothing
        Dim dttFatt_LavAtt_Raggruppata_Commesse As DataTable = Nothing
        Dim dttFatt_LavAtt_Raggruppata_Cespiti As DataTable = Nothing
        Dim strCampiDistinct() As String = Nothing
        Dim dttDocMagRig As DataTable = Nothing
        Dim dttDocMagTes As DataTable = Nothing
        Dim codiceCliente As Integer = 0
        Dim codiceLead As Integer = 0
        Dim coddest As Integer = 0
        Dim listaLead As New List(Of Integer)
        Try
            ' A failing Test_BusinessFile returns False before any object is created, with
            ' strErrore untouched.
            If Not Me.Test_BusinessFile() Then Return False
            ' A fresh instance is handed back ByRef even when a later step fails. Callers must go
            ' by the return value, not by the object being non-Nothing.
            informazioniSalvataggio = New ClsBusSalvataggio()

            dttDocMagTes = ocldHhBusF.DocMag_GetTesta(codditt, tipork, anno, serie, numdoc)
            If dttDocMagTes Is Nothing OrElse dttDocMagTes.Rows.Count = 0 Then
                strErrore = "Non è stato possibile trovare la testata della fattura elettronica che si intende generare"
                Return False
            End If

            ' When the document has no rows of its own, the rows returned by
            ' FattDiff_GetListaDdtCollegati_Righe are used instead. Only when both sources are
            ' empty is the body considered missing.
            dttDocMagRig = ocldHhBusF.DocMag_GetRighe(codditt, tipork, anno, serie, numdoc)
            If dttDocMagRig Is Nothing OrElse dttDocMagRig.Rows.Count = 0 Then
                dttDocMagRig = ocldHhBusF.FattDiff_GetListaDdtCollegati_Righe(codditt, tipork, anno, serie, numdoc)
                If dttDocMagRig Is Nothing OrElse dttDocMagRig.Rows.Count = 0 Then
                    strErrore = "Non è stato possibile trovare il corpo della fattura elettronica che si intende generare"
                    Return False
                End If
            End If

            ' ReDim recreates a one-element array each time, so every GetDistinctDataTable call
            ' receives exactly one column name.
            ReDim strCampiDistinct(0)
            strCampiDistinct(0) = "mm_codart"
            dttFatt_LavAtt_Raggruppata_Articoli = GetDistinctDataTable(dttDocMagRig, strCampiDistinct)
            ' The rename to the ec_ prefix expects the returned table to keep a column named
            ' mm_codart. If it did not, Columns(...) would give Nothing and the assignment would
            ' throw into the handler below.
            dttFatt_LavAtt_Raggruppata_Articoli.Columns("mm_codart").ColumnName = "ec_codart"

            ReDim strCampiDistinct(0)
            strCampiDistinct(0) = "mm_commeca"
            dttFatt_LavAtt_Raggruppata_Commesse = GetDistinctDataTable(dttDocMagRig, strCampiDistinct)
            dttFatt_LavAtt_Raggruppata_Commesse.Columns("mm_commeca").ColumnName = "ec_commeca"

            ReDim strCampiDistinct(0)
            strCampiDistinct(0) = "mm_codcena"
            dttFatt_LavAtt_Raggruppata_Cespiti = GetDistinctDataTable(dttDocMagRig, strCampiDistinct)
            dttFatt_LavAtt_Raggruppata_Cespiti.Columns("mm_codcena").ColumnName = "ec_codcena"

            ' Customer account and destination come from the single header row and are needed to
            ' find the associated lead.
            codiceCliente = NTSCInt(dttDocMagTes.Rows(0)("tm_conto"))
            coddest = NTSCInt(dttDocMagTes.Rows(0)("tm_coddest"))
            If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, codiceCliente, coddest, codiceLead) Then
                Return False
            End If
            ' The list always holds exactly one entry, the value left in codiceLead, which starts
            ' at 0.
            listaLead.Add(codiceLead)

            '-FUNZIONE CREAZIONE CHIAVI SALVATAGGIO--
            If Not CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, tipork, anno, serie, numdoc, codiceCliente, listaLead, dttFatt_LavAtt_Raggruppata_Articoli,
                                                     dttFatt_LavAtt_Raggruppata_Commesse, dttFatt_LavAtt_Raggruppata_Cespiti, NTSCInt(dttDocMagTes.Rows(0)("tm_numregef")),
                                                     NTSCDate(dttDocMagTes.Rows(0)("tm_datregef")), False, False, False, False, False, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' Reached only after the call above has written the keys into
            ' informazioniSalvataggio.ListaInfoSalvataggio.
            Return True
        Catch ex As Exception
            ' After GestException the function returns False by default and strErrore is not set.
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Sets bXmlGenerato to tell whether a document already has its XML generated in the console.
    ''' The return value only tells whether the check itself worked. bXmlGenerato is reset to False
    ''' first, so every early exit reports "not generated".
    ''' </summary>
    Public Overridable Function FattElettr_IsXmlFatturaGenerato(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                                ByVal numDoc As Integer, ByRef bXmlGenerato As Boolean) As Boolean
        Dim idConsoleBF As Integer = 0
        Dim statoStringa As String = ""
        Dim statoCodice As String = ""
        Dim bFileXmlGenerato As Boolean = False
        Dim strErr As String = ""

        Try

            bXmlGenerato = False

            If Not ocldHhBusF.FattElettr_GetIdConsoleBusinessFile(codditt, tipork, anno, serie, numDoc, idConsoleBF) Then
                Return False
            End If

            ' An id of 0 means the document is not in the console: this counts as success, with
            ' bXmlGenerato still False.
            If idConsoleBF = 0 Then
                Return True
            End If

            ' The status call also returns a state text and code; only the generated-file flag is
            ' used here, and a failure shows strErr to the user.
            If Not FattElettr_GetStatoDocumento(idConsoleBF, statoStringa, statoCodice, bFileXmlGenerato, strErr) Then
                GestMessaggi("", True, strErr)
                Return False
            End If

            bXmlGenerato = bFileXmlGenerato

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the document described by the first row of dttET in the console. If it is there,
    ''' the user is told how to proceed with the deletion. The column prefix is chosen from the
    ''' table's shape.
    ''' </summary>
    Public Overridable Function FattElettr_IsExistInConsole(ByVal dttET As DataTable, ByRef isExist As Boolean) As Boolean
        Dim mydr As DataRow
        Dim campoPiu As String = "tm"

        Try
            isExist = False
            If Not dttET Is Nothing AndAlso dttET.Rows.Count > 0 Then
                ' A table with et_tipork is read through et_anno, et_serie and et_numdoc; any
                ' other table is read through the tm_ columns. codditt is read without a prefix in
                ' both cases.
                If dttET.Columns.Contains("et_tipork") Then campoPiu = "et"
                mydr = dttET.Rows(0)
                If Not ocldHhBusF.FattElettr_IsExistInConsole(CStr(mydr("codditt")), mydr(campoPiu + "_tipork").ToString, NTSCInt(mydr(campoPiu + "_anno")), mydr(campoPiu + "_serie").ToString, NTSCInt(mydr(campoPiu + "_numdoc")), isExist) Then
                    Return False
                End If

            End If


            ' For a Nothing or empty table isExist stays False, so no message is shown.
            If isExist Then
                ' controllo bloccaggio cancellazione da consolle
                Dim bloccoConsolle As String = ""
                ' Only a value that reads "S" once trimmed and upper-cased selects the first
                ' branch; any other value, including the "0" default argument, selects the second.
                bloccoConsolle = NTSCStr(ocldHhBusF.GetSettingBus("BNVEBOLL", "OPZIONI", ".", "VELTADEX_DisabilitaBloccoCanc", "0", " ", "N"))

                If Not String.IsNullOrEmpty(bloccoConsolle) And bloccoConsolle.Trim.ToUpper = "S" Then
                    GestMessaggi("MSG_INFO", True, "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " + vbCrLf + "Per l'integrità del sistema occorre procedere con l'eliminazione del documento anche nella Consolle di Fatturazione eletronica attiva!")
                    ' With the setting at "S", the user is only warned and isExist is reset to
                    ' False, so the caller treats the document as absent. Otherwise isExist stays
                    ' True.
                    isExist = False
                Else
                    GestMessaggi("MSG_INFO", True, "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " + vbCrLf + "Prima di procedere con l'eliminazione è necessario eseguire la ""Cancellazione documento"" nella Consolle!")
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Archives SDI notifications for passive invoices. It makes sure the SDK object exists, checks
    ''' availability through the default member, treats a notification without an eml path as done,
    ''' and otherwise forwards to the SDK.
    ''' </summary>
    Public Overridable Function ArchiviaNotificheFEPAssive(ByVal dittaBus As String, ByVal nSDI As ZalvoLia.DatiNotificheSdi, ByVal strErrori As String) As Boolean

        If Not IstanziaOggettoSdk() Then Return False

        If Not Me("ArchiviaNotificheFEPAssive") Then
            Return False
        End If

        ' In VB, comparing a String to Nothing with = is also True for "", so both a missing and
        ' an empty path return True with nothing archived.
        If nSDI.pathFileEml = Nothing Then
            Return True
        End If

        If Not objSdk.ArchiviaNotificheFEPAssive(CType(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, nSDI, strErrori) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Turns a signed p7m file into a deserialized invoice. In order, it extracts the inner XML to
    ''' disk, reads its version, loads its bytes, deserializes them into the type for that version,
    ''' and finally deletes the extracted XML.
    ''' </summary>
    Public Function FattElettr_GetFattElettrFromP7m(ByVal pathFileP7m As String, ByRef objFattElettr As Object, ByRef streamXml() As Byte,
                                                    ByRef versione As Utility.ClsVersione.VersioneFatturaElettronica, ByRef msgErrore As String) As Boolean
        Dim pathXml As String = ""

        Try

            ' ESTRAGGO IL FILE XML INTERNO
            If Not Me.FattElettr_GetXmlFattElettrFromP7m(pathFileP7m, pathXml, msgErrore) Then
                Return False
            End If

            ' LEGGO LA VERSIONE DELLA FATTURA DAL FILE XML INTERNO
            If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, versione) Then
                Return False
            End If

            ' LEGGO LO STREAM DELL'XML INTERNO
            streamXml = GetUTF8ByteArrayDaFileXml(pathXml)

            ' CARICO DA STREAM XML L'OGGETTO XML
            If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, msgErrore) Then
                Return False
            End If

            ' Reached only after deserialization succeeded.
            CancellazioneFile(pathXml)

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Reads the attachments embedded in an invoice file through the SDK. Each attachment arrives
    ''' as a tuple of two strings and a byte array, as the SDK fills them.
    ''' </summary>
    Public Overridable Function FattElettr_GetAllegatiFattElettr(ByVal pathfile As String, ByRef feAllegatiCol As List(Of Tuple(Of String, String, Byte())), ByRef errore As String) As Boolean
        Try
            ' controllo disponibilita sdk
            If Not Me("FattElettr_GetAllegatiFattElettr") Then
                Me.GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_GetAllegatiXML(pathfile, feAllegatiCol, errore) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            errore = ex.ToString
            Return False
        End Try
    End Function

#Region "Fat.El.Pec. - Firma con p7m"

    ''' <summary>
    ''' Firma dell'xml effettuato con firma digitale (p7m). 
    ''' Non è possibile gestire la versione prioritaria perchè non leggibile dal file
    ''' </summary>
    Public Overridable Function FattElettr_GetXmlFattElettrFromP7m(ByVal pathFileP7m As String, ByRef pathXml As String, ByRef msgErrore As String) As Boolean
        Dim pathCartellaAppoggio As String = ""
        Try

            ' RECUPERO LA CARTELLA DI APPOGGIO, CREA LA CARTELLA SE NON ESISTE
            If Not Me.FattElettr_GetCartellaAppoggioFatturazioneElettronica(pathCartellaAppoggio, msgErrore) Then
                Return False
            End If

            If Not EstraiFileOriginarioDaFileFirmato(pathFileP7m, pathXml, msgErrore) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' An exception returns False with its text in msgErrore; pathXml may already have been
            ' set by then.
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Richiama il FattElettr_GetXmlFattElettrFromP7m con lo stream del file firmato
    ''' </summary>
    Public Overridable Function FattElettr_GetFattElettrFromP7m(ByVal streamFattFirmata() As Byte, ByVal nomeFileFirmato As String, ByRef objFattElettr As Object, ByRef streamXml() As Byte, ByRef msgErrore As String) As Boolean

        Dim pathXml As String = ""
        Dim pathFattFirmata As String = ""
        Dim pathCartellaAppoggio As String = ""
        Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1

        Try

            ' Only the name part is kept, e.g. "C:\in\fattura.xml.p7m" becomes "fattura.xml.p7m",
            ' so the copy always lands inside AppFatt.
            nomeFileFirmato = System.IO.Path.GetFileName(nomeFileFirmato)

            ' RECUPERO LA CARTELLA DI APPOGGIO, CREA LA CARTELLA SE NON ESISTE
            If Not Me.FattElettr_GetCartellaAppoggioFatturazioneElettronica(pathCartellaAppoggio, msgErrore) Then
                Return False
            End If

            ' GENERO IL FILE FIRMATO
            pathFattFirmata = System.IO.Path.Combine(pathCartellaAppoggio, nomeFileFirmato)
            ' WriteAllBytes overwrites any earlier file with the same name in AppFatt.
            File.WriteAllBytes(pathFattFirmata, streamFattFirmata)

            If Not FattElettr_GetXmlFattElettrFromP7m(pathFattFirmata, pathXml, msgErrore) Then
                Return False
            End If

            ' LEGGO LA VERSIONE DELLA FATTURA DAL FILE XML INTERNO
            If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, versione) Then
                Return False
            End If

            ' LEGGO LO STREAM DELL'XML INTERNO
            streamXml = GetUTF8ByteArrayDaFileXml(pathXml)

            ' CARICO DA DOCUMENTO STREAM L'OGGETTO XML
            If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, msgErrore) Then
                Return False
            End If

            CancellazioneFile(pathXml)
            CancellazioneFile(pathFattFirmata)

            Return True


        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Deserializes invoice bytes into the generated type matching the version: 1.1, 1.2.1 or
    ''' Semplificata 1.0.1. Any other version returns False with a message. objFattElettr is typed
    ''' Object, so callers must cast to the type of the version they passed.
    ''' </summary>
    Public Function FattElettr_GetObjFattElettrStreamXml(ByVal versione As Utility.ClsVersione.VersioneFatturaElettronica, ByRef streamXml() As Byte, ByRef objFattElettr As Object, ByRef msgErrore As String) As Boolean

        Dim strErrori As String = ""

        Try
            If versione = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_1 Then
                objFattElettr = CType(ByteArrayToObject(GetType(FattElettr_1_1.FatturaElettronicaType), streamXml, strErrori), FattElettr_1_1.FatturaElettronicaType)
            ElseIf versione = Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1 Then
                objFattElettr = CType(ByteArrayToObject(GetType(FattElettr_1_2_1.FatturaElettronicaType), streamXml, strErrori), FattElettr_1_2_1.FatturaElettronicaType)
            ElseIf versione = Utility.ClsVersione.VersioneFatturaElettronica.Versione_Semplificata_1_0_1 Then
                objFattElettr = CType(ByteArrayToObject(GetType(FattElettr_Semplificata_1_0_1.FatturaElettronicaType), streamXml, strErrori), FattElettr_Semplificata_1_0_1.FatturaElettronicaType)
            Else
                msgErrore = "Versione fattura elettronica non gestita"
                Return False
            End If
            Return True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Per poter salvare, crea la cartella preposta se non trovata
    ''' </summary>
    ''' <param name="cartella">Cartella di lavoro con dentro appFatt</param>
    Public Overridable Function FattElettr_GetCartellaAppoggioFatturazioneElettronica(ByRef cartella As String, ByRef msgErrore As String) As Boolean

        Dim percorso As String = ""

        Try
            percorso = Path.Combine(oApp.AscDir, "AppFatt")

            If Not Directory.Exists(percorso) Then
                Directory.CreateDirectory(percorso)

                ' Se la cartella non è creata, è successo qualche errore!
                If Not Directory.Exists(percorso) Then
                    msgErrore = "Non è stato possibile creare la cartella " + percorso
                    Return False
                End If
            End If

            ' cartella is assigned only on success, so on failure the caller's variable keeps its
            ' previous value.
            cartella = percorso

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

    End Function

#Region "Visualizzazione Formattata XML"

    ''' <summary>
    ''' Obsolete chain: this overload passes newLayout False, the next passes a Nothing browser,
    ''' which makes the renderer open the HTML outside the application.
    ''' </summary>
    <Obsolete("Da utilizzare: FattElettr_RenderizzaFatturaElettronica(ByVal streamFatturaXml() As Byte, byval newLayout as boolean, byref oWebBrowser as NTSWebBrowser)")>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(ByVal streamFatturaXml() As Byte) As Boolean
        Return FattElettr_RenderizzaFatturaElettronica(streamFatturaXml, False)
    End Function

    <Obsolete("Da utilizzare: FattElettr_RenderizzaFatturaElettronica(ByVal streamFatturaXml() As Byte, byval newLayout as boolean, byref oWebBrowser as NTSWebBrowser)")>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(ByVal streamFatturaXml() As Byte, ByVal newLayout As Boolean) As Boolean
        Return FattElettr_RenderizzaFatturaElettronica(streamFatturaXml, newLayout, Nothing)
    End Function

    ''' <summary>
    ''' Renders invoice bytes as HTML through XSLT. The bytes are written to a temporary XML in
    ''' AscDir so GetPathXSLT can choose the stylesheet from that file and newLayout. The stylesheet
    ''' is then loaded, the in-memory document transformed into an HTML file in the temp folder, and
    ''' the result shown. The temporary XML is removed in Finally; the HTML file stays.
    ''' </summary>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(ByVal streamFatturaXml() As Byte, ByVal newLayout As Boolean, ByRef oWebBrowser As NTSWebBrowser) As Boolean

        Dim objDocXml As XmlDocument = Nothing
        Dim objXslTransform As New System.Xml.Xsl.XslCompiledTransform
        Dim objWriterSettings As System.Xml.XmlWriterSettings = Nothing
        Dim sbOutput As New StringBuilder()
        Dim objXmlWriter As XmlWriter = Nothing
        Dim pathXslt As String = ""
        Dim pathFileApp As String = ""
        Dim pathFileXml As String = ""

        Try

            ' The file name comes from the current date and time, so calls in different seconds do
            ' not collide.
            pathFileXml = Path.Combine(oApp.AscDir, Date.Now.ToString("ddMMyyhhmmss") + ".xml")
            File.WriteAllBytes(pathFileXml, streamFatturaXml)

            pathXslt = GetPathXSLT(pathFileXml, newLayout)

            objDocXml = GetXmlDocFromStream(streamFatturaXml)
            objXslTransform.Load(pathXslt)
            ' The stylesheet's own output settings are cloned, then character checking is turned
            ' off so characters invalid in XML do not make the writer throw.
            objWriterSettings = objXslTransform.OutputSettings.Clone()
            objWriterSettings.CheckCharacters = False
            objXmlWriter = XmlWriter.Create(sbOutput, objWriterSettings)

            Try
                ' The first attempt writes to a fixed name. Any exception there, such as that file
                ' still being in use, triggers a second attempt under a time-stamped name; an
                ' error in that attempt too reaches the outer handler.
                pathFileApp = System.IO.Path.GetTempPath + "FileFatturaElettr.html"
                Using xtw As New XmlTextWriter(New StreamWriter(pathFileApp, False, Encoding.UTF8))
                    objXslTransform.Transform(objDocXml.CreateNavigator(), Nothing, xtw)
                End Using
            Catch ex As Exception
                pathFileApp = System.IO.Path.GetTempPath + "FileFatturaElettr_" + Date.Now.ToString("ddMMyyHHmmss") + ".html"
                Using xtw As New XmlTextWriter(New StreamWriter(pathFileApp, False, Encoding.UTF8))
                    objXslTransform.Transform(objDocXml.CreateNavigator(), Nothing, xtw)
                End Using
            End Try

            ' Display priority: the supplied browser control first, then VisualizzaFileSuSbc when
            ' IsSBC is True, otherwise Process.Start, which lets the system open the file with the
            ' program associated with .html.
            If oWebBrowser IsNot Nothing Then
                oWebBrowser.Navigate(pathFileApp)
            Else
                If IsSBC() Then
                    VisualizzaFileSuSbc(pathFileApp)
                Else
                    Process.Start(pathFileApp)
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            ' Close is wrapped in its own Try because objXmlWriter is still Nothing when an
            ' exception happens before XmlWriter.Create. CancellazioneFile then runs whatever
            ' happened above.
            Try
                objXmlWriter.Close()
            Catch ex As Exception

            End Try
            CancellazioneFile(pathFileXml)
        End Try

    End Function

#End Region

#Region "Visualizzazione Allegato - FAT.EL.PEC."

    ''' <summary>
    ''' Shows an invoice attachment: the bytes are written to the temp folder under the attachment's
    ''' name and opened, inside SBC through VisualizzaFileSuSbc, otherwise through the system's file
    ''' association.
    ''' </summary>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronicaAllegato(ByVal streamAllegato() As Byte, ByVal NomeFile As String) As Boolean

        Dim pathFileAllegato As String = ""

        Try

            ' GetFileName strips any directory from NomeFile, so the file always lands in the temp
            ' folder. A later attachment with the same name overwrites the earlier copy.
            pathFileAllegato = System.IO.Path.GetTempPath + System.IO.Path.GetFileName(NomeFile)
            File.WriteAllBytes(pathFileAllegato, streamAllegato)

            If IsSBC() Then
                VisualizzaFileSuSbc(pathFileAllegato)
            Else
                Process.Start(pathFileAllegato)
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

#End Region

End Class
