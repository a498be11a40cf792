' Connects document header rows, machines and actions to an external archiving SDK, so users can
' save, view, search, delete and group their attached files. Most document operations follow the
' same order: a gate check, then the check on ocldHhBusF.chek_vw_fe_Bus, then a lookup of the
' ledger registration date and number through GetInfoPrimaNota. After that a ClsBusSalvataggio key
' collection is built, GET_OggettoBus picks the archive object name, and one of the inherited SDK
' methods is called. Shared state comes from the base class: Entity, which is cast to CLEFECONS,
' the ocldHhBusF data object and objSdk. Errors are passed to GestException, or reported back
' through the ByRef strErrore argument.
Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STD
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraBars
Imports Lanveren.BusinessFile.UtilityOutlook
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessObject.Utilities
Imports BEHHCRAR
Imports NTSConvPdf
Imports BNXXVMAI
Imports BNXXWMAI
Imports BNSQVAFO
Imports BNMGANLO

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
#Region " Dichiarazioni "
    ' *****************************************************************
    ' ** Istanza di collegamento all'eventuale classe collegata al  **
    ' ** Business/NTSarchiver che si collega a FE_BUS_ATT .         **
    ' *****************************************************************

    '***************************************************************************
    ' Messaggi di errore 
    '***************************************************************************

