' Loads, edits, validates and saves a group of mapping tables that share one DataSet, using a
' CLDQQMAPT data object for all database work. Init must run first, then LoadDati: LoadDati fills
' the DataSet, stamps default values, stores it in dsShared and hooks BeforeColUpdate and
' AfterColUpdate to every table, and the column checks, TestPreSalvaTabella, SalvaTabella and
' RipristinaByTabName all read dsShared. Each real cell change is passed by reflection to a public
' method named BeforeColUpdate_ or AfterColUpdate_ plus the lowercase column name, so a derived
' class can add a check just by declaring a method with that name. Saving a table first checks its
' added and modified rows, then hands the whole DataSet to the data object. A CLEHHBUSF helper is
' loaded from a DLL on first use for business-file updates and mapping creation, and its remote
' events are answered here or passed on.
Imports BRIDGE.NET

Public Class CLEQQMAPT
    Inherits CLE__BASE

    ''' <summary>
    ''' Typed view of ocldBase, set by Init. Every load, lookup and save in this class goes through
    ''' it, so nothing here works before Init has succeeded.
    ''' </summary>
    Public oCldMapT As CLDQQMAPT

#Region "Business File - Proprieta e Metodi"
    ''' <summary>
    ''' Created on first use by IstanziaObjInterfacciaBF and reused after that; it stays Nothing
    ''' when the DLL cannot be loaded.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set to True only when the DLL load in IstanziaObjInterfacciaBF fails. Nothing in this class
    ''' sets it back to False.
    ''' </summary>
    Public bBusinessFileNonTrovato As Boolean = False
#End Region

    ''' <summary>
    ''' Sets up the base entity and the typed data object. If any step throws, the error goes to
    ''' GestErr and the function ends with no Return, so it yields the Boolean default, False.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
        Try
            ' The name is swapped before MyBase.Init runs, so the base initialisation sees
            ' BDQQMAPT instead of the generic name.
            If strNomeDal = "BD__BASE" Then
                strNomeDal = "BDQQMAPT"
            End If

            ' The caller's filler arguments are not passed on; the base always receives False and
            ' two empty strings.
            Call MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False _
                            , "", "")

            ' DirectCast throws an InvalidCastException, caught below, if ocldBase is not a
            ' CLDQQMAPT, and Init then returns False.
            oCldMapT = DirectCast(ocldBase, CLDQQMAPT)
            oCldMapT.Init(oApp)

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Returns False when the business file reports pending updates. It also returns False on any
    ''' exception, because the Catch ends with no Return. If the helper could not be created,
    ''' ObjBusf is Nothing and the call raises a NullReferenceException that ends in GestErr.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            'Controlla se esiste il file ERRORED NEL CASO TORNARE FALSE
            '
            If ObjBusf.IsBusinessFileAggiornato() = False Then
                'Se ci sono evetuali aggionamenti da eseguire allora non andare avanti.
                'Verra forzato i utente ad aggiornare ( BusinessFile )
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' There is no Try here, so a Nothing ObjBusf or a failure in the helper reaches the caller as
    ''' an exception. The two release numbers are ByRef, so any values the helper writes into them
    ''' flow back to the caller.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function
    ''' <summary>
    ''' Passes the check straight to the helper. strNuovaVersioneDll and bEseguiRiavvio come back
    ''' ByRef, and, as above, exceptions are not caught here.
    ''' </summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    ''' <summary>
    ''' Creates the helper on first read and returns Nothing if that fails. Callers that use the
    ''' result directly must cope with Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If IstanziaObjInterfacciaBF() = False Then Return Nothing

            Return ocleBusF
        End Get
    End Property
    ''' <summary>
    ''' Loads the CLEHHBUSF helper from the BEHHBUSF DLL, subscribes to its events and initialises
    ''' it. On later calls it returns at once once ocleBusF is set.
    ''' </summary>
    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim sMsg As String = ""
        Dim oOggetto As Object = Nothing

        ' The early return keeps the DLL from being loaded a second time once the helper exists.
        If ocleBusF IsNot Nothing Then Return True

        ' The AssemblyResolve handler is added before the load, so assemblies the DLL needs but
        ' the runtime cannot find are sent to CLEHHBUSF.ResolveEventHandler.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

        ' The created object comes back through the ByRef oOggetto, and any message comes back in
        ' sMsg.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", oOggetto, sMsg, False, "", "") = False Then
            bBusinessFileNonTrovato = True

            Return False
        Else
            ' Stored before Init runs, so any later call to this method returns True through the
            ' early exit.
            ocleBusF = DirectCast(oOggetto, CLEHHBUSF)

            ' In .NET, removing a handler that was never added does nothing. Removing first means
            ' a second pass never subscribes GestioneEccezioniBF twice.
            RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF

            ' The helper receives this entity's app, script engine and oCleComm.
            If ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
                Return False
            End If

            ' Entity is set only after the helper's Init succeeds, so the helper can call back
            ' into this object.
            ocleBusF.Entity = Me
        End If

        Return True
    End Function
    ''' <summary>
    ''' Handles events raised by the business-file helper. Yes/no questions are answered with a
    ''' dialog, one event type is ignored, and all other events are passed to this entity's own
    ''' listeners.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            Case "MSG_NOYES", "MSG_YESNO"
                ' The dialog defaults to Yes. The answer goes back to the raiser as the string
                ' "YES" or "NO" in e.RetValue.
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If
            ' This case is deliberately empty, so the event is neither answered nor passed on.
            Case "IstanziaIntegrBF|"
            Case Else
                ' Events not handled above go up through ThrowRemoteEvent to whatever listens to
                ' this entity.
                ThrowRemoteEvent(e)
        End Select
    End Sub


    ''' <summary>
    ''' Fills ds with all mapping tables for the current company, applies defaults, makes it the
    ''' shared DataSet and hooks the column events. It returns False if loading fails or anything
    ''' throws.
    ''' </summary>
    Public Overridable Function LoadDati(ByRef ds As DataSet) As Boolean
        Try
            ' ds is ByRef, so the data object fills the caller's DataSet.
            If oCldMapT.GetData(ds, strDittaCorrente) = False Then Return False

            'imposto eventuali valori di default provenienti dal DB
            '
            For Each dt As System.Data.DataTable In ds.Tables
                ' Defaults taken from the database are applied table by table. SetDefaultValue
                ' runs after this, so its values win for any column both of them set.
                oCldMapT.SetTableDefaultValueFromDB(dt.TableName, ds)
            Next

            'imppsto eventuali valori di default calcolati
            '
            SetDefaultValue(ds)

            ' From here on dsShared and the caller's ds are the same object, and the column
            ' handlers, the save checks and the row restore all work on it.
            dsShared = ds

            For Each oDataTable As Data.DataTable In dsShared.Tables
                ' Removing before adding keeps a table from getting two subscriptions when
                ' LoadDati runs again on the same DataSet. A double subscription would run every
                ' check twice.
                RemoveHandler oDataTable.ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler oDataTable.ColumnChanged, AddressOf AfterColUpdate

                AddHandler oDataTable.ColumnChanging, AddressOf BeforeColUpdate
                AddHandler oDataTable.ColumnChanged, AddressOf AfterColUpdate
            Next

            ' Loading and wiring are not user edits, so the change flag is cleared last.
            Me.bHasChanges = False

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' DataColumn.DefaultValue affects only rows created after this point; rows already loaded keep
    ''' their values. Each table named here must exist in ds, otherwise the lookup throws and the
    ''' error goes to GestErr.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As System.Data.DataSet)
        Try
            'modalità pagamento
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ID_TipoPagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ID_CodicePagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ModalitaPagamento").DefaultValue = ""

            'modalità pagamento
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ID_TipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ID_SottotipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ModalitaPagamentoFP").DefaultValue = ""

            'natura
            ds.Tables(TabellaInMap.Natura.ToString).Columns("ID_CodiceIva").DefaultValue = 0
            ds.Tables(TabellaInMap.Natura.ToString).Columns("Natura").DefaultValue = ""

            'condizione di pagamento
            ds.Tables(TabellaInMap.Natura).Columns("dt_ini_val").DefaultValue = CLN__STD.IntSetDate("01/01/1900")
            ds.Tables(TabellaInMap.Natura).Columns("dt_fine_val").DefaultValue = CLN__STD.IntSetDate("31/12/2099")

            'tipi documento
            ds.Tables(TabellaInMap.TipoDocumento).Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables(TabellaInMap.TipoDocumento).Columns("hh_tipobf").DefaultValue = 0
            ds.Tables(TabellaInMap.TipoDocumento).Columns("xx_progr").DefaultValue = 0
            ds.Tables(TabellaInMap.TipoDocumento).Columns("hh_dt_ini_val").DefaultValue = CLN__STD.IntSetDate("01/01/1900")
            ds.Tables(TabellaInMap.TipoDocumento).Columns("hh_dt_fine_val").DefaultValue = CLN__STD.IntSetDate("31/12/2099")

            'contatori
            ds.Tables(TabellaInMap.ContatoriPrimaNota).Columns("codditt").DefaultValue = strDittaCorrente

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every ColumnChanging event of the shared tables. It skips unchanged values, checks
    ''' string length and then calls any column-specific method. Column methods therefore see only
    ''' real changes.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Filled by CheckCellaShort with the message used when the length check fails.
        Dim sErr As String = ""

        Try
            '
            'verifico se dopo la conversione il valore è cambiato o no
            '
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                'se non è cambiato inserisco comunque il nome della colonna nella variabile per
                'segnalare il fatto che il campo è stato comunque 'toccato'. Se ciò si verifica 
                'viene memorizzata la successione delle colonne nella records; questo per gestire
                'eventuali valori di default assegnati da programma
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                ' For example, re-entering the same value in column Natura appends "NATURA;" to
                ' strPrevCelValue. AfterColUpdate finds that marker, removes it and exits, so the
                ' change flag and the after-update steps are skipped.
                Exit Sub
            End If

            'controllo la lunghezza dei campi di tipo stringa
            '
            If CLN__STD.CheckCellaShort(e, sErr) = False Then
                ' The exception is thrown inside the Try, so it lands in GestErr below and does
                ' not leave the event handler.
                Throw New NTSException(sErr)
            End If

            'eventuali controlli specifici a livello di singola colonna normalmente presenti in ogni programma
            '
            Dim sFuncName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' Type.GetMethod(String) finds only public methods and is case-sensitive. Column
            ' ID_CodicePagamento therefore needs a method named exactly
            ' BeforeColUpdate_id_codicepagamento. Me.GetType() is the runtime type, so methods
            ' declared in derived classes are found too.
            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(sFuncName)

            If mi IsNot Nothing Then
                Dim ris As Object
                ' The return value is not used. Exceptions from the invoked method come back
                ' wrapped in a TargetInvocationException and go to GestErr.
                ris = mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every ColumnChanged event. It skips columns that BeforeColUpdate marked as
    ''' unchanged. For a real change it sets the change flag, raises the common GRIAGG event,
    ''' commits the row and calls any column-specific after method.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            'se il valore è rimasto uguale tolgo il nome della colonna dalla variabile
            '
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes only the first marker found. For column Natura that means 6 characters
                ' plus the semicolon, 7 in all, starting at the marker's index.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Set only for real changes, so clearing a cell and typing the same value back does
            ' not mark the entity dirty.
            Me.bHasChanges = True

            'eventuale elaborazione in AFTER COLUMN UPDATE comune a tutti i programmi
            '
            Dim oEventArgs As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            ' The payload is the table name and the column name joined by "§", for example
            ' "Natura§ID_CodiceIva".
            ThrowRemoteEvent(oEventArgs)

            '
            'questo è aggiunto qua solo per campi 'referenziati', per i quali è
            'prevista una "fantutto" sottostante
            '
            e.Row.EndEdit()
            CType(e.Row, System.Data.DataRow).EndEdit()

            'eventuale elaborazione in AFTER COLUMN UPDATE specifica per il programma
            '
            Dim sFuncName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            ' Found by the same lowercase naming rule as the before methods, for example
            ' AfterColUpdate_natura.
            Dim mi As System.Reflection.MethodInfo = Me.GetType().GetMethod(sFuncName)

            If mi IsNot Nothing Then
                Dim ris As Object
                ris = mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    'COLUMNS
    Public Overridable Sub BeforeColUpdate_id_codicepagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Checks a payment code against TABPAGA, fills its description and sets the matching
        ' payment type. Writing to other columns of the row fires their column events, so those
        ' writes go through BeforeColUpdate and AfterColUpdate like user edits.
        Dim strErr As String = ""
        Dim dtControl As DataTable = New DataTable

        Try
            'viene immesso uno 0 ma è possibile farlo solo se successivamente è abilitato
            'il tipo pagamento 98 che consente di utilizzarlo
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                '
                'pulisco la descrizione
                '
                e.Row.Item("xx_descrpagamento") = ""
                Exit Sub
            Else
                ' Or evaluates both sides, so dtControl.Rows is read even when ValCodiceDb returns
                ' False. The code is rejected if the lookup fails or finds no row.
                If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPAGA", "N", strErr, dtControl, CLN__STD.NTSCStr(e.Row.Item("id_codicepagamento")), "", "") = False _
                        Or dtControl.Rows.Count = 0 Then
                    ' The row is forced to 0 first and the proposed value is then copied from the
                    ' row. A rejected code therefore ends as 0, not as the previous code.
                    e.Row.Item("id_codicepagamento") = 0
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice pagamento non corretto."))) : Exit Sub
                End If

                ' On success strErr holds the text ValCodiceDb returned, and that text becomes the
                ' description.
                e.Row.Item("xx_descrpagamento") = strErr

                'aggiorno il tipo pagamento associato
                '
                e.Row.Item("ID_TipoPagamento") = CLN__STD.NTSCShort(dtControl.Rows(0).Item("tb_tippaga"))

            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Works like the payment-code check, but against TABSTPG: 0 clears the subtype description,
    ''' and a code that is not found is forced to 0 with a message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codicesottotipopagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim dtControl As DataTable = New DataTable

        Try
            'viene immesso uno 0 ma è possibile farlo solo se successivamente è abilitato
            'il tipo pagamento 98 che consente di utilizzarlo
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                '
                'pulisco la descrizione
                '
                e.Row.Item("xx_descrsottotipo") = ""
                Exit Sub
            Else
                ' The current value of ID_CodiceSottotipoPagamento is passed to the lookup along
                ' with the proposed code.
                If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABSTPG", "N", strErr, dtControl, CLN__STD.NTSCStr(e.Row.Item("ID_CodiceSottotipoPagamento")), "", "") = False _
                        Or dtControl.Rows.Count = 0 Then
                    ' As in the payment-code check, the rejected value becomes 0 because the
                    ' proposed value is copied back from the row just reset.
                    e.Row.Item("ID_CodiceSottotipoPagamento") = 0
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice sottotipo pagamento non corretto."))) : Exit Sub
                End If

                e.Row.Item("xx_descrsottotipo") = strErr
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Any change of payment type, including to 0, clears the dependent payment code, its
    ''' description and the payment mode. The one exception is setting the same type again. For
    ''' example, changing type 2 to 5 leaves id_codicepagamento at 0 until a new code is chosen.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_tipopagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtControl As DataTable = New DataTable

        Try
            'viene immesso uno 0 ma è possibile farlo solo se successivamente è abilitato
            'il tipo pagamento 98 che consente di utilizzarlo
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                '
                'pulisco la descrizione
                '
                e.Row.Item("xx_descrpagamento") = ""
                ' Resetting the code fires its own handler, which also clears xx_descrpagamento.
                e.Row.Item("id_codicepagamento") = 0
                e.Row.Item("modalitapagamento") = ""
                Exit Sub
            End If

            'lo 0 è sempre consentito come codice mentre il valore 98 è consentito
            'solo se presente nella tab con utente pari a =0 e se lo stesso campo su riga
            'è stato indicato pari a 1
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = CLN__STD.NTSCInt(e.Row.Item("id_tipopagamento")) Then
                ' Equal values compare as integers, so re-entering the current type keeps the
                ' dependent fields.
                Exit Sub
            End If

            ' Same clearing as for 0, for a real change to a non-zero type.
            e.Row.Item("xx_descrpagamento") = ""
            e.Row.Item("id_codicepagamento") = 0
            e.Row.Item("modalitapagamento") = ""

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Checks a VAT code against TABCIVA and shows its description. Unlike the payment checks, a
    ''' rejected code restores the previous value and does not set it to 0.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codiceiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim dtControl As DataTable = New DataTable

        Try
            'viene immesso uno 0
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                '
                'pulisco la descrizione
                '
                e.Row.Item("xx_descrcodiceiva") = ""
                Exit Sub
            Else
                If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCIVA", "N", strErr, dtControl, CLN__STD.NTSCStr(e.Row.Item("id_codiceiva")), "", "") = False _
                        OrElse dtControl.Rows.Count = 0 Then
                    ' OrElse skips the row count when the lookup fails. The previous value is
                    ' restored before the message is raised.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice iva non corretto."))) : Exit Sub
                End If

                e.Row.Item("xx_descrcodiceiva") = strErr
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks a bolla/fattura type against TABTPBF and fills xx_destpbf. 0 clears the description.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_hh_tipobf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim dtControl As System.Data.DataTable

        Try
            'viene immesso uno 0
            '
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                '
                'pulisco la descrizione
                '
                e.Row.Item("xx_destpbf") = ""
                Exit Sub
            Else
                dtControl = Nothing
                ' Here only the return value of ValCodiceDb decides validity; the table passed in
                ' is not inspected.
                If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABTPBF", "N", strErr, dtControl, "", "", "") = False Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222086875000, "Codice tipo bolla/fattura non corretto"))) : Exit Sub
                End If

                ' On success the text returned in strErr becomes the description.
                e.Row.Item("xx_destpbf") = strErr
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
#Region "Tipi Documento Prima Nota"
    ''' <summary>
    ''' Checks a prima-nota causale code: it must be unique in TipiDocumentoPrimaNota and present in
    ''' TABCAUC. A rejected value reverts to the previous one.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            ' Old and new values are compared as integers, so re-entering the same number does
            ' nothing.
            If CLN__STD.NTSCInt(e.ProposedValue) <> CLN__STD.NTSCInt(e.Row.Item(e.Column.ColumnName)) Then
                'verifico che non ci sia già una riga con lo stesso valore
                If dsShared.Tables("TipiDocumentoPrimaNota").Select("Causale = " & CInt(e.ProposedValue.ToString), Nothing, DataViewRowState.CurrentRows).Length > 0 Then
                    ' The duplicate search uses CurrentRows, so rows deleted but not yet saved do
                    ' not count. CInt throws on text that is not numeric, and that error goes to
                    ' GestErr.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128490343477416000, "Il codice inserito è già stato utilizzato. Inserire un codice non utilizzato"))) : Exit Sub
                End If

                'forzatura in maiuscolo
                '
                If e.ProposedValue.ToString <> e.ProposedValue.ToString.ToUpper Then
                    ' For numeric text, upper-casing leaves the value unchanged.
                    e.ProposedValue = e.ProposedValue.ToString.ToUpper
                End If

                'controllo congruenza valore inserito
                '
                If oCldMapT.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUC", "0", strErr, Nothing, "", "", "") = False Then
                    'annullo la variazione
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)

                    'rimane la possibilità di dare un messaggio che potrebbe essere gestito
                    'nella customizzazione
                    '
                    Exit Sub
                End If

                ' Set only when the TABCAUC lookup succeeds. A silent revert leaves the old
                ' description in place.
                e.Row.Item("xx_descrcauc") = strErr
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Checks an e-invoice document type code through the data object. Valid codes are stored in
    ''' upper case with their description; invalid ones raise a message and revert.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tipodocumento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            If e.ProposedValue.ToString <> e.Row.Item(e.Column.ColumnName).ToString Then
                ' The comparison is on exact text, so re-entering the same code in different case
                ' still counts as a change and is checked.
                If oCldMapT.ValidaCodiceTipoDocumento(e.ProposedValue.ToString, strErr) = False Then
                    'annullo la variazione
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128490343477416000, "Il codice tipo documento FE è inesistente")))
                    ' The message is raised before the value is restored, so listeners see the row
                    ' as it was when the event fired.
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    Exit Sub
                Else
                    ' Upper-casing here changes the value that actually gets stored.
                    e.ProposedValue = e.ProposedValue.ToString.ToUpper()
                    e.Row.Item("xx_descrtipodoc") = strErr
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

    'THROW EVENT FROM REGULAR METHODS
    Public Overridable Function TestPreSalvaTabella(ByVal nomeTabella As TabellaInMap) As Boolean
        ' Checks every added or modified row of one table before saving and stops at the first
        ' failure with a message. Each Case runs required-field and table-specific checks, then
        ' sets qry and strErr for a common uniqueness test run after the Select. It returns True
        ' only when every row passes.
        Dim i As Integer = 0
        Dim qry As String = ""
        Dim strErr As String = ""
        Dim strCodice As String = ""
        Dim aRow() As DataRow

        Dim dt As New DataTable
        Dim dtFepaPagaFp As New DataTable
        Dim dtTable As New DataTable

        Try

            '
            'viene utilizzata la proprietà 'Modified'
            '
            'è possibile che su una tabella vengano create più righe e 
            'successivamente cancellato il record di testata che non verrebbe mai salvato
            'il problema nasce dal fatto che per le tabelle letture, per ogni record
            'letto in testata deve esistere uno e un solo record 
            'in lettura si potrebbe anche effettuare un pre-controllo
            '
            aRow = Me.dsShared.Tables(nomeTabella.ToString).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            ' Only Added and ModifiedCurrent rows are checked. Unchanged rows and deleted rows are
            ' not.
            For i = 0 To aRow.Length - 1
                ' Every branch below must set qry. A branch that does its own duplicate check sets
                ' qry to "1 = 0", which matches no row, so the common test after the Select cannot
                ' fire.
                Select Case nomeTabella
                    Case TabellaInMap.ModalitaPagamento
                        'obbligatorietà tipo pagamento
                        If CLN__STD.NTSCShort(aRow(i).Item("ID_TipoPagamento")) = 0 Then
                            ' Each failure raises one message and returns False at once, so later
                            ' rows are not checked.
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà modalità pagamento
                        If aRow(i).Item("ModalitaPagamento") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("ModalitaPagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio")) : Return False
                        End If

                        'non è possibile specificare un sottotipo senza codice (validazione con codice=0 altrimenti consentita
                        'perchè esiste nella TABPAGA senza che esista la TABSTPG)
                        If CLN__STD.NTSCShort(aRow(i).Item("ID_CodicePagamento")) = 0 And CLN__STD.NTSCShort(aRow(i).Item("ID_CodiceSottotipoPagamento")) > 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile specificare un sottotipo pagamento per un codice pagamento=0")) : Return False
                        End If

                        ' The key is type, code and subtype together. For example, type 1, code 3,
                        ' subtype 0 may appear only once among the table's rows.
                        qry = "ID_TipoPagamento = " & CLN__STD.NTSCShort(aRow(i).Item("ID_TipoPagamento")) & " and ID_CodicePagamento = " & CLN__STD.NTSCShort(aRow(i).Item("ID_CodicePagamento")) & " and ID_CodiceSottotipoPagamento = " & CLN__STD.NTSCShort(aRow(i).Item("ID_CodiceSottotipoPagamento"))
                        strErr = "E' già presente una riga con il tipo pagamento " & CLN__STD.NTSCShort(aRow(i).Item("ID_TipoPagamento")) & " e il codice pagamento " & CLN__STD.NTSCShort(aRow(i).Item("ID_CodicePagamento")) & ", quindi non è possibile salvare il record."

                    ' Here mode, type and subtype are all required, and the payment mode text
                    ' alone must be unique.
                    Case TabellaInMap.ModalitaPagamentoFP
                        'obbligatorietà modalità pagamento
                        If aRow(i).Item("ModalitaPagamentoFP") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("ModalitaPagamentoFP")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà codice
                        If CLN__STD.NTSCShort(aRow(i).Item("ID_TipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà codice
                        If CLN__STD.NTSCShort(aRow(i).Item("ID_SottotipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Sottotipo pagamento' è obbligatorio")) : Return False
                        End If

                        ' CStrSQL turns the text into a literal for the filter expression.
                        qry = "ModalitaPagamentoFP = " & CLN__STD.CStrSQL(aRow(i).Item("ModalitaPagamentoFP"))
                        strErr = "E' già presente una riga con il modalità pagamento " & CLN__STD.NTSCStr(aRow(i).Item("ModalitaPagamentoFP")) & ", quindi non è possibile salvare il record."

                    ' Natura rows need a VAT code and a natura, a data type when a legal reference
                    ' is given, an ordered date range, a natura that is still valid, a unique
                    ' combination and no overlapping period for the same VAT code.
                    Case TabellaInMap.Natura
                        'obbligatorietà codico iva
                        If CLN__STD.NTSCShort(aRow(i).Item("ID_CodiceIva")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice Iva' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà valore
                        If aRow(i).Item("Natura") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("Natura")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Natura' è obbligatorio")) : Return False
                        End If

                        ' Both values are trimmed, so a reference made only of spaces does not
                        ' make the data type required.
                        If CLN__STD.NTSCStr(aRow(i).Item("RifNormativo")).Trim <> "" AndAlso CLN__STD.NTSCStr(aRow(i).Item("TipoDato")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo dato' è obbligatorio se specificato il Rif. Normativo")) : Return False
                        End If

                        'controllo date
                        If CLN__STD.NTSCDate(aRow(i).Item("dt_fine_val")) < CLN__STD.NTSCDate(aRow(i).Item("dt_ini_val")) Then
                            ' Equal start and end dates pass; only an end before the start is
                            ' rejected.
                            ThrowRemoteEvent(New NTSEventArgs("", "La data di fine validità non può essere minore della data di inizio validità")) : Return False
                        End If

                        'controllo validità natura
                        If oCldMapT.GetAnaNatureByCod(CLN__STD.NTSCStr(aRow(i).Item("natura")), dtFepaPagaFp) Then
                            ' The check applies only when the natura's master row has a
                            ' dt_obsolescenza value that is not blank.
                            If Not dtFepaPagaFp Is Nothing AndAlso dtFepaPagaFp.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(dtFepaPagaFp.Rows(0).Item("dt_obsolescenza")).Trim <> "" Then
                                ' For example, an obsolescence date of 31/12/2020 with the default
                                ' end 31/12/2099 is rejected, so the user must end the row's
                                ' validity no later than 31/12/2020.
                                If CLN__STD.NTSCDate(CLN__STD.NTSCStr(dtFepaPagaFp.Rows(0).Item("dt_obsolescenza"))) < CLN__STD.NTSCDate(aRow(i).Item("dt_fine_val")) Then
                                    ThrowRemoteEvent(New NTSEventArgs("", "La Natura selezionata può essere utilizzata solo fino al " & CLN__STD.NTSCDate(CLN__STD.NTSCStr(dtFepaPagaFp.Rows(0).Item("dt_obsolescenza"))).ToShortDateString & ". Modificare il periodo di validità indicato")) : Return False
                                End If
                            End If
                        End If


                        'COMBINAZIONE DIVERSI CONDIVISI
                        If Me.dsShared.Tables(nomeTabella).Select(" " & vbCrLf & "                            xx_progr <> " & CLN__STD.NTSCInt(aRow(i).Item("xx_progr")).ToString & " " & vbCrLf & "                            AND ID_CodiceIva = " & CLN__STD.NTSCInt(aRow(i).Item("id_codiceiva")).ToString & " " & vbCrLf & "                            AND Natura = " & CLN__STD.CStrSQL(aRow(i).Item("natura")) & " " & vbCrLf & "                            AND " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_ini_val"))) & " = dt_ini_val " & vbCrLf & "                            AND " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_fine_val"))) & " = dt_fine_val ").Length > 1 Then
                            ' Counts rows with a different xx_progr that have the same VAT code,
                            ' natura and exact start and end dates.
                            ThrowRemoteEvent(New NTSEventArgs("", "Combinazione già utilizzata")) : Return False
                        End If

                        ' The Natura is not part of this filter, so one VAT code can map to only
                        ' one natura in any period. A clash is found when this row's start or end
                        ' date lies inside another row's range, ends included, or this row's range
                        ' encloses the other's. For example, an existing 01/01/2020–31/12/2020 and a
                        ' new 01/06/2020–31/12/2099 are rejected because 01/06/2020 falls inside.
                        If Me.dsShared.Tables(nomeTabella).Select(" " & vbCrLf & "                            xx_progr <> " & CLN__STD.NTSCInt(aRow(i).Item("xx_progr")).ToString & " " & vbCrLf & "                            AND ID_CodiceIva = " & CLN__STD.NTSCInt(aRow(i).Item("id_codiceiva")).ToString & " " & vbCrLf & "                            AND (( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_ini_val"))) & " >= dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_ini_val"))) & " <= dt_fine_val) or" & vbCrLf & "                                ( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_fine_val"))) & " >= dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_fine_val"))) & " <= dt_fine_val) or" & vbCrLf & "                                ( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_ini_val"))) & " <= dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("dt_fine_val"))) & " >= dt_fine_val))").Length > 0 Then
                            ' Any overlap for the same VAT code blocks the save.
                            ThrowRemoteEvent(New NTSEventArgs("", "Le date di inizio e fine validità si sovrappongono")) : Return False
                        End If

                        ' This table relies on the two checks above, so the common key test is
                        ' switched off.
                        qry = "1 = 0"
                    ' The payment condition, payment causale, cash type and withholding type
                    ' branches share one pattern: the code is required, the description is
                    ' required, and the code must be unique.
                    Case TabellaInMap.CondizionePagamento
                        'obbligatorietà codice
                        strCodice = CLN__STD.NTSCStr(aRow(i).Item("codice_condpag"))
                        ' The code is not trimmed, so a code made only of spaces passes this test.
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà descrizione
                        If aRow(i).Item("CondizionePagamento") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("CondizionePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Condizione di Pagamento' è obbligatorio")) : Return False
                        End If

                        ' Within this table, uniqueness depends on the code alone.
                        qry = "codice_condpag = " & CLN__STD.CStrSQL(strCodice)
                        strErr = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    ' Same pattern, using codice_causpag and the CausalePagamento description.
                    Case TabellaInMap.CausalePagamento
                        'obbligatorietà codice
                        strCodice = CLN__STD.NTSCStr(aRow(i).Item("codice_causpag"))
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà descrizione
                        If aRow(i).Item("CausalePagamento") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("CausalePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Causale di Pagamento' è obbligatorio")) : Return False
                        End If

                        qry = "codice_causpag = " & CLN__STD.CStrSQL(strCodice)
                        strErr = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    ' Same pattern, using codice_tipcass and the TipoCassa description.
                    Case TabellaInMap.TipoCassa
                        'obbligatorietà codice
                        strCodice = CLN__STD.NTSCStr(aRow(i).Item("codice_tipcass"))
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà descrizione
                        If aRow(i).Item("TipoCassa") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("TipoCassa")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo cassa' è obbligatorio")) : Return False
                        End If

                        qry = "codice_tipcass = " & CLN__STD.CStrSQL(strCodice)
                        strErr = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    ' Document-type rows need both type codes and an ordered date range. The
                    ' business type must be allowed by the e-invoice type, deposit types need a
                    ' deposit bolla/fattura, and periods must not overlap.
                    Case TabellaInMap.TipoDocumento
                        ' Trim makes a value made only of spaces count as missing.
                        If CLN__STD.NTSCStr(aRow(i).Item("hh_tipork")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo Doc. Bus' è obbligatorio")) : Return False
                        End If

                        ' The e-invoice document type is required in the same way.
                        If CLN__STD.NTSCStr(aRow(i).Item("hh_tipo_doc_fe")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo Doc. Fattura elettronica' è obbligatorio")) : Return False
                        End If

                        'controllo date
                        If CLN__STD.NTSCDate(aRow(i).Item("hh_dt_fine_val")) < CLN__STD.NTSCDate(aRow(i).Item("hh_dt_ini_val")) Then
                            ' As for Natura, equal dates pass and only an end before the start
                            ' fails.
                            ThrowRemoteEvent(New NTSEventArgs("", "La data di fine validità non può essere minore della data di inizio validità")) : Return False
                        End If

                        'controllo congruenza tipo bolla/fattura e tipo documento business
                        If oCldMapT.GetAnaTipoDocFEByCod(CLN__STD.NTSCStr(aRow(i).Item("hh_tipo_doc_fe")), dt) Then
                            ' If the e-invoice type is not found, the allowed-type and deposit
                            ' checks are skipped.
                            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                                ' Commas are added on both sides so that only whole items match.
                                ' For example, a list "A,B" becomes ",A,B,", which contains ",B,"
                                ' but not a partial match. An empty list allows any business type.
                                If dt.Rows(0).Item("tipork_ammessi").ToString.Trim <> "" AndAlso Not ("," & dt.Rows(0).Item("tipork_ammessi").ToString & ",").Contains("," & aRow(i).Item("hh_tipork").ToString & ",") Then
                                    ThrowRemoteEvent(New NTSEventArgs("", "Il tipo documento Business utilizzato non è valido per il tipo documento fatturazione elettronica scelto")) : Return False
                                End If

                                ' For deposit e-invoice types, a bolla/fattura type of 0 is
                                ' rejected.
                                If dt.Rows(0).Item("fl_acconto").ToString = "S" Then
                                    If CLN__STD.NTSCInt(aRow(i).Item("hh_tipobf")) = 0 Then
                                        ThrowRemoteEvent(New NTSEventArgs("", "Il tipo documento Business utilizzato è di acconto, selezionare un tipo bolla/fattura")) : Return False
                                    Else
                                        ' The return value is ignored here; only the rows found in
                                        ' dtTable are inspected.
                                        oCldMapT.ValCodiceDb(CLN__STD.NTSCStr(aRow(i).Item("hh_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dtTable, "", "", "")
                                        If Not dtTable Is Nothing AndAlso dtTable.Rows.Count > 0 Then
                                            ' Only an explicit "N" is rejected; any other
                                            ' tb_flacconto value passes.
                                            If dtTable.Rows(0).Item("tb_flacconto").ToString = "N" Then
                                                ThrowRemoteEvent(New NTSEventArgs("", "Il tipo documento Business utilizzato è di acconto, selezionare un tipo bolla/fattura di acconto")) : Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'COMBINAZIONE DIVERSI CONDIVISI
                        If Me.dsShared.Tables(nomeTabella).Select(" " & vbCrLf & "                            xx_progr <> " & CLN__STD.NTSCInt(aRow(i).Item("xx_progr")).ToString & " " & vbCrLf & "                            AND hh_tipork = " & CLN__STD.CStrSQL(aRow(i).Item("hh_tipork")) & " " & vbCrLf & "                            AND hh_tipobf = " & CLN__STD.NTSCInt(aRow(i).Item("hh_tipobf")).ToString & " " & vbCrLf & "                            AND hh_tipo_doc_fe = " & CLN__STD.CStrSQL(aRow(i).Item("hh_tipo_doc_fe")) & vbCrLf & "                            AND " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_ini_val"))) & " = hh_dt_ini_val " & vbCrLf & "                            AND " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_fine_val"))) & " = hh_dt_fine_val ").Length > 1 Then
                            ' Counts rows with a different xx_progr and the same business type,
                            ' bolla/fattura type, e-invoice type and exact dates.
                            ThrowRemoteEvent(New NTSEventArgs("", "Combinazione già utilizzata")) : Return False
                        End If

                        ' The filter leaves out the e-invoice type, so a business
                        ' type/bolla/fattura pair may have only one valid row at any date, ends
                        ' included. For example, an existing row from 01/01/2021 to 31/12/2099 and
                        ' a new one from 01/01/2019 to 31/12/2020 do not clash: neither end of the
                        ' new row falls inside the existing range, and the new row does not
                        ' enclose it.
                        If Me.dsShared.Tables(nomeTabella).Select(" " & vbCrLf & "                            xx_progr <> " & CLN__STD.NTSCInt(aRow(i).Item("xx_progr")).ToString & " " & vbCrLf & "                            AND hh_tipork = " & CLN__STD.CStrSQL(aRow(i).Item("hh_tipork")) & " " & vbCrLf & "                            AND hh_tipobf = " & CLN__STD.NTSCInt(aRow(i).Item("hh_tipobf")).ToString & " " & vbCrLf & "                            AND (( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_ini_val"))) & " >= hh_dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_ini_val"))) & " <= hh_dt_fine_val) or" & vbCrLf & "                                ( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_fine_val"))) & " >= hh_dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_fine_val"))) & " <= hh_dt_fine_val) or" & vbCrLf & "                                ( " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_ini_val"))) & " <= hh_dt_ini_val and  " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(aRow(i).Item("hh_dt_fine_val"))) & " >= hh_dt_fine_val))").Length > 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Esiste già una combinazione 'Tipo documento Business/Tipo bolla/fattura' valido nel periodo indicato")) : Return False
                        End If
                        ' The checks above replace the common key test.
                        qry = "1 = 0"

                    ' Same code-and-description pattern, with codice_tiprit and TipoRitenuta.
                    Case TabellaInMap.TipoRitenuta
                        'obbligatorietà codice
                        strCodice = CLN__STD.NTSCStr(aRow(i).Item("codice_tiprit"))
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio")) : Return False
                        End If

                        'obbligatorietà descrizione
                        If aRow(i).Item("TipoRitenuta") Is Nothing Or CLN__STD.NTSCStr(aRow(i).Item("TipoRitenuta")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo ritenuta' è obbligatorio")) : Return False
                        End If

                        qry = "codice_tiprit = " & CLN__STD.CStrSQL(strCodice)
                        strErr = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    ' Only the character itself is required, and it must be unique in the table.
                    Case TabellaInMap.Carattere
                        'obbligatorietà carattere
                        strCodice = CLN__STD.NTSCStr(aRow(i).Item("Carattere"))
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Carattere' è obbligatorio")) : Return False
                        End If

                        qry = "Carattere = " & CLN__STD.CStrSQL(strCodice)
                        strErr = "E' già presente una riga con il carattere " & strCodice & ", quindi non è possibile salvare il record."

                    ' Causale and e-invoice type are required, and Fatt_NC must be exactly F or N
                    ' after trimming. Lowercase letters are rejected.
                    Case TabellaInMap.TipiDocumentoPrimaNota
                        If CLN__STD.NTSCStr(aRow(i).Item("Causale")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Inserire un codice causale valido")) : Return False
                        End If

                        If CLN__STD.NTSCStr(aRow(i).Item("TipoDocumento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Inserire un codice tipo documento FE valido")) : Return False
                        End If

                        'obbligatorietà flag F/N
                        If CLN__STD.NTSCStr(aRow(i).Item("Fatt_NC")).Trim <> "F" And CLN__STD.NTSCStr(aRow(i).Item("Fatt_NC")).Trim <> "N" Then
                            ' Causale uniqueness is checked while editing by
                            ' BeforeColUpdate_causale, not here.
                            ThrowRemoteEvent(New NTSEventArgs("", "Nella colonna ""fattura nc"" sono accettati solo i caratteri: F o N")) : Return False
                        End If

                        'deve essere l'ultima controllo perchè blocca il flusso
                        qry = "1 = 0"

                    ' Anno, serie and the e-invoice type are required, and each company, year and
                    ' type may have one counter only.
                    Case TabellaInMap.ContatoriPrimaNota
                        If CLN__STD.NTSCStr(aRow(i).Item("anno")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Inserire l'anno")) : Return False
                        End If

                        If CLN__STD.NTSCStr(aRow(i).Item("serie")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Inserire la serie")) : Return False
                        End If

                        If CLN__STD.NTSCStr(aRow(i).Item("TipoDocumento2")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Inserire un codice tipo documento FE valido")) : Return False
                        End If

                        'COMBINAZIONE DIVERSI CONDIVISI
                        If Me.dsShared.Tables(nomeTabella).Select(" " & vbCrLf & "                            codditt = " & CLN__STD.CStrSQL(aRow(i).Item("codditt")) & " " & vbCrLf & "                            AND anno = " & CLN__STD.NTSCInt(aRow(i).Item("anno")).ToString & vbCrLf & "                            AND TipoDocumento2 = " & CLN__STD.CStrSQL(aRow(i).Item("TipoDocumento2"))).Length > 1 Then
                            ' The row itself matches its own filter, so a count above 1 means
                            ' another row already has the same company, year and type.
                            ThrowRemoteEvent(New NTSEventArgs("", "Il numeratore è gia utilizzato per anno/tipodocumento selezionati")) : Return False
                        End If

                        'deve essere l'ultima controllo perchè blocca il flusso
                        qry = "1 = 0"

                End Select

                'esiste solo un record per la chiave selezionata
                If Me.dsShared.Tables(nomeTabella.ToString).Select(qry).Length > 1 Then
                    ' The row being checked always matches its own key, so more than one match
                    ' means a duplicate. strErr holds the message set in the matching Case.
                    ThrowRemoteEvent(New NTSEventArgs("", strErr)) : Return False
                End If
            Next

            ' Reached only when every added or modified row has passed.
            Return True
        Catch ex As Exception
            ' After GestErr the function ends with no Return and so yields False. The Finally
            ' block still runs.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            'rilascio tutte le risorse prima possibile
            dt.Clear() : dt.Dispose()
            ' The Finally also runs on each early Return False, so these tables are always
            ' released.
            dtFepaPagaFp.Clear() : dtFepaPagaFp.Dispose()
            dtTable.Clear() : dtTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Saves one table, named as a TabellaInMap member, from the shared DataSet. New and changed
    ''' rows are checked first unless the call is a delete, and the change flag is cleared after a
    ''' successful save.
    ''' </summary>
    Public Overridable Function SalvaTabella(ByVal bDelete As Boolean, ByVal nomeTabella As String) As Boolean
        ' Enum.Parse runs outside the Try and is case-sensitive, so an unknown table name throws
        ' an ArgumentException to the caller.
        Dim enum_nomeTabella As TabellaInMap = CType([Enum].Parse(GetType(TabellaInMap), nomeTabella), TabellaInMap)

        Try
            'le DELETE entrano sensa bisogno id controllare perchè se non fisrt_delete
            'saranno vuote; inoltre il controllo della privacy 'blocca' una cancellazione
            'effettuata su una annata prededente (anche se non su quelle terminate)
            '
            If bDelete = False AndAlso TestPreSalvaTabella(enum_nomeTabella) = False Then Return False
            ' The whole shared DataSet is passed, together with the table to save and the current
            ' company.
            If oCldMapT.SalvaDati(dsShared, enum_nomeTabella, strDittaCorrente) = False Then Return False

            ' The flag is cleared for the whole entity, although only one table was saved.
            Me.bHasChanges = False

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Delegates to the data object; on an exception the function returns False by default.
    ''' </summary>
    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean
        Try
            ' bArcproc is passed on unchanged.
            Return oCldMapT.Test_TableExist(sTab, bArcproc)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' No Try here, so exceptions from the data object reach the caller.
    ''' </summary>
    Public Overridable Function GetData(ByVal tabella As String, ByRef drTable As DataTable) As Boolean
        Return oCldMapT.GetData(tabella, drTable)
    End Function
    ''' <summary>
    ''' Imports document-type combinations for the given date range after checking the company
    ''' parameter that sets their start of validity.
    ''' </summary>
    Public Overridable Function ImportTipiDoc(ByVal strDataIni As String, ByVal strDataFine As String) As Boolean
        Dim strErr As String = ""

        Try
            ' strErr receives the parameter value here, not an error text.
            If oCldMapT.GetParamDataIniImportConfigTipiDoc(strDittaCorrente, strErr) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", "Impossibile determinare il parametro 'Data inizio validità combinazione importate'")) : Return False
            Else
                ' A parameter that converts to 01/01/1900, the same date new rows get as their
                ' open start, is treated as not set.
                If CLN__STD.NTSCDate(strErr) = New Date(1900, 1, 1) Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Parametro 'Data inizio validità combinazione importate' non valido")) : Return False
                End If
            End If

            ' strErr still holds the parameter value and is passed to the data object with the
            ' date range.
            Return oCldMapT.ImportTipiDoc(strDittaCorrente, strDataIni, strDataFine, strErr)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Reverts one row, the nRow-th match of strFilter in the named table. DataRow.RejectChanges
    ''' restores its original values, and an Added row is removed from the table. Any exception,
    ''' such as nRow being out of range, is caught with no message and the function returns False.
    ''' </summary>
    Public Overridable Function RipristinaByTabName(ByVal nRow As Integer, ByVal strFilter As String, ByVal strTabName As String) As Boolean
        Try
            ' The row is picked by its position in the Select result, so nRow and strFilter must
            ' match how the caller listed the rows.
            dsShared.Tables(strTabName).Select(strFilter)(nRow).RejectChanges()
            ' The flag is cleared for the whole entity, even when other rows still have changes.
            Me.bHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Passes the causale codes to the business-file helper and returns its result; strErrore is
    ''' filled ByRef by the helper.
    ''' </summary>
    Public Overridable Function CreaMappaturaTipDocPrimaNota_BusinessFile(ByVal lstCodiciCausale As List(Of Short), ByRef strErrore As String) As Boolean
        Try
            ' If the helper could not be loaded, ObjBusf is Nothing, the call throws, GestErr
            ' reports it and the function returns False.
            Return ObjBusf.CreaMappaturaTipDocPrimaNota_BusinessFile(lstCodiciCausale, strErrore)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
End Class
