' Backs a screen that matches received electronic-invoice data with open supplier order lines. It
' loads the invoice's XML-derived tables through oCldFeim, loads order lines into the MOVORD table
' of dsShared, and groups them into one TESTORD head row per supplier and order. It then marks the
' heads and lines named by the XML, carrying over the XML quantities, and totals the selected
' lines. The calls depend on each other: Init, then Apri, then GetCorpoOrdForn, then
' GetTestateOrdForn (which reads the MOVORD table), then AssociaOrdineAXml. Column edits on each
' table reach handler pairs that skip unchanged values, raise a GRIAGG event and call per-column
' hook methods by name through reflection.
Option Strict Off
Option Explicit On

Imports BNVEBOLL.SytaVan

Public Class CLEQQFEIM
    Inherits CLE__BASE

    ''' <summary>
    ''' Same object as ocldBase, typed for this entity. It is set in Init and serves every data
    ''' query below.
    ''' </summary>
    Public oCldFeim As CLDQQFEIM

    ''' <summary>
    ''' Business-file component created on first use by IstanziaObjInterfacciaBF. It stays Nothing
    ''' until that call succeeds, so ObjBusf returns Nothing before then.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set to True only when the business-file DLL cannot be loaded. It is never reset here.
    ''' </summary>
    Public bBusinessFileNonTrovato As Boolean = False

    Public oCleVeboll As CLEVEBOLL
    ''' <summary>
    ''' The dttXml_* tables hold one XML invoice's data. LoadXmlInfo_Fatt clears and refills all of
    ''' them except dttXml_Ordini_R and dttXml_Ordini_Totali, which LoadXmlInfo_OrdiniRighe fills
    ''' per order.
    ''' </summary>
    Public dttXml_Ordini_T As DataTable = Nothing
    Public dttXml_Ordini_R As DataTable = Nothing
    Public dttXml_DatiConsolle As DataTable = Nothing
    Public dttXml_Header As DataTable = Nothing
    Public dttXml_DatiDoc As DataTable = Nothing
    Public dttXml_CastIvaFatt As DataTable = Nothing
    Public dttXml_TotIvaFatt As DataTable = Nothing
    Public dttXml_Scaden As DataTable = Nothing
    Public dttXml_Ordini_Totali As DataTable = Nothing

    Private nomeFattElettrPass_qq As String
    Private idSdiFattElettrPass_qq As String

    ''' <summary>
    ''' Plain accessor for the received invoice's name. Nothing in this class reads it.
    ''' </summary>
    Public Property NomeFattElettrPassiva_qq() As String
        Get
            NomeFattElettrPassiva_qq = nomeFattElettrPass_qq
        End Get
        Set(ByVal value As String)
            nomeFattElettrPass_qq = value
        End Set
    End Property

    Public Property IdSdiFattElettrPassiva_qq() As String
        Get
            IdSdiFattElettrPassiva_qq = idSdiFattElettrPass_qq
        End Get
        Set(ByVal value As String)
            idSdiFattElettrPass_qq = value
        End Set
    End Property

    Private _strNumdocex As String
    Public Property strNumdocex() As String
        Get
            strNumdocex = _strNumdocex
        End Get
        Set(ByVal value As String)
            _strNumdocex = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the TESTORD head table built by GetTestateOrdForn. AssociaOrdineAXml reads it and
    ''' refuses to run when it is Nothing or empty.
    ''' </summary>
    Public dsSharedTestaOrdForn As DataSet

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, _
                    ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, _
                    ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean

        ' The data-layer name is swapped before the base Init so that the base builds this
        ' entity's DAL. Only the default name is replaced, so a name already chosen by a caller is
        ' kept.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDQQFEIM"
        End If
        Init = MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")


        ' Option Strict Off lets the base-typed ocldBase be assigned to the narrower field.
        ' oCldFeim.Init must run before any query.
        oCldFeim = ocldBase
        oCldFeim.Init(oApp)

        ' A missing or failing business-file component makes Init return False even when the base
        ' Init succeeded.
        If Not IstanziaObjInterfacciaBF() Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every access retries the lazy creation. The result is Nothing when the component cannot be
    ''' created, so callers that dereference it directly end in their own Catch.
    ''' </summary>
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If Not IstanziaObjInterfacciaBF() Then
                Return Nothing
            End If
            Return ocleBusF
        End Get
    End Property

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strMsgErr As String = ""
        Dim oJollyBusF As Object = Nothing
        ' Idempotent: once the component exists, later calls return at once and nothing is
        ' re-registered.
        If Not ocleBusF Is Nothing Then
            Return True
        End If
        ' assicura la correttezza della risoluzione del solo assembly BNHHBUSF 
        RemoveHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        ' Removing the handler before adding it keeps at most one AssemblyResolve subscription,
        ' however many times creation is retried. RemoveHandler on a handler that is not
        ' registered does nothing.
        AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", oJollyBusF, strMsgErr, False, "", "") Then
            bBusinessFileNonTrovato = True
            Return False
        End If
        ocleBusF = oJollyBusF
        ' The same remove-then-add pairing keeps GestioneEccezioniBF from being attached twice to
        ' the component's RemoteEvent.
        RemoveHandler DirectCast(ocleBusF, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler DirectCast(ocleBusF, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF

        ' On a failed Init the field goes back to Nothing, so the next call tries the whole
        ' creation again instead of using a half-initialised object.
        If Not ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") Then
            ocleBusF = Nothing
            Return False
        End If

        ' Entity is set only after a successful Init, so the component can call back into this
        ' entity.
        ocleBusF.Entity = Me
        Return True

    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        '-----------------------------------------------
        ' gestisce le eccezioni provenienti dal business
        '-----------------------------------------------
        Select Case e.TipoEvento
            ' Yes/no prompts from the business component are answered here with a dialog that
            ' defaults to Yes. The answer travels back to the sender in e.RetValue as "YES" or
            ' "NO", and the event is not forwarded.
            Case "MSG_NOYES", "MSG_YESNO"
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If
                Exit Sub
            ' This event type is dropped without any handling. Every other type falls through and
            ' is forwarded unchanged to this entity's own listeners.
            Case "IstanziaIntegrBF|"
                Exit Sub
        End Select
        ' "inoltra" - per ora - l'evento senza trattarlo (gestità la MsgBox style yes/no)
        MyBase.ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' Returns whether the business file is up to date. Any exception, including the
    ''' NullReferenceException raised when ObjBusf is Nothing, goes to GestErr, and the function
    ''' then returns the Boolean default False.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean
        Try

            If Not ObjBusf.IsBusinessFileAggiornato() Then
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function Init_ModuliLicenza() As Boolean
        Try
            ' License modules are reserved under the text of the calling form.
            ' Release_ModuliLicenza removes the reservation under the same text, so both calls
            ' must see the same FormChiamante.
            If Not ObjBusf.ImpegnoModuliLicenzaUtente(ObjBusf.FormChiamante.Text) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function Release_ModuliLicenza() As Boolean
        Try
            Return ObjBusf.EliminaImpegnoModuliLicenzaUtente(ObjBusf.FormChiamante.Text)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Thin pass-through with no error handling. When ObjBusf is Nothing, the exception reaches the
    ''' caller.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, _
                                   ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, _
                                   ByVal strVersioneDll As String, _
                                   ByRef strNuovaVersioneDll As String, _
                                   ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Pairs with BeforeColUpdate. A token "COLUMN;" left there for an assignment that did
            ' not change the value is removed once, and the change then counts as no edit: no
            ' bHasChanges, no GRIAGG event, no hook.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Registro modifica
            bHasChanges = True

            ' Tells listeners which cell changed, as "table§column" (for example
            ' "MOVORD§mo_prezzo").
            Dim e1 As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            MyBase.ThrowRemoteEvent(e1)

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' The hook name is built from the lower-cased column name; column "CODDITT" looks up a
            ' public method named AfterColUpdate_codditt. GetMethod matches case-sensitively and
            ' finds public methods only, so a hook with other casing or a non-public one is
            ' silently skipped.
            Dim strFieldName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim oMi As System.Reflection.MethodInfo = Me.[GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then
                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Values are compared as strings. An unchanged value leaves its column token in
            ' strPrevCelValue for AfterColUpdate to consume and skips the hook.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"

                Exit Sub
            End If

            ' ************************************************
            ' Ricerca del metodo per la pulizia campi
            ' ************************************************
            Dim strFieldName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim oMi As System.Reflection.MethodInfo = Me.[GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then
                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses ocleBusF directly rather than ObjBusf, so the component must already exist. Otherwise
    ''' the exception goes to GestErr and the result is Nothing.
    ''' </summary>
    Public Overridable Function BF_Get_FE_Campi_XML_Serie() As DataTable
        Try
            Return ocleBusF.BF_Get_FE_Campi_XML_Serie()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function BF_Get_FE_Campi_XML_Numero() As DataTable
        Try
            Return ocleBusF.BF_Get_FE_Campi_XML_Numero()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As System.Data.DataSet) As Boolean
        Dim bError As Boolean = False

        Try
            strDittaCorrente = strDitta

            If Not bError Then
                ' Restituzione ds con valori default
                SetDefaultValue(ds)
                dsShared = ds

                ' Ridefinizione degli eventi della tabella
                AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate


                ' Impostazioni per Actlog
                strActLog = oCldFeim.GetSettingBus("BSQQFEIM", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
                ' A setting made of a single space defers to oApp.ScriviActlogD. Only the value
                ' "-1" turns on activity-log fields for this program and table.
                If strActLog = " " AndAlso oApp.ScriviActlogD Then
                    strActLog = "-1"
                End If

                If strActLog = "-1" Then
                    strActLogProg = "BSQQFEIM"
                    strActLogNomOggLog = strNomeTabella
                    strActLogDesLog = oApp.Tr(Me, 128085965824171721, "generazione fattura immediata ricevuta")
                End If

                bHasChanges = False

                Return True

            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function ControlliPreSalva() As Boolean
        Try
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function


    ' ********************************************************************************************
    ' GESTIONE DESTRA
    ' ********************************************************************************************
    '
    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' Restores the nRow-th row, counted from zero, among the rows that match strFilter.
            ' Any error, such as an index out of range, is swallowed, and the function returns
            ' False.
            dsShared.Tables(strNomeTabella).Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ' The inner Try quietly ignores a table that has no codditt column. Errors outside it
            ' go to GestErr.
            Try
                ds.Tables(strNomeTabella).Columns("codditt").DefaultValue = strDittaCorrente
            Catch
            End Try

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Function TestPreSalva() As Boolean
        Try
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Function GetDefaultContabilizzazione() As Boolean
        Dim dttTemp As New DataTable

        Dim bRet As Boolean = False

        ' Looks up the current company's row in ANADITAC. The row comes back in dttTemp.
        oCldFeim.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dttTemp, "", "", "")

        ' Only the value "N" in ac_contabft gives False; any other value gives True. When no row
        ' is found, the result stays False.
        If dttTemp.Rows.Count > 0 Then bRet = IIf(CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ac_contabft")) = "N", False, True)

        dttTemp.Clear()

        Return bRet
    End Function

    Public Function GetXmlIfo_Ordini_NumOrdiniFatt(XmlName As String, XmlIdSdi As String, ByRef NumOrdini As Integer, ByRef strErrore As String) As Boolean
        strErrore = ""
        Try
            ' The data layer returns the number of orders through the ByRef NumOrdini and a
            ' message through strErrore. This method only adds exception handling.
            If Not oCldFeim.GetXmlIfo_Ordini_NumOrdiniFatt(XmlName, XmlIdSdi, NumOrdini, strErrore) Then Return False

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function InitExtBoll(ByRef oCleBoll As CLEVEBOLL) As Boolean
        Try
            ' With Nothing, a new document entity is loaded, hooked, initialised and set up. An
            ' existing entity is reused after its current document is discarded and its state
            ' reset, which is cheaper than rebuilding it.
            If oCleBoll Is Nothing Then

                Dim strErrore As String = ""
                Dim objEntBoll As Object = Nothing

                If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFEIM", "BEVEBOLL", objEntBoll, strErrore, False, "", "") Then

                    ' The thrown NTSException is caught below by GestErr, so the caller receives
                    ' False and oCleBoll stays Nothing.
                    Throw New NTSException(oApp.Tr(Me, 129413126807028159, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))

                End If

                oCleBoll = objEntBoll
                ' The handler is attached before Init so that events raised during Init already
                ' pass through GestisciEventiEntityBoll.
                AddHandler DirectCast(oCleBoll, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityBoll

                If Not oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") Then
                    Return False
                End If

                If Not DirectCast(oCleBoll, CLEMGDOCU).InitExt() Then
                    Return False
                End If

                ' These three settings are applied after InitExt, which leaves them as this entity
                ' set them.
                DirectCast(oCleBoll, CLEMGDOCU).bModuloCRM = False
                DirectCast(oCleBoll, CLEMGDOCU).bIsCRMUser = False
                DirectCast(oCleBoll, CLEMGDOCU).strContrFidoInsolinInsDoc = "N"
            Else
                oCleBoll.RipristinaDocumento()
                oCleBoll.ResetVar()
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub GestisciEventiEntityBoll(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ' Messages that start with this prefix, compared case-insensitively in the current
            ' culture, are suppressed. All other events from the document entity are forwarded to
            ' this entity's listeners.
            If e.Message.StartsWith("Attenzione: si sta indicando un ", StringComparison.CurrentCultureIgnoreCase) Then
                Exit Sub
            End If

            MyBase.ThrowRemoteEvent(e)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function LoadXmlInfo_Fatt(ByVal Xml_Name As String, ByVal Xml_IdSdi As String, ByRef Xml_IdDg As Integer, ByRef Xml_NumDoc As String, ByRef strErrore As String) As Boolean

        ' Every output is cleared first, so after a failure the caller never sees tables from an
        ' earlier invoice. dttXml_Ordini_Totali is not cleared here.
        Xml_IdDg = 0
        dttXml_Ordini_T = Nothing
        dttXml_Ordini_R = Nothing
        dttXml_DatiConsolle = Nothing
        dttXml_Header = Nothing
        dttXml_DatiDoc = Nothing
        dttXml_CastIvaFatt = Nothing
        dttXml_TotIvaFatt = Nothing
        dttXml_Scaden = Nothing
        strErrore = ""

        Try

            ' The first two queries look up the invoice by XML name and SDI id and set Xml_IdDg
            ' (and Xml_NumDoc). The remaining queries are keyed only by that Xml_IdDg, so the
            ' order of calls matters.
            If Not oCldFeim.GetXmlInfo_Ordini_T(Xml_Name, Xml_IdSdi, Xml_IdDg, dttXml_Ordini_T, strErrore) Then Return False

            If Not oCldFeim.GetXmlInfo_DatiConsolle(Xml_Name, Xml_IdSdi, Xml_IdDg, Xml_NumDoc, dttXml_DatiConsolle, strErrore) Then Return False


            ' The chain stops at the first query that fails. Tables after that point stay Nothing
            ' and strErrore holds the failing query's message.
            If Not oCldFeim.GetXmlInfo_Header(Xml_IdDg, dttXml_Header, strErrore) Then Return False
            If Not oCldFeim.GetXmlInfo_DatiDoc(Xml_IdDg, dttXml_DatiDoc, strErrore) Then Return False
            If Not oCldFeim.GetXmlInfo_CastIvaFatt(Xml_IdDg, dttXml_CastIvaFatt, strErrore) Then Return False
            If Not oCldFeim.GetXmlInfo_TotIvaFatt(Xml_IdDg, dttXml_TotIvaFatt, strErrore) Then Return False
            If Not oCldFeim.GetXmlIfo_Scaden(Xml_IdDg, dttXml_Scaden, strErrore) Then Return False
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function LoadXmlInfo_OrdiniRighe(ByVal Xml_Name As String, ByVal Xml_IdSdi As String, ByVal Xml_IdDG As Integer, ByVal XmlOrdineId As Integer, ByRef strErrore As String) As Boolean
        dttXml_Ordini_R = Nothing
        dttXml_Ordini_Totali = Nothing
        strErrore = ""
        Try
            ' Loads the lines and totals of one order, XmlOrdineId, from the invoice. Each call
            ' replaces the previous order's tables.
            If Not oCldFeim.GetXmlInfo_Ordini_R(Xml_Name, Xml_IdSdi, Xml_IdDG, XmlOrdineId, dttXml_Ordini_R, strErrore) Then Return False
            If Not oCldFeim.GetXmlIfo_Ordini_Totali(Xml_Name, Xml_IdSdi, Xml_IdDG, XmlOrdineId, dttXml_Ordini_Totali, strErrore) Then Return False

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function SalvaOrdForn() As Boolean
        Dim bRet As Boolean = True
        Try

            ' TestPreSalva always returns True here. The only work is AcceptChanges, which commits
            ' pending MOVORD edits in memory and writes nothing to the database in this method.
            If Not TestPreSalva() Then
                Return False
            End If

            ' ********************************************************************************************
            dsShared.Tables("MOVORD").AcceptChanges()
            Return bRet

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    Public Overridable Function AssociaOrdineAXml(lIdFe As Integer) As Boolean
        Dim dttXmlRighePerTesta As New DataTable
        Dim dttXmlRigheCorpo As New DataTable
        Dim rowsSel() As DataRow = Nothing
        Try
            ' Needs the head table from GetTestateOrdForn. A missing or empty table raises a
            ' message event and returns False.
            If dsSharedTestaOrdForn Is Nothing OrElse dsSharedTestaOrdForn.Tables("TESTORD") Is Nothing OrElse dsSharedTestaOrdForn.Tables("TESTORD").Rows.Count = 0 Then
                Dim e1 As New NTSEventArgs("", "Nessuna testata ordine da elaborare")
                MyBase.ThrowRemoteEvent(e1)
                Return False
            End If

            dsSharedTestaOrdForn.Tables("TESTORD").AcceptChanges()


            'RECUPERO L'ELENCO DI RIGHE DI TESTATA CHE DOVREBBERO AVERE GLI ORDINI COLLEGATI
            If Not oCldFeim.CercaAccoppiamentiXmlTestata(strDittaCorrente, dsSharedTestaOrdForn.Tables("TESTORD"), lIdFe, dttXmlRighePerTesta) Then
                Return False
            End If

            'ASSEGNO xx_selez A "N" IN TESTATA
            For Each row As DataRow In dsSharedTestaOrdForn.Tables("TESTORD").Rows
                row.Item("xx_selez") = "N"
            Next

            'ASSEGNO xx_seleziona A "N" NEL CORPO
            For Each riga As DataRow In dsShared.Tables("MOVORD").Rows
                riga.Item("xx_seleziona") = "N"
            Next

            dsSharedTestaOrdForn.Tables("TESTORD").AcceptChanges()
            dsShared.Tables("MOVORD").AcceptChanges()

            ' If the XML names no head, the method returns True with everything still "N".
            ' Matching lines are not searched in that case.
            If dttXmlRighePerTesta.Rows.Count > 0 Then
                For Each rigaXml As DataRow In dttXmlRighePerTesta.Rows

                    'MI POSIZIONO SULLA RIGA CORRISPONDENTE E METTO xx_selez A "S"
                    rowsSel = dsSharedTestaOrdForn.Tables("TESTORD").Select("" & vbCrLf & _
                                                 "                                        td_tipork = " & CLN__STD.CStrSQL(rigaXml.Item("td_tipork")) & " and" & vbCrLf & _
                                                 "                                        td_anno = " & CLN__STD.NTSCStr(rigaXml.Item("td_anno")) & " and " & vbCrLf & _
                                                 "                                        td_serie = " & CLN__STD.CStrSQL(rigaXml.Item("td_serie")) & " and" & vbCrLf & _
                                                 "                                        td_numord = " & CLN__STD.NTSCStr(rigaXml.Item("td_numord")) & "" _
                                                            )

                    If rowsSel.Length > 0 Then
                        rowsSel(0).Item("xx_selez") = "S"
                    End If
                Next
            Else
                'SE NON CI SONO RIGHE PER TESTA NON CI DEVONO ESSERE NEMMENO RIGHE PER CORPO
                ' QUINDI NON FACCIO NULLA
                Return True
            End If

            'DEVO ADESSO FARE LE MEDESIME COSE SUL CORPO
            dsSharedTestaOrdForn.Tables("TESTORD").AcceptChanges()

            'RECUPERO L'ELENCO DI RIGHE DI CORPO CHE DOVREBBERO AVERE GLI xx_seleziona COLLEGATI
            If Not oCldFeim.CercaAccoppiamentiXmlCorpo(strDittaCorrente, dsShared.Tables("MOVORD"), lIdFe, CLN__STD.NTSCInt(dsSharedTestaOrdForn.Tables("TESTORD").Rows(0).Item("td_conto")), dttXmlRighePerTesta, dttXmlRigheCorpo) Then
                Return False
            End If

            If dttXmlRigheCorpo.Rows.Count > 0 Then
                For Each rigaXml As DataRow In dttXmlRigheCorpo.Rows

                    'MI POSIZIONO SULLA RIGA CORRISPONDENTE E METTO xx_seleziona A "S"
                    rowsSel = dsShared.Tables("MOVORD").Select("" & vbCrLf & _
                                                 "                                        mo_tipork = " & CLN__STD.CStrSQL(rigaXml.Item("mo_tipork")) & " and" & vbCrLf & _
                                                 "                                        mo_anno = " & CLN__STD.NTSCStr(rigaXml.Item("mo_anno")) & " and " & vbCrLf & _
                                                 "                                        mo_serie = " & CLN__STD.CStrSQL(rigaXml.Item("mo_serie")) & " and" & vbCrLf & _
                                                 "                                        mo_numord = " & CLN__STD.NTSCStr(rigaXml.Item("mo_numord")) & " and" & vbCrLf & _
                                                 "                                        mo_riga = " & CLN__STD.NTSCStr(rigaXml.Item("mo_riga")) & "" _
                                                            )

                    If rowsSel.Length > 0 Then
                        ' xx_seleziona is set before xx_quadaeva. Writing xx_quadaeva then runs
                        ' BeforeColUpdate_CorpoOrd_xx_quadaeva, which sets xx_seleziona again from
                        ' the XML quantity (0 gives "N") and sets xx_flevasdaeva by comparing it
                        ' with xx_qtares.
                        rowsSel(0).Item("xx_seleziona") = "S"
                        rowsSel(0).Item("xx_quadaeva") = rigaXml.Item("xx_qta_xml")
                    End If
                Next
            Else
                'SE NON CI SONO RIGHE PER CORPO NON FACCIO NULLA
                Return True
            End If

            ' Commits the flag and quantity edits so they no longer show as pending changes.
            dsShared.Tables("MOVORD").AcceptChanges()

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function CalcolaTotali(ByRef dTotDoc As Decimal, ByRef dTotImpo As Decimal) As Boolean
        Dim dTot As Decimal = 0
        ' Fixed multiplier of 1, so it leaves every amount unchanged.
        Dim dIvasuDoc As Decimal = 1
        Dim nDecPrezzo As Integer = 0
        Dim dApp As Decimal = 0
        Try
            dTotDoc = 0
            dTotImpo = 0
            If dsShared.Tables("MOVORD") Is Nothing Then
                Return True
            End If

            ' An empty selection returns True with both totals at 0.
            If dsShared.Tables("MOVORD").Select("xx_seleziona = 'S'").Length = 0 Then Return True

            For Each dr As DataRow In dsShared.Tables("MOVORD").Select("xx_seleziona = 'S'")
                ' Per selected line: price × quantity to process, reduced by the six line
                ' discounts, the two head discounts and the payment discount in turn. For example,
                ' mo_prezzo 10 × xx_quadaeva 3 with mo_scont1 10 and every other discount 0 gives
                ' 27, rounded to the decimal count TrovaNdec returns.
                dTot = CLN__STD.ArrDbl( _
                                                 CLN__STD.NTSCDec(dr.Item("mo_prezzo")) * CLN__STD.NTSCDec(dr.Item("xx_quadaeva")) * dIvasuDoc * (100 - CLN__STD.NTSCDec(dr.Item("mo_scont1"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("mo_scont2"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("mo_scont3"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("mo_scont4"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("mo_scont5"))) / 100 * _
                                                 (100 - CLN__STD.NTSCDec(dr.Item("mo_scont6"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("td_scont1"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("td_scont2"))) / 100 * (100 - CLN__STD.NTSCDec(dr.Item("td_scopag"))) / 100, _
                                                 oCldFeim.TrovaNdec(nDecPrezzo))

                ' The VAT share of the line, at rate xx_aliq. From the example above, 27 / 100 ×
                ' 22 gives 5.94. Each line is rounded before it is added, so the totals are sums
                ' of rounded values.
                dApp = CLN__STD.ArrDbl(dTot / 100 * CLN__STD.NTSCDec(dr.Item("xx_aliq")), oCldFeim.TrovaNdec(nDecPrezzo))

                ' dTotDoc gathers the discounted line amounts and dTotImpo gathers the VAT amounts
                ' computed from them.
                dTotDoc = dTotDoc + dTot
                dTotImpo = dTotImpo + dApp
            Next

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function GetCorpoOrdForn(ByVal strTipork As String, ByVal bModTCO As Boolean, ByVal lCommeca As Integer, _
        ByVal nApprovvig As Integer, ByVal bConfermato As Boolean, ByVal strQuery As String, _
        ByVal strCodart As String, nFase As Integer, _
        ByRef dsOut As System.Data.DataSet, ByVal bNoFigliKit As Boolean) As Boolean

        Dim notused As New DataTable

        Try
            If Not oCldFeim.GetCorpoOrdForn(strDittaCorrente, strTipork, bModTCO, lCommeca, nApprovvig, bConfermato, strQuery, strCodart, nFase, dsOut, bNoFigliKit) Then Return False
            ' When the query reads stock or similar movement tables, their mm_ and tm_ column
            ' prefixes are renamed to mo_ and td_, and mo_numdoc and xx_datdoc are renamed too.
            ' This gives the same schema as order lines, which the rest of the class expects. The
            ' IndexOf check is case-sensitive.
            If strQuery.IndexOf("movmag") > -1 OrElse strQuery.IndexOf("movprb") > -1 Then
                CLN__STD.CambiaPrefissoCampiDatatable(dsOut.Tables("MOVORD"), "MOVORD", "MOVORD", "mm_", "mo_")
                CLN__STD.CambiaPrefissoCampiDatatable(dsOut.Tables("MOVORD"), "MOVORD", "MOVORD", "tm_", "td_")
                dsOut.Tables("MOVORD").Columns("mo_numdoc").ColumnName = "mo_numord"
                dsOut.Tables("MOVORD").Columns("xx_datdoc").ColumnName = "xx_datord"
            End If

            dsOut.AcceptChanges()
            dsOut.Tables("MOVORD").AcceptChanges()

            ' Applies the six line discounts one after another, each on the price already reduced.
            ' For example, 100 with mo_scont1 10 and mo_scont2 5 gives 90 and then 85.5, which is
            ' then rounded. The changes are made before the handlers are attached, so no hooks
            ' run.
            For Each row As DataRow In dsOut.Tables("MOVORD").Rows
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont1"))) / 100)
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont2"))) / 100)
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont3"))) / 100)
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont4"))) / 100)
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont5"))) / 100)
                row("xx_prezzonetto") = CLN__STD.NTSCDec(row("xx_prezzonetto")) - ((CLN__STD.NTSCDec(row("xx_prezzonetto")) * CLN__STD.NTSCDec(row("mo_scont6"))) / 100)
                row("xx_prezzonetto") = CLN__STD.ArrDbl(CLN__STD.NTSCDec(row("xx_prezzonetto")), oCldFeim.TrovaNdec(0)) 'PREZZO NETTO
            Next

            dsOut.AcceptChanges()
            ' The loaded set replaces dsShared. MOVORD handlers are removed before they are added,
            ' so reloading does not stack duplicate subscriptions.
            dsShared = dsOut
            ' Ridefinizione degli eventi della tabella
            ' ********************************************************************************************
            Try
                RemoveHandler dsShared.Tables("MOVORD").ColumnChanging, AddressOf BeforeColUpdate_CorpoOrd
                RemoveHandler dsShared.Tables("MOVORD").ColumnChanged, AddressOf AfterColUpdate_CorpoOrd
            Catch ex As Exception
            End Try

            AddHandler dsShared.Tables("MOVORD").ColumnChanging, AddressOf BeforeColUpdate_CorpoOrd
            AddHandler dsShared.Tables("MOVORD").ColumnChanged, AddressOf AfterColUpdate_CorpoOrd
            '*********************************************************************************************

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub BeforeColUpdate_CorpoOrd(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strFieldName As String = ""

        ' ********************************************************************************************
        Try
            ' Same unchanged-value token scheme as BeforeColUpdate, used here for the MOVORD line
            ' table.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' Controlla lunghezza della cella rispetto allo schema
            If Not CLN__STD.CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            ' Looks up hooks named after the lower-cased column, as in
            ' BeforeColUpdate_CorpoOrd_mo_codcena below.
            strFieldName = "BeforeColUpdate_CorpoOrd_" & e.Column.ColumnName.ToLower
            Dim oMi As System.Reflection.MethodInfo = [GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then
                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_CorpoOrd_xx_quadaeva(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Runs while the quantity is being proposed. A quantity of 0 deselects the line and
            ' any other value selects it. These writes to other columns go through the MOVORD
            ' handlers again.
            If CLN__STD.NTSCDec(e.ProposedValue) = 0 Then
                e.Row("xx_seleziona") = "N"
            Else
                e.Row("xx_seleziona") = "S"
            End If

            ' Below the remaining quantity xx_qtares, xx_flevasdaeva becomes "C"; equal or above,
            ' it becomes "S". For example, 4 against 10 gives "C" and 10 against 10 gives "S".
            If CLN__STD.NTSCDec(e.ProposedValue) < CLN__STD.NTSCDec(e.Row("xx_qtares")) Then
                e.Row("xx_flevasdaeva") = "C"
            Else
                e.Row("xx_flevasdaeva") = "S"
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try


    End Sub

    Public Overridable Sub BeforeColUpdate_CorpoOrd_mo_codcena(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' A value of 0 clears the cost-centre description. Otherwise ValCodiceDb checks the
            ' code and returns its description through the strErrore argument.
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descena") = ""
            Else
                If ocldBase.ValCodiceDb(e.ProposedValue, strDittaCorrente, "TABCENA", "N", strErrore, Nothing, "", "", "") Then
                    e.Row("xx_descena") = strErrore
                Else
                    ' An invalid code is rejected by putting the row's current value back as the
                    ' proposed value, so the cell keeps its old content. A message event is then
                    ' raised.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Dim e1 As New NTSEventArgs("", oApp.Tr(Me, 127989790955781250, "Codice centro |" & CLN__STD.NTSCInt(e.ProposedValue).ToString & "| non corretto"))
                    MyBase.ThrowRemoteEvent(e1)
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_CorpoOrd_mo_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' Family codes are strings, so an empty or blank value, not 0, clears the description.
            If Trim(e.ProposedValue) = "" Then
                e.Row("xx_descfam") = ""
            Else
                If ocldBase.ValCodiceDb(e.ProposedValue, strDittaCorrente, "TABCFAM", "S", strErrore, Nothing, "", "", "") Then
                    e.Row("xx_descfam") = strErrore
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Dim e1 As New NTSEventArgs("", oApp.Tr(Me, 127989790731875000, "Codice famiglia '" & CChar("|") & e.ProposedValue.ToString & CChar("|") & "' non corretto"))
                    MyBase.ThrowRemoteEvent(e1)
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_CorpoOrd_mo_commeca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' Works like the cost-centre hook: 0 clears xx_commeca, a valid code fills it with the
            ' returned description, and an invalid code keeps the old value and raises a message.
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_commeca") = ""
            Else
                If ocldBase.ValCodiceDb(e.ProposedValue, strDittaCorrente, "COMMESS", "N", strErrore, Nothing, "", "", "") Then
                    e.Row("xx_commeca") = strErrore
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    Dim e1 As New NTSEventArgs("", oApp.Tr(Me, 127989790849531250, "Codice commessa |" & CLN__STD.NTSCInt(e.ProposedValue).ToString & "| non corretto"))
                    MyBase.ThrowRemoteEvent(e1)
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_CorpoOrd(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)


        ' ********************************************************************************************
        Try
            ' Unchanged assignments flagged by BeforeColUpdate_CorpoOrd end here. Unlike
            ' AfterColUpdate, this handler never sets bHasChanges.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            Dim e1 As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            MyBase.ThrowRemoteEvent(e1)

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' No AfterColUpdate_CorpoOrd_* hook is defined in this class, so a method with that
            ' name must be supplied elsewhere for anything to run here.
            Dim strFieldName As String = "AfterColUpdate_CorpoOrd_" & e.Column.ColumnName.ToLower

            Dim oMi As System.Reflection.MethodInfo = Me.[GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then

                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function GetTestateOrdForn(ByRef dsOut As System.Data.DataSet) As Boolean
        Dim dttTestaOrdForn As New DataTable
        Dim oCleGroupBy As New CLEGROUPBY

        Try
            ' An earlier TESTORD table is dropped so that the new one can take its name in dsOut.
            If dsOut.Tables.Contains("TESTORD") Then
                dsOut.Tables.Remove("TESTORD")
            End If

            ' Groups the current MOVORD lines into one row for each supplier and order key,
            ' renaming the line columns to td_ names. Head discounts, CIG, CUP and the reference
            ' are taken per group.
            If Not oCleGroupBy.NTSGroupBy(dsShared.Tables("MOVORD"), dttTestaOrdForn, "xx_conto as td_conto, xx_desconto as td_desconto, mo_tipork as td_tipork, mo_anno as td_anno, mo_serie as td_serie, " & vbCrLf & _
                                                                                     "                             mo_numord as td_numord, td_scont1, td_scont2, td_scopag, td_cig, td_cup, xx_riferim as td_riferim", "", "xx_conto, xx_desconto, mo_tipork, mo_anno, mo_serie, mo_numord") Then
                Return False
            End If

            dttTestaOrdForn.TableName = "TESTORD"
            dttTestaOrdForn.Columns.Add("xx_selez", GetType(String))
            dttTestaOrdForn.Columns.Add("xx_seltutto", GetType(String))

            dsOut.Tables.Add(dttTestaOrdForn)

            ' Every head starts selected. The rows are filled and accepted before the handlers are
            ' attached below, so this setup raises no SELRIGHE or SELTUTTO events.
            For Each row As DataRow In dsOut.Tables("TESTORD").Rows
                row("xx_selez") = "S"
            Next

            dsOut.AcceptChanges()

            ' Shares the same object as dsOut. Any later change to dsOut also appears in
            ' dsSharedTestaOrdForn.
            dsSharedTestaOrdForn = dsOut
            ' Ridefinizione degli eventi della tabella
            ' ********************************************************************************************
            Try
                RemoveHandler dsSharedTestaOrdForn.Tables("TESTORD").ColumnChanging, AddressOf BeforeColUpdate_TESTA
                RemoveHandler dsSharedTestaOrdForn.Tables("TESTORD").ColumnChanged, AddressOf AfterColUpdate_TESTA

            Catch ex As Exception
            End Try

            AddHandler dsSharedTestaOrdForn.Tables("TESTORD").ColumnChanging, AddressOf BeforeColUpdate_TESTA
            AddHandler dsSharedTestaOrdForn.Tables("TESTORD").ColumnChanged, AddressOf AfterColUpdate_TESTA
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub BeforeColUpdate_TESTA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strFieldName As String = ""

        ' ********************************************************************************************
        Try
            ' Same unchanged-value token scheme, used here for head rows.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' Controlla lunghezza della cella rispetto allo schema
            If Not CLN__STD.CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            strFieldName = "BeforeColUpdate_TESTA_" & e.Column.ColumnName.ToLower
            Dim oMi As System.Reflection.MethodInfo = [GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then
                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_TESTA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' ********************************************************************************************
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            Dim e1 As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            MyBase.ThrowRemoteEvent(e1)

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Only the xx_selez hook below is defined in this class for head-row changes.
            Dim strFieldName As String = "AfterColUpdate_TESTA_" & e.Column.ColumnName.ToLower

            Dim oMi As System.Reflection.MethodInfo = Me.[GetType]().GetMethod(strFieldName)
            If Not oMi Is Nothing Then

                oMi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate_TESTA_xx_selez(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Setting "S" and then "N" makes sure xx_seltutto really changes. This way
            ' BeforeColUpdate_TESTA_xx_seltutto raises a final SELTUTTO event with "N", even when
            ' the value was already "N", in which case a single write would have been skipped as
            ' unchanged.
            If e.ProposedValue = "N" Then
                e.Row("xx_seltutto") = "S"
                e.Row("xx_seltutto") = "N"
            End If

            ' Raised after every actual change of xx_selez, whether the head was selected or
            ' deselected, so listeners can refresh the line selection.
            Dim e1 As New NTSEventArgs("SELRIGHE", "")
            MyBase.ThrowRemoteEvent(e1)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_TESTA_xx_seltutto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' The proposed value, such as "S" or "N", is passed on as the event message.
            Dim e1 As New NTSEventArgs("SELTUTTO", CLN__STD.NTSCStr(e.ProposedValue))
            MyBase.ThrowRemoteEvent(e1)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

End Class