#End Region
    ''' <summary>
    ''' Builds the machine's key collection from company, machine id and serial number, then
    ''' searches the SDK under object "PM_MACCHINA" with "*" serie and registro. The True argument
    ''' sends the results to the zip path PathZip. Found file names come back in ListaFile, and a
    ''' failure message comes back in strErrore.
    ''' </summary>
    Public Overridable Sub PM_Macchine_GetFile(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal CodCategoria As Integer, ByVal ListaFiltri As Dictionary(Of Integer, String), ByVal PathZip As String, ByVal bTutti As Boolean, ByVal bPrimo As Boolean, ByRef ListaFile As List(Of String), ByRef strErrore As String)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("PM_Macchine_GetFile") Then Exit Sub

            If Not PM_Macchine_CreaArrayValoriChiavi(infoSalvataggio, codditt, IdMacchina, Matricola) Then Exit Sub

            GetFileRicercaDaSdk("PM_MACCHINA", "", "*", "*", infoSalvataggio, CodCategoria, ListaFiltri, PathZip, True, bTutti, bPrimo, ListaFile, strErrore)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like PM_Macchine_GetFile, but the argument passed to GetFileRicercaDaSdk is False
    ''' instead of True, so PathFile is used as a folder rather than a zip path. Nothing happens
    ''' when the gate or the key creation fails.
    ''' </summary>
    Public Overridable Sub PM_Macchine_GetFileCartella(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal CodCategoria As Integer, ByVal ListaFiltri As Dictionary(Of Integer, String), ByVal PathFile As String, ByVal bTutti As Boolean, ByVal bPrimo As Boolean, ByRef ListaFile As List(Of String), ByRef strErrore As String)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("PM_Macchine_GetFileCartella") Then Exit Sub

            If Not PM_Macchine_CreaArrayValoriChiavi(infoSalvataggio, codditt, IdMacchina, Matricola) Then Exit Sub

            GetFileRicercaDaSdk("PM_MACCHINA", "", "*", "*", infoSalvataggio, CodCategoria, ListaFiltri, PathFile, False, bTutti, bPrimo, ListaFile, strErrore)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Salvataggio di una macchina.
    ''' </summary>
    ''' <param name="codditt">Codice della ditta</param>
    ''' <param name="IdMacchina">Chiave tecnica della macchina</param>
    ''' <param name="Matricola">Codice matricola della macchina</param>
    ''' <param name="bNew">True se e' un nuovo record</param>
    ''' <remarks></remarks>
    Public Overridable Sub PM_Macchine_Salvataggio(ByVal codditt As String, ByVal IdMacchina As String, ByVal Matricola As String, ByVal bNew As Boolean)

        Try
            ' `Or` is not short-circuiting, so both the indexed gate and the non-interactive
            ' module flag are always evaluated. The save is skipped when either of them is False.
            If Not Me("PM_Macchine_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            '------------------------------------------------------------------
            ' Integrazione con Business-File 
            '------------------------------------------------------------------
            PM_Macchine_TestEventiBusinessFilePossibili(bNew)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#Region " Funzioni Globali Business File "

    ''' <summary>
    ''' Checks, in order, that the archive is usable and that the entity holds a loaded, already
    ''' saved document with a TESTA table that has at least one row. Each failure shows a message
    ''' and returns False, and an exception also yields False because the function's default result
    ''' is never set.
    ''' </summary>
    Public Overridable Function FE_BUS_TestEventiBusinessFilePossibili() As Boolean
        Try
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Test_BusinessFile() Then
                Return False
            End If

            Dim objEntity As CLEFECONS

            objEntity = CType(Me.Entity, CLEFECONS)

            If objEntity Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare il documento.")
                Return False
            End If

            If objEntity.dsShared Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare il documento.")
                Return False
            End If

            If objEntity.dsShared.Tables Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare il documento.")
                Return False
            End If

            If objEntity.dsShared.Tables.Count = 0 Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare il documento.")
                Return False
            End If

            If Not objEntity.dsShared.Tables.Contains("TESTA") Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare il documento.")
                Return False
            End If

            ' A record that has not been saved yet (bNew) is rejected, so the archive never
            ' receives keys for a document that does not exist in the database.
            If objEntity.bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare.")
                Return False
            End If

            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 OrElse objEntity.dsShared.Tables("TESTA").Rows.Count = 0 Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre selezionare un documento.")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that passes an empty file name, so the file name is taken from the
    ''' row's tm_nomefile column.
    ''' </summary>
    Public Overridable Function FE_BUS_Salvataggio(ByVal strDitta As String, ByVal dtrTesta As DataRow, ByRef strErrore As String) As Boolean
        Return FE_BUS_Salvataggio(strDitta, dtrTesta, "", strErrore)
    End Function

    Public Overridable Function FE_BUS_Salvataggio(ByVal strDitta As String, ByVal dts As DataSet, ByVal tm_nomefile As String, ByRef strErrore As String) As Boolean
        ' DataSet table lookup by name ignores case when the name is unique, so "FEtestMag" and
        ' "fetestmag" find the same table. When there are zero rows or more than one row, nothing
        ' is archived and True is returned.
        If dts.Tables.Contains("FEtestMag") AndAlso dts.Tables("fetestmag").Rows.Count = 1 Then
            Return FE_BUS_Salvataggio(strDitta, dts.Tables("fetestmag").Rows(0), tm_nomefile, strErrore)
        Else
            Return True
        End If
    End Function

    Public Overridable Function FE_BUS_Salvataggio(ByVal strDitta As String, ByVal dtrTesta As DataRow, _
                                                   ByVal tm_nomefile As String, ByRef strErrore As String) As Boolean

        Dim infoSalvataggio As Utility.ClsBusSalvataggio
        infoSalvataggio = Nothing

        Try
            ' When neither the argument nor the row supplies a file name, there is nothing to
            ' archive, and this counts as success. For example, an argument of "" with a row value
            ' of "x.xml" continues, and uses "x.xml".
            If NTSCStr(dtrTesta("tm_nomefile")) = "" And tm_nomefile = "" Then
                Return True
            End If

            If tm_nomefile = "" Then tm_nomefile = NTSCStr(dtrTesta("tm_nomefile"))
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("FE_BUS_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                ' Unlike FE_BUS_Cancellazione, a disabled module is reported here as a failure
                ' with a message.
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            ' Folder-document checks in the SDK are switched off only while this save runs. The
            ' Finally block switches them back on for every exit path, including the early returns
            ' and exceptions.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            '----------------------------------------------------------
            ' Azioni sul salvataggio dell'elemento del cliente
            '----------------------------------------------------------
            If dtrTesta Is Nothing Then Return Nothing

            If Not ocldHhBusF.chek_vw_fe_Bus() Then Return Nothing

            Dim dataReg As Date = Date.MinValue
            Dim numReg As Int32 = 0

            ' Fills dataReg and numReg from the matching ledger entry. When there is no match they
            ' stay at 1/1/1900 and 0, and those values are passed into the keys below.
            GetInfoPrimaNota(strDitta, dtrTesta, dataReg, numReg)

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi
            '
            If Not FE_BUS_CreaArrayValoriChiavi(False, dataReg, numReg, dtrTesta.Table, infoSalvataggio) Then Return Nothing

            Dim Oggetto As Object = GET_OggettoBus(strDitta, NTSCStr(dtrTesta("tm_tipork")), NTSCStr(dtrTesta("tm_serie")), NTSCInt(dtrTesta("tm_anno")), NTSCInt(dtrTesta("tm_numdoc")))

            ' The registro argument is always "*". A False result leaves the reason in strErrore,
            ' as set by the callee.
            If Not FE_BUS__ArchiviazioneAutomatica(Oggetto, NTSCStr(dtrTesta("tm_tipork")), NTSCStr(dtrTesta("tm_serie")), "*", tm_nomefile, infoSalvataggio, False, strErrore) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        Finally
            If Not objSdk Is Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
        End Try
    End Function

    ''' <summary>
    ''' Runs the post-processing stored procedure once for each header row in dttTM, always with the
    ''' current company. The first exception stops the loop and makes the function return False, its
    ''' default value.
    ''' </summary>
    Public Overridable Function FE_BUS__Elabora_PostFedatiord(ByVal lIITTKeys As Integer, ByRef dttTM As DataTable) As Boolean
        Try
            For Each dtrTesta As DataRow In dttTM.Rows

                ' execute
                ocldHhBusF.CallSp_SP_LANBERIA_NSO_PostFedatiord(strDittaCorrente, dtrTesta)
            Next
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Esecuzione dell'archiviazione automatica se abilitato
    ''' </summary>
    ''' <param name="oggetto"></param>
    ''' <param name="tipoOggetto"></param>
    ''' <param name="serie"></param>
    ''' <param name="registro"></param>
    ''' <param name="FilePath"></param>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="bArchiviazioneMassiva"></param>
    ''' <param name="strErrore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FE_BUS__ArchiviazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal FilePath As String, ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean

        ' Copies FilePath into a fresh temporary working folder, then hands the copy to the SDK's
        ' automatic archiving and updates the stored data only when archiving succeeds. The folder
        ' is removed on success, on failure and on exceptions alike.
        Dim risultatoArchiviazione As Int32 = 0
        Dim array() As String = Nothing
        Dim directoryPath As String = ""

        Try
            If Not Test_BusinessFile() Then Return False
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("FE_BUS__ArchiviazioneAutomatica") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Return False

            Dim objEntity As CLEFECONS = CType(Me.Entity, CLEFECONS)

            ' risultatoArchiviazione is filled here and then passed on to
            ' EseguiArchiviazioneAutomatica, so this check must run before execution.
            If Not ArchiviazioneAutomaticaPossibile(oggetto, tipoOggetto, serie, registro, risultatoArchiviazione, bArchiviazioneMassiva) Then
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                Return False
            End If

            '
            ' Directory di lavoro temporanea
            '
            directoryPath = System.IO.Path.Combine(oApp.AscDir, "BNFECONS_BF" & Date.Now.ToString("dd_MM_yy_HH_mm_ss"))
            If Not System.IO.Directory.Exists(directoryPath) Then
                System.IO.Directory.CreateDirectory(directoryPath)
            End If

            Dim file2 As Object = System.IO.Path.Combine(directoryPath, System.IO.Path.GetFileName(FilePath))
            ' File.Copy without overwrite throws when the target already exists, so any stale copy
            ' with the same name is removed first.
            If My.Computer.FileSystem.FileExists(file2) Then System.IO.File.Delete(file2)
            '
            ' Copia del file originale nella cartella BNFECONS_BF...
            '
            System.IO.File.Copy(FilePath, file2)

            If My.Computer.FileSystem.FileExists(file2) Then
                ' ReDim array(1) creates two slots, index 0 and index 1. Only index 0 receives the
                ' copied path, and index 1 stays Nothing. If the copy is missing, array remains
                ' Nothing.
                ReDim array(1)
                array(0) = file2
            End If

            ' When archiving reports a failure, the method returns False without updating data.
            If Not EseguiArchiviazioneAutomatica(oggetto, tipoOggetto, serie, "*", informazioniSalvataggio, risultatoArchiviazione, array, bArchiviazioneMassiva, strErrore) Then
                Return False
            End If

            ' The working folder is deleted recursively here; on other exit paths the Finally
            ' block removes it.
            If System.IO.Directory.Exists(directoryPath) Then System.IO.Directory.Delete(directoryPath, True)

            ' Runs only after archiving succeeded and the working folder was removed.
            AggiornaDati(oggetto, informazioniSalvataggio)

            Return True

        Catch ex As Exception
            ' After a logged exception the function returns False, its default value.
            GestException(ex)
        Finally
            ' Cleanup failures are logged through GestException and are not rethrown, so they
            ' cannot hide the original outcome.
            Try
                If directoryPath <> "" AndAlso System.IO.Directory.Exists(directoryPath) Then System.IO.Directory.Delete(directoryPath, True)
            Catch ex As Exception
                GestException(ex)
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Removes the document's archive entry and all of its attachments. A disabled command or
    ''' module returns True, so the caller's delete goes on as if there were nothing to remove.
    ''' </summary>
    Public Overridable Function FE_BUS_Cancellazione(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            '
            ' Comando disabilitato o funzr di integrazione non attivata 
            '
            If Not Me("FE_BUS_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return True

            If Not ocldHhBusF.chek_vw_fe_Bus() Then Return False

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi
            '
            Dim dataReg As Date = Date.MinValue

            ' The deletion keys carry no registration, account, job or cost-centre values, only
            ' the document identity.
            If Not FE_BUS_CreaArrayValoriChiaviPerCancellazione(codditt, tipork, anno, serie, numero, informazioniSalvataggio) Then
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            Dim tipoOggeto As Object = GET_OggettoBus(codditt, tipork, serie, anno, numero)
            '
            ' Eliminazione della ocorrenza dell'elmtno e di tutti gli allegati collegati
            '
            If Not Me.CancellaDati(tipoOggeto, Entity.strDittaCorrente, informazioniSalvataggio, True) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Interactive archiving from the toolbar. It does nothing unless the archive button is enabled
    ''' and FE_BUS_TestEventiBusinessFilePossibili accepts the entity. Any failed step exits without
    ''' a result, because the user already got a message from the validation.
    ''' </summary>
    Public Overridable Sub FE_BUS_ArchiviazioneDaToolbar(ByVal strDitta As String, ByVal dtrTesta As DataRow)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("FE_BUS_ArchiviazioneDaToolbar") Or bVisualizzaTastoArchiviazione = False Then Exit Sub

            '------------------------------------------------------------------
            ' Integrazione con Business-File 
            '------------------------------------------------------------------
            If Not FE_BUS_TestEventiBusinessFilePossibili() Then Exit Sub

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi
            '
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Exit Sub

            Dim datReg As Date = Date.MinValue
            Dim numReg As Int32 = 0

            GetInfoPrimaNota(strDitta, dtrTesta, datReg, numReg)

            If Not FE_BUS_CreaArrayValoriChiavi(False, datReg, numReg, dtrTesta.Table, informazioniSalvataggio) Then Exit Sub

            Dim Oggetto As Object = GET_OggettoBus(strDitta, NTSCStr(dtrTesta("tm_tipork")), NTSCStr(dtrTesta("tm_serie")), NTSCInt(dtrTesta("tm_anno")), NTSCInt(dtrTesta("tm_numdoc")))
            '----------------------------------------------------------
            ' Esecuzione del salvataggio su BusinessFile
            '----------------------------------------------------------
            InserimentoDaSdk(Oggetto, NTSCStr(dtrTesta("tm_tipork")), NTSCStr(dtrTesta("tm_serie")), "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the archive object name. The default is "FE_ATTIVE_BUS", and only tipork "-" or "+"
    ''' triggers a database check for passive documents. For example, tipork "A" gives
    ''' "FE_ATTIVE_BUS" with no query, while "+" gives "FE_PASSIVE_BUS" only when IsFE_BUS_PASSIVE
    ''' returns True.
    ''' </summary>
    Public Overridable Function GET_OggettoBus(ByVal codditt As String, ByVal Tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal num As Integer) As Object

        GET_OggettoBus = "FE_ATTIVE_BUS"
        If Tipork = "-" Or Tipork = "+" Then
            If ocldHhBusF.IsFE_BUS_PASSIVE(codditt, Tipork, serie, anno, num) Then
                GET_OggettoBus = "FE_PASSIVE_BUS"
            End If
        End If

    End Function

    ''' <summary>
    ''' Looks up the ledger registration linked to a document header. It reads only the columns the
    ''' row's table actually has, so missing columns keep their defaults of "", 0 or Date.MinValue.
    ''' </summary>
    Public Overridable Sub GetInfoPrimaNota(ByVal strDitta As String, ByVal dr As DataRow, ByRef datReg As Date, ByRef numReg As Int32)

        Dim dttPrimaNota As New DataTable
        Dim strTipork As String = ""
        Dim strNumerodoc As String = ""
        Dim lngconto As Int32 = 0
        Dim datdoc As Date = Date.MinValue
        Dim lngAnno As Int32 = 0
        Dim strSerie As String = ""
        Dim lngNumdoc As Int32 = 0

        ' These are the outputs used when no ledger row is found, and callers pass them on
        ' unchanged to key creation.
        datReg = #1/1/1900#
        numReg = 0

        If dr.Table.Columns.Contains("tm_tipork") Then strTipork = dr("tm_tipork")
        If dr.Table.Columns.Contains("tm_numerodoc") Then strNumerodoc = NTSCStr(dr("tm_numerodoc"))
        If dr.Table.Columns.Contains("tm_conto") Then lngconto = NTSCInt(dr("tm_conto"))
        If dr.Table.Columns.Contains("tm_datadoc") Then datdoc = NTSCDate(dr("tm_datadoc"))
        If dr.Table.Columns.Contains("tm_anno") Then lngAnno = NTSCInt(dr("tm_anno"))
        If dr.Table.Columns.Contains("tm_serie") Then strSerie = NTSCStr(dr("tm_serie"))
        If dr.Table.Columns.Contains("tm_numdoc") Then lngNumdoc = NTSCInt(dr("tm_numdoc"))

        ocldHhBusF.CercaRegPrimaNotaFromFE_BUS(strDitta, strTipork, strNumerodoc, lngconto, datdoc, lngAnno, strSerie, lngNumdoc, dttPrimaNota)
        ' Only the first matching row is used. With no rows the defaults set above remain.
        If dttPrimaNota.Rows.Count = 0 Then
        Else
            numReg = NTSCInt(dttPrimaNota.Rows(0)("tm_numregef"))
            datReg = NTSCDate(dttPrimaNota.Rows(0)("tm_datregef"))
        End If

    End Sub

    ''' <summary>
    ''' Opens the SDK viewer for the document's archived files, using empty tipoOggetto and "*" for
    ''' serie and registro. It follows the same gate, validation and key building as the toolbar
    ''' archiving.
    ''' </summary>
    Public Overridable Sub FE_BUS_VisualizzazioneDaToolbar(ByVal strDitta As String, ByVal dtr As DataRow)
        Dim informazioniChiave As Utility.ClsBusSalvataggio = Nothing

        Try
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("FE_BUS_VisualizzazioneDaToolbar") Or bVisualizzaTastoArchiviazione = False Then Exit Sub

            '------------------------------------------------------------------
            ' Integrazione con Business-File 
            '------------------------------------------------------------------
            If Not FE_BUS_TestEventiBusinessFilePossibili() Then Exit Sub

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi
            '
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Exit Sub

            Dim datReg As Date = Date.MinValue
            Dim numReg As Int32 = 0

            GetInfoPrimaNota(strDitta, dtr, datReg, numReg)

            If Not FE_BUS_CreaArrayValoriChiavi(False, datReg, numReg, dtr.Table, informazioniChiave) Then Exit Sub

            Dim Oggetto As Object = GET_OggettoBus(strDitta, NTSCStr(dtr("tm_tipork")), NTSCStr(dtr("tm_serie")), NTSCInt(dtr("tm_anno")), NTSCInt(dtr("tm_numdoc")))

            VisualizzazioneDaSdk(Oggetto, "", "*", "*", informazioniChiave)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Groups the document's files into a virtual folder and shows it. Keys must be built in folder
    ''' mode (True) before the feasibility check. The run fills risultatoFascicolazioneAutomatica,
    ''' and the folder is shown only after each step has succeeded. Any False result exits silently.
    ''' </summary>
    Public Overridable Sub FE_BUS_VisualizzaFascicoloAutomaticoDaToolbar(ByVal strDitta As String, ByVal dtr As DataRow)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim risultatoFascicolazioneAutomatica As Boolean = False

        Try
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("FE_BUS_VisualizzaFascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            '------------------------------------------------------------------
            ' Integrazione con Business-File 
            '------------------------------------------------------------------
            If Not FE_BUS_TestEventiBusinessFilePossibili() Then Exit Sub

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi
            '
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Exit Sub

            Dim datReg As Date = Date.MinValue
            Dim numReg As Int32 = 0

            GetInfoPrimaNota(strDitta, dtr, datReg, numReg)

            Dim Oggetto As Object = GET_OggettoBus(strDitta, NTSCStr(dtr("tm_tipork")), NTSCStr(dtr("tm_serie")), NTSCInt(dtr("tm_anno")), NTSCInt(dtr("tm_numdoc")))

            '
            ' Creazione dell'oggetto di salvataggio contenente tutte le chiavi se la fascicolazione automatica e' possibile
            '
            If Not FE_BUS_CreaArrayValoriChiavi(True, datReg, numReg, dtr.Table, infoSalvataggio) Then Exit Sub

            If Not FascicolazioneAutomaticaPossibile(infoSalvataggio, Oggetto, "", "", "", True) Then Exit Sub

            If Not EseguiFascicolazioneAutomatica(Oggetto, "", risultatoFascicolazioneAutomatica, infoSalvataggio) Then Exit Sub

            '
            ' Visualizzazione Cartella virtuale generata con la fascicolazione automatica
            '
            VisualizzaFascicoloAutomatico(Oggetto, infoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Always replaces the caller's informazioniSalvataggio with a new instance, even when key
    ''' creation then fails. Registration number, date, account, job and cost centre are passed as
    ''' zero or Nothing.
    ''' </summary>
    Public Overridable Function FE_BUS_CreaArrayValoriChiaviPerCancellazione(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Try
            If Not Test_BusinessFile() Then Return False
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Return Nothing

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            If Not CLEHHCRAR.FE_BUS_CreazioneChiaviSalvataggio(Me.oApp.Db.Nome, _
                                                        codditt, tipork, anno, serie, numero, 0, _
                                                        Nothing, 0, 0, 0, _
                                                        False, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Key fields come from the first row of dtTestaOrig. An empty table throws when read, the
    ''' exception is logged, and the function returns False. Job and cost centre are read again from
    ''' the database header, while the account comes from the passed table.
    ''' </summary>
    Public Overridable Function FE_BUS_CreaArrayValoriChiavi(ByVal bPerFascicolazione As Boolean, ByVal datReg As Date, ByVal numReg As Int32, ByVal dtTestaOrig As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim codditt As String = ""
        Dim Tipork As String = ""
        Dim anno As Int32 = 0
        Dim serie As String = ""
        Dim numero As Int32 = 0
        Dim dtTesta As DataTable = Nothing
        Dim conto As Integer = 0
        Dim commDocumento As Integer = 0
        Dim codCentroCosto As Integer = 0

        Try
            If Not Test_BusinessFile() Then Return False
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not ocldHhBusF.chek_vw_fe_Bus() Then Return Nothing
            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            codditt = NTSCStr(dtTestaOrig.Rows(0)("codditt"))
            Tipork = NTSCStr(dtTestaOrig.Rows(0)("tm_tipork"))
            anno = NTSCInt(dtTestaOrig.Rows(0)("tm_anno"))
            serie = NTSCStr(dtTestaOrig.Rows(0)("tm_serie"))
            numero = NTSCInt(dtTestaOrig.Rows(0)("tm_numdoc"))
            conto = NTSCInt(dtTestaOrig.Rows(0)("tm_conto"))

            ' When the stored header is missing, commDocumento and codCentroCosto stay 0 and the
            ' keys are still created.
            dtTesta = ocldHhBusF.DocMag_GetTesta(codditt, Tipork, anno, serie, numero)
            If dtTesta Is Nothing OrElse dtTesta.Rows.Count = 0 Then
            Else
                commDocumento = NTSCInt(dtTesta.Rows(0)("tm_commeca"))
                codCentroCosto = NTSCInt(dtTesta.Rows(0)("tm_codcena"))
            End If

            '
            ' Creazione dell'array di chiavi per il salvataggio
            '
            If Not CLEHHCRAR.FE_BUS_CreazioneChiaviSalvataggio(Me.oApp.Db.Nome, _
                                                       codditt, Tipork, anno, serie, numero, numReg, _
                                                       datReg, conto, commDocumento, codCentroCosto, _
                                                       bPerFascicolazione, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Archives a file linked to a customer action under the object "AZIONI". Unlike the document
    ''' path, the key list is allocated here before being filled, and there is no view check and no
    ''' ledger lookup.
    ''' </summary>
    Public Overridable Sub Azioni_ArchiviazioneDaToolbar(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)
        Dim informazioniChiave As Utility.ClsBusSalvataggio = Nothing
        Try
            '----------------------------------------------------------
            ' Actions-On-Instance
            '----------------------------------------------------------
            If Not Me("Azioni_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If Not Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra) Then Exit Sub

            informazioniChiave = New Utility.ClsBusSalvataggio()
            informazioniChiave.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)()


            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(coddAzienda, _
                                                             codditt, _
                                                             CodAzione, _
                                                             CodAnagra, _
                                                             informazioniChiave.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            InserimentoDaSdk("AZIONI", "", "*", "*", informazioniChiave)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates in order: archive availability, a calling form, a non-zero action, a non-zero
    ''' customer and a non-empty company code. A missing form returns False without a message. Every
    ''' other rejection tells the user what to select.
    ''' </summary>
    Public Overridable Function Azioni_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer) As Boolean
        '----------------------------------------------------------
        ' Actions-On-Instance
        '----------------------------------------------------------
        Try
            If Not Test_BusinessFile() Then Return False

            If FormChiamante Is Nothing Then Return False

            If CodAzione = 0 Then
                GestMessaggi("", False, "Occorre selezionare una azione")
                Return False
            End If


            If CodAnagra = 0 Then
                GestMessaggi("", False, "Occorre selezionare un cliente valido")
                Return False
            End If

            If codditt = "" Then
                GestMessaggi("", False, "Valorizzare codice ditta")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region " ReadOnly "

#End Region

#Region " Dichiarazioni private "


#End Region

End Class
