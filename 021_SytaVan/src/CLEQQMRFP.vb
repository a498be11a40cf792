' Backs an editor for registration models: one header table of models and three child grids
' (counterpart accounts, suppliers and VAT lines), all tied together by a model code. Data is
' loaded through the CLDQQMRFP data layer into a shared DataSet, and each table gets column
' defaults and ColumnChanging/ColumnChanged handlers. One generic handler pair per table skips
' writes that do not change a value, marks real edits, and uses reflection to dispatch to a
' per-column method named from a prefix plus the lowercase column name. Those per-column methods
' look up codes and fill the description columns prefixed xx_. Init must run first, because it
' wires the data layer, creates the business-file helper and reads the cost-accounting settings
' that the grids depend on.
#Region "Imports"

Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL

#End Region

''' <summary>
''' Entity for the registration-model screens; the state for the open model lives in the public
''' fields below and is shared by every handler in the class.
''' </summary>
Public Class CLEQQMRFP
    Inherits CLE__BASE

#Region " Dichiarazioni "

    ''' <summary>
    ''' Typed view of the inherited data-access object, assigned in Init from ocldBase, so both
    ''' names refer to the same instance.
    ''' </summary>
    Public oCldMrfp As CLDQQMRFP

    ''' <summary>
    ''' Business-file helper, created lazily by IstanziaObjInterfacciaBF; it stays Nothing until
    ''' creation and its Init both succeed.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set only when the helper library cannot be instantiated, which lets callers tell a missing
    ''' library apart from a helper whose Init failed.
    ''' </summary>
    Public bBusinessFileNonTrovato As Boolean = False
    Public bNewValutaz As Boolean = False
    Public bApriNuovoAnnullato As Boolean = False
    Public nStato As Integer = 0 'Stato della Primanota
    ''' <summary>
    ''' Code of the model being edited. It is the default for every codmodello column, fills blank
    ''' codmodello cells in child rows, and is compared with the number counter in SalvaModello;
    ''' ApriModelli, ApriGriglie and BeforeColUpdate_tb_codmodello update it.
    ''' </summary>
    Public intApriNuovoModello As Integer = 0
    ''' <summary>
    ''' These four names are used as keys into the shared DataSet and are also passed to the data
    ''' layer for loading, saving, deleting and duplicating, so both sides must use the same names.
    ''' </summary>
    Public strTabModelli As String = "LANBERIA_FEPA_ModelliRegistrazione"
    Public strTabContropartite As String = "LANBERIA_FEPA_MODELLI_CONTROP"
    Public strTabFornitori As String = "LANBERIA_FEPA_ModelliFornitori"
    Public strTabIva As String = "LANBERIA_FEPA_MODELLI_IVA"
    Public strNvafDatval As String = Now.ToShortDateString
    Public dttValu As System.Data.DataTable
    Public dsSharedCorpo As System.Data.DataSet
    Public nRigaIva As Integer = 0 'Memorizza l'ultima riga inserita in tabella iva
    ''' <summary>
    ''' Highest mc_riga seen in the counterpart grid; it works like nRigaIva, is seeded by
    ''' ApriGriglie and is raised by BeforeColUpdateContro.
    ''' </summary>
    Public nRigaContro As Integer = 0
    ''' <summary>
    ''' Highest mf_riga seen in the supplier grid; it is seeded by ApriGriglie and raised by
    ''' BeforeColUpdateFornitori.
    ''' </summary>
    Public nRigaForn As Integer = 0
    ''' <summary>
    ''' Result table for causal-code lookups. ApriGriglie and BeforeColUpdate_tb_causale both refill
    ''' it, and an empty table means the code was not found.
    ''' </summary>
    Public dttCauc As New DataTable
#End Region

    ''' <summary>
    ''' Set-up order matters: the base Init, then the data layer, then the business-file helper,
    ''' then the cost-accounting settings. Any failing step makes the whole call return False.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                    ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean

        ' The data-layer name is set before MyBase.Init runs. The cast on the next lines assumes
        ' ocldBase then holds a CLDQQMRFP.
        strNomeDal = "BDQQMRFP"
        ' The caller's filler arguments are not passed on; the base always gets False and empty
        ' strings here.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
        Me.oCldMrfp = Me.ocldBase
        Me.oCldMrfp.Init(Me.oApp)
        ' The helper has to exist before LeggiInfoCa runs, because LeggiInfoCa calls it through
        ' the field rather than through ObjBusf.
        If Not IstanziaObjInterfacciaBF() Then Return False
        If Not LeggiInfoCa() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Lazy accessor that creates the helper on first use and returns Nothing if creation fails.
    ''' The callers below dereference the result directly, so a failure there becomes an exception
    ''' handled by their own Try blocks.
    ''' </summary>
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF

        Get

            If Not IstanziaObjInterfacciaBF() Then
                Return Nothing
            End If

            Return ocleBusF

        End Get

    End Property

    ''' <summary>
    ''' Idempotent: once ocleBusF is set it returns True at once, and after a failure the next call
    ''' tries again from scratch.
    ''' </summary>
    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean

        Dim strtipoentita As String = ""
        Dim oggetto As Object = Nothing

        If ocleBusF IsNot Nothing Then
            Return True
        End If

        ' Removing the handler before adding it keeps a single subscription on the AppDomain
        ' resolve event however many times this runs, because RemoveHandler on a delegate that is
        ' not subscribed does nothing.
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

        ' The helper is created by name from the server and network folders, and the new instance
        ' comes back through the ByRef oggetto.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", oggetto, strtipoentita, False, "", "") Then
            bBusinessFileNonTrovato = True
            Return False
        End If

        ocleBusF = CType(oggetto, CLEHHBUSF)

        ' The same remove-then-add pattern keeps one subscription to the helper's RemoteEvent, so
        ' questions and errors it raises reach GestioneEccezioniBF exactly once.
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF

        If Not ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") Then
            ' On Init failure the event is unhooked and the instance dropped, so a
            ' half-initialised helper is never kept and a later call starts over.
            RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            ocleBusF = Nothing
            Return False
        End If

        ' Back-reference that gives the helper access to this entity once it is fully initialised.
        ocleBusF.Entity = Me

        Return True

    End Function

    ''' <summary>
    ''' Handles events raised by the business-file helper. Yes/no questions are answered here, one
    ''' event kind is silently absorbed, and every other event is passed on to this entity's own
    ''' listeners.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)

        Select Case e.TipoEvento

            Case "MSG_NOYES", "MSG_YESNO"

                ' Both question kinds use the box that defaults to Yes. The answer goes back to
                ' the helper through the ByRef e.RetValue as the text "YES" or "NO".
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = System.Windows.Forms.DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If

                Return

            ' This event kind is consumed here and never forwarded.
            Case "IstanziaIntegrBF|"

                Return

        End Select

        ' Any event kind not handled above is re-raised unchanged to whoever listens to this
        ' entity.
        ThrowRemoteEvent(e)

    End Sub

    ''' <summary>
    ''' Returns True only when the helper reports the business file as up to date. If an exception
    ''' is passed to GestErr, the function falls through and VB returns its default, False.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean

        Try
            If Not ObjBusf.IsBusinessFileAggiornato() Then Return False
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Reserves licence modules under the text of the calling form. Release_ModuliLicenza uses the
    ''' same text, so both must run while FormChiamante is the same form.
    ''' </summary>
    Public Overridable Function Init_ModuliLicenza() As Boolean

        Try
            If Not ObjBusf.ImpegnoModuliLicenzaUtente(ObjBusf.FormChiamante.Text) Then Return False
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Frees the reservation made by Init_ModuliLicenza; it returns False when an exception is
    ''' handled.
    ''' </summary>
    Public Overridable Function Release_ModuliLicenza() As Boolean

        Try
            Return ObjBusf.EliminaImpegnoModuliLicenzaUtente(ObjBusf.FormChiamante.Text)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Straight pass-through with no Try block, so helper exceptions reach the caller; the ByRef
    ''' release numbers are filled by the helper.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean

        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)

    End Function

    ''' <summary>
    ''' Pass-through with no Try block; the helper fills strNuovaVersioneDll and bEseguiRiavvio
    ''' through ByRef.
    ''' </summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean

        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)

    End Function

#Region " LeggiInfoCa "
    ''' <summary>
    ''' Filled by LeggiInfoCa. The value "CADC" switches counterpart loading and mc_contoana lookups
    ''' to the CA-DC chart of accounts.
    ''' </summary>
    Public strModuloCA_Attivo As String = ""
    ''' <summary>
    ''' CA-DC chart code for the current company; it is read only while strModuloCA_Attivo is
    ''' "CADC".
    ''' </summary>
    Public strPdcCADC As String = ""
    ''' <summary>
    ''' Reads which cost-accounting module is active and, for "CADC", the chart code of the current
    ''' company. Every failure shows the error text and returns False, which makes Init fail.
    ''' </summary>
    Public Overridable Function LeggiInfoCa() As Boolean
        Dim strErr As String = ""
        Try
            ''CA/DC
            strErr = ""
            ' Uses ocleBusF directly, so IstanziaObjInterfacciaBF must already have succeeded, as
            ' Init ensures.
            If Not Me.ocleBusF.FaepCADC_LeggiAbilitazioneCA(Me.strModuloCA_Attivo, strErr) Then
                oApp.MsgBoxErr(strErr)
                Return False
            End If
            If Me.strModuloCA_Attivo = "CADC" Then
                strErr = ""
                If Not Me.ocleBusF.FaepCADC_GetPdcCaDcDittaCorrente(Me.strDittaCorrente, Me.strPdcCADC, strErr) Then
                    oApp.MsgBoxErr(strErr)
                    Return False
                End If
                ' The lookup can succeed and still return no chart code; that case is also treated
                ' as an error, with a fixed message.
                If Me.strPdcCADC = "" Then
                    strErr = "Non è stato possibile rilevare il Piano dei conti CA-DC associato alla ditta corrente."
                    oApp.MsgBoxErr(strErr)
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
#End Region

#Region " Modelli Registrazione "

    ''' <summary>
    ''' Loads every model for the current company into dsOut, applies column defaults, makes dsOut
    ''' the shared DataSet and hooks the header-table handlers. Each call adds the handlers to the
    ''' models table it receives.
    ''' </summary>
    Public Overridable Function ApriModelli(ByVal bNewStato0 As Boolean, ByRef dsOut As System.Data.DataSet) As Boolean

        Dim bAperturaok As Boolean = True
        Try
            ' A load failure does not stop the rest: defaults and handlers are still applied, and
            ' False is returned at the end.
            If Not Me.oCldMrfp.ApriModelli(Me.strDittaCorrente, dsOut, strTabModelli) Then bAperturaok = False
            ' Defaults are set before intApriNuovoModello is updated below, so tb_codmodello
            ' defaults to the code held before this call (0 on the first open) and not to the
            ' first loaded code.
            SetDefaultValueModelli(dsOut)
            Me.dsShared = dsOut
            AddHandler Me.dsShared.Tables(strTabModelli).ColumnChanging, _
                AddressOf Me.BeforeColUpdate
            AddHandler Me.dsShared.Tables(strTabModelli).ColumnChanged, _
                AddressOf Me.AfterColUpdate

            'Eventuale bug se non vi sono records in tabella.
            If dsShared.Tables(strTabModelli).Rows.Count > 0 Then
                ' The first row, in the order the data layer returns rows, becomes the current
                ' model. For example, loaded codes 5 and 7 make intApriNuovoModello 5. With no
                ' rows the previous value is kept.
                intApriNuovoModello = CLN__STD.NTSCInt(dsShared.Tables(strTabModelli).Rows(0)("tb_codmodello"))
            End If
            ' Filling the table is not a user edit, so the dirty flag is cleared once loading is
            ' done.
            bHasChanges = False
            Return (bAperturaok)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Loads the three child grids for one model into dsOut, seeds their row counters from the
    ''' loaded data, sets defaults and hooks each grid's handlers. It always returns True unless an
    ''' exception is handled, in which case it returns False.
    ''' </summary>
    Public Overridable Function ApriGriglie(ByRef dsOut As System.Data.DataSet, ByVal pCodModello As Integer, _
                                            ByVal pCausale As Integer) As Boolean

        Dim bAperturaok As Boolean = True
        Try
            'CAUSALE
            Me.oCldMrfp.ValCodiceDb(pCausale.ToString, strDittaCorrente, "TABCAUC", "N", "", Me.dttCauc, "", "", "")


            ' Set before the defaults below, so new child rows default to pCodModello in their
            ' codmodello columns.
            intApriNuovoModello = pCodModello
            'Contropartite
            Me.oCldMrfp.ApriContropartite(Me.strDittaCorrente, dsOut, strTabContropartite, pCodModello, Me.strModuloCA_Attivo, Me.strPdcCADC)

            'Fornitori
            Me.oCldMrfp.ApriFornitori(Me.strDittaCorrente, dsOut, Me.strTabFornitori, pCodModello)

            'IVA
            Me.oCldMrfp.ApriIva(Me.strDittaCorrente, dsOut, strTabIva, pCodModello)

            Me.nRigaIva = 0
            Dim dRowsTrov() As DataRow
            ' A Nothing filter with a descending sort returns every row, highest row number first.
            ' For example, rows 1, 2 and 5 give nRigaIva 5, so the next unnumbered row edited gets
            ' 6.
            dRowsTrov = dsOut.Tables(strTabIva).Select(Nothing, "mi_riga DESC")
            ' A non-zero Length counts as True in VB; an empty grid leaves the counter at 0, so
            ' numbering starts at 1.
            If dRowsTrov.Length Then
                Me.nRigaIva = NTSCInt(dRowsTrov(0).Item("mi_riga"))
            End If

            Me.nRigaForn = 0
            dRowsTrov = dsOut.Tables(strTabFornitori).Select(Nothing, "mf_riga DESC")
            If dRowsTrov.Length Then
                Me.nRigaForn = NTSCInt(dRowsTrov(0).Item("mf_riga"))
            End If

            Me.nRigaContro = 0
            dRowsTrov = dsOut.Tables(strTabContropartite).Select(Nothing, "mc_riga DESC")
            If dRowsTrov.Length Then
                Me.nRigaContro = NTSCInt(dRowsTrov(0).Item("mc_riga"))
            End If

            ' Defaults come after intApriNuovoModello has been set, so the codmodello defaults
            ' point at the model just opened.
            SetDefaultContropartite(dsOut)
            SetDefaultFornitori(dsOut)
            SetDefaultIva(dsOut)

            Me.dsShared = dsOut
            'GLI EVENT HANDLER vanno inseriti DOPO L'ASSEGNAMENTO di dsShared
            AddHandler Me.dsShared.Tables(Me.strTabContropartite).ColumnChanging, _
                AddressOf Me.BeforeColUpdateContro
            AddHandler Me.dsShared.Tables(Me.strTabContropartite).ColumnChanged, _
                AddressOf Me.AfterColUpdateContro

            AddHandler Me.dsShared.Tables(Me.strTabIva).ColumnChanging, _
                AddressOf Me.BeforeColUpdateIva
            AddHandler Me.dsShared.Tables(Me.strTabIva).ColumnChanged, _
                AddressOf Me.AfterColUpdateIva

            AddHandler Me.dsShared.Tables(Me.strTabFornitori).ColumnChanging, _
                AddressOf Me.BeforeColUpdateFornitori
            AddHandler Me.dsShared.Tables(Me.strTabFornitori).ColumnChanged, _
                AddressOf Me.AfterColUpdateFornitori

            ' Loading the grids is not an edit, so the flag is cleared here.
            Me.bHasChanges = False
            Return (bAperturaok)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Reads the purchase-type table for the current company into dsOut; returns False when an
    ''' exception is handled.
    ''' </summary>
    Public Overridable Function GetTipacq(ByRef dsOut As System.Data.DataSet) As Boolean

        Try
            Return (Me.oCldMrfp.LeggiTabellaSemplice(Me.strDittaCorrente, "TABTACQ", dsOut))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Asks the data layer whether the supplier already has a default entry with an overlapping
    ''' validity period for this document type. pModello is ByRef, so the caller's variable holds
    ''' whatever value the data layer leaves in it.
    ''' </summary>
    Public Overridable Function CheckFornitoreDefaultPresente(ByVal pConto As Integer, ByRef pModello As Integer, _
                                                              ByVal pDataInizio As Date, ByVal pDataFine As Date, _
                                                              ByVal pTipodocumento As String) As Boolean

        Try
            Return (Me.oCldMrfp.CheckFornitoreDefaultPresente(Me.strDittaCorrente, pConto, pModello, pDataInizio, pDataFine, pTipodocumento))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' True when the model code already exists for the current company; it returns False when an
    ''' exception is handled.
    ''' </summary>
    Public Overridable Function CheckPresenzaModello(ByVal pCodModello As Integer) As Boolean

        Try
            Return (Me.oCldMrfp.CheckPresenzaModello(Me.strDittaCorrente, pCodModello))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Questa  function  torna true se il conto contro è di tipo CO con attributo gestioen portafoglio ad S
    ''' </summary>
    ''' <param name="pContoContro"></param>
    ''' <returns></returns>
    Public Overridable Function CheckContropartitaNonValida(ByVal pContoContro As Integer) As Boolean
        ' Pass-through to the data layer for the current company.
        Try
            Return (Me.oCldMrfp.CheckContropartitaNonValida(Me.strDittaCorrente, pContoContro))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' The new row takes the column DefaultValues, including tb_codmodello equal to
    ''' intApriNuovoModello and the operator and timestamp captured when the defaults were set.
    ''' </summary>
    Public Overridable Sub NuovoModello()

        Try
            Me.dsShared.Tables(Me.strTabModelli).Rows.Add(Me.dsShared.Tables(Me.strTabModelli).NewRow)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the models table. When bDelete is set the pre-save checks are skipped, then the model
    ''' number counter is moved forward if the current code has reached it.
    ''' </summary>
    Public Overridable Function SalvaModello(ByVal bDelete As Boolean) As Boolean

        Try
            ' The inherited TestPreSalva check must pass for ordinary saves; deletes skip it.
            If Not bDelete AndAlso Not TestPreSalva() Then
                Return False
            End If
            Dim bSalvataggioOK As Boolean
            bSalvataggioOK = Me.oCldMrfp.SalvaModello(Me.dsShared.Tables(Me.strTabModelli), Me.strTabModelli)
            If Not bSalvataggioOK Then Return False
            'Inserito il max di oCldMrfp.LegNuma alla data 18/04/2017
            Dim maxcodmodello As Integer = Me.ocldBase.LegNuma(Me.strDittaCorrente.ToString, "MF", " ", 0, True)
            If intApriNuovoModello > maxcodmodello - 1 Then
                Me.ocldBase.AggNuma(Me.strDittaCorrente, "MF", " ", 0, intApriNuovoModello, True, True, "", Nothing)
            End If
            ' At this point bSalvataggioOK is already known to be True, because a failed save
            ' returned above.
            If bSalvataggioOK Then
                Me.bHasChanges = False
            End If
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Saves the counterpart grid, then calls AcceptChanges so the saved rows count as unchanged
    ''' and are not sent again. It clears the single shared dirty flag, which also covers the other
    ''' tables.
    ''' </summary>
    Public Overridable Function SalvaContropartite() As Boolean

        Try
            Dim bSalvataggioOK As Boolean

            bSalvataggioOK = Me.oCldMrfp.SalvaContropartite(Me.dsShared.Tables(Me.strTabContropartite), Me.strTabContropartite)
            If bSalvataggioOK Then
                Me.dsShared.Tables(Me.strTabContropartite).AcceptChanges()
                Me.bHasChanges = False
            End If


            Return bSalvataggioOK
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Same save-then-AcceptChanges sequence as SalvaContropartite, for the VAT grid.
    ''' </summary>
    Public Overridable Function SalvaIva() As Boolean

        Try
            Dim bSalvataggioOK As Boolean

            bSalvataggioOK = Me.oCldMrfp.SalvaIva(Me.dsShared.Tables(Me.strTabIva), Me.strTabIva)
            If bSalvataggioOK Then
                Me.dsShared.Tables(Me.strTabIva).AcceptChanges()
                Me.bHasChanges = False
            End If


            Return bSalvataggioOK
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Same save-then-AcceptChanges sequence, for the supplier grid.
    ''' </summary>
    Public Overridable Function SalvaFornitori() As Boolean

        Try
            Dim bSalvataggioOK As Boolean

            bSalvataggioOK = Me.oCldMrfp.SalvaFornitori(Me.dsShared.Tables(Me.strTabFornitori), Me.strTabFornitori)
            If bSalvataggioOK Then
                Me.dsShared.Tables(Me.strTabFornitori).AcceptChanges()
                Me.bHasChanges = False
            End If


            Return bSalvataggioOK
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Deletes the supplier, VAT and counterpart rows of one model for the current company in the
    ''' database.
    ''' </summary>
    Public Overridable Function CancellaGriglie(ByVal pCodModello As Integer) As Boolean
        Try
            Return Me.oCldMrfp.CancellaGriglie(Me.strDittaCorrente, pCodModello, Me.strTabFornitori, Me.strTabIva, Me.strTabContropartite)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Copies a model and its three child grids from one code to another; the data layer receives
    ''' all four table names.
    ''' </summary>
    Public Overridable Function DuplicaModello(ByVal pCodModelloOrigine As Integer, ByVal pCodModelloDestinazione As Integer) As Boolean
        Try
            Return Me.oCldMrfp.DuplicaModello(Me.strDittaCorrente, pCodModelloOrigine, Me.strTabModelli, Me.strTabFornitori, Me.strTabIva, Me.strTabContropartite, pCodModelloDestinazione)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Has no body. BeforeColUpdate reaches it for tb_regauto, so only the generic checks apply; it
    ''' is Overridable, so a subclass can add logic.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_regauto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

    End Sub

    Public Overridable Sub BeforeColUpdate_tb_tipocontrop(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

    End Sub

    ''' <summary>
    ''' For counterpart type 3, automatic registration is forced to "N"; types 1 and 2 leave it as
    ''' it is. The write to tb_regauto goes back through the table's handlers.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_tipocontrop(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Select Case CLN__STD.NTSCInt(e.Row("tb_tipocontrop"))

                Case 1, 2

                Case 3

                    e.Row("tb_regauto") = "N"

            End Select

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs from BeforeColUpdate when the user types a model code. An existing code is rejected; a
    ''' new one becomes the current model and is pushed to the defaults and to every loaded child
    ''' row.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_codmodello(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            'Zoom di ricerca per accedere al modello esistente
            Dim intZoom As Integer = CLN__STD.NTSCInt(e.ProposedValue)
            ' When the typed code equals the current one, nothing is checked or propagated.
            If intApriNuovoModello <> intZoom Then
                ' The code already exists in the database, so the proposed value is put back to
                ' the current model code and a message is raised.
                If oCldMrfp.CheckPresenzaModello(strDittaCorrente, intZoom) Then
                    'Messaggio codice già assegnato
                    e.ProposedValue = Me.intApriNuovoModello
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice modello non valido, codice già assegnato.")))
                    Return
                Else
                    intApriNuovoModello = intZoom
                    ' New defaults mean rows added later in any of the four tables pick up the new
                    ' code.
                    dsShared.Tables(strTabModelli).Columns("tb_codmodello").DefaultValue = Me.intApriNuovoModello
                    dsShared.Tables(strTabIva).Columns("mi_codmodello").DefaultValue = Me.intApriNuovoModello
                    dsShared.Tables(strTabContropartite).Columns("mc_codmodello").DefaultValue = Me.intApriNuovoModello
                    dsShared.Tables(strTabFornitori).Columns("mf_codmodello").DefaultValue = Me.intApriNuovoModello

                    'Gestiamo gli aggiornamenti di codmodello nelle altre tabelle
                    For Each r As DataRow In dsShared.Tables(strTabIva).Rows
                        ' Each write goes through BeforeColUpdateIva. That handler skips its
                        ' fill-in block when the column is mi_codmodello, so no row number is
                        ' given here.
                        r("mi_codmodello") = Me.intApriNuovoModello
                    Next r
                    For Each r As DataRow In dsShared.Tables(strTabContropartite).Rows
                        ' In BeforeColUpdateContro only the codmodello fill is skipped for this
                        ' column, so a counterpart row with a blank mc_riga is also numbered
                        ' during this loop.
                        r("mc_codmodello") = Me.intApriNuovoModello
                    Next r
                    For Each r As DataRow In dsShared.Tables(strTabFornitori).Rows
                        r("mf_codmodello") = Me.intApriNuovoModello
                    Next r

                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checks a proposed causal code against the causal table. An unknown code restores the stored
    ''' value with a message; a known code fills xx_causale with the description.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            Dim strDescr As String = ""
            e.Row("xx_causale") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUC", "N", strDescr, Me.dttCauc, "", "", "")
            ' dttCauc is refilled by the lookup above, so zero rows means the proposed code is
            ' unknown.
            If Me.dttCauc.Rows.Count = 0 Then
                ' Putting back the row's stored value cancels the change, because ColumnChanging
                ' commits e.ProposedValue.
                e.ProposedValue = e.Row("tb_causale")
                e.Row("xx_causale") = ""
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice causale non valido")))
                Return
            End If
            e.Row("xx_causale") = strDescr
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Before the document type changes, every supplier flagged as default in the loaded grid is
    ''' checked for an overlapping default on another model with the proposed type. Any hit blocks
    ''' the change and lists the conflicts.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_tipodocumento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttTipodoc As New DataTable
            Dim nNewModello As Integer = 0
            e.Row("xx_tipork") = ""
            'Andiamo a controllare che in nessun modello, a eccezione di quello corrente, non ci sia un fornitore di default
            'col tipodocumento e la data di inizio validità sovrapposta e il check di default viene inserito.
            'Si cerca un fornitore default di ogni modello, se esiste si fa controllo filtrando per tipodocumento.

            Dim drArr() As DataRow = dsShared.Tables(strTabFornitori).Select("mf_default='S'")
            ' Without default suppliers the check is skipped and only the description lookup runs.
            If drArr.Length Then
                For Each dr As DataRow In drArr
                    nNewModello = CLN__STD.NTSCInt(dr("mf_codmodello"))
                    ' Each conflicting supplier adds a line with its account and the model value
                    ' left by the check. For example, two default suppliers with one clash give a
                    ' single listed line.
                    If CheckFornitoreDefaultPresente(CLN__STD.NTSCInt(dr("mf_codconto")), nNewModello, CLN__STD.NTSCDate(dr("mf_dtinival")), CLN__STD.NTSCDate(dr("mf_dtfinval")), e.ProposedValue.ToString) Then
                        strDescr &= "Fornitore Conto: " & CLN__STD.NTSCInt(dr("mf_codconto")).ToString & " - Modello: " & nNewModello.ToString & vbNewLine
                    End If
                Next
                ' Any listed conflict restores the old document type and sends the whole list as
                ' one message.
                If strDescr.Trim <> "" Then
                    'Ci sono fornitori col check default con data validità sovrapposte
                    strDescr = "Impossibile modificare il tipo documento! Esistono modelli con lo stesso fornitore, " & _
                    "date di validità sovrapposte e flag default valorizzato" & vbNewLine & strDescr
                    e.ProposedValue = e.Row("tb_tipodocumento")
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, strDescr)))
                    Return
                End If
            End If


            ' The description is written only when the lookup succeeds; it is read from the first
            ' row returned.
            If oCldMrfp.GetTipodocumento(Me.strDittaCorrente, CLN__STD.NTSCStr(e.ProposedValue), dttTipodoc) Then
                e.Row("xx_tipork") = CLN__STD.NTSCStr(dttTipodoc.Rows(0)("descrizione"))
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub
#End Region

#Region " Fornitori "

    ''' <summary>
    ''' Runs after each supplier-grid change. If the Before handler left a "COLUMN;" token, meaning
    ''' the value did not change, that token is removed and nothing else happens. Otherwise the edit
    ''' is marked, a GRIAGG event with "table§column" is raised, and the matching
    ''' AfterColUpdateFornitori_ method is called. For example, writing "N" over "N" in mf_default
    ''' adds and then removes "MF_DEFAULT;" with no GRIAGG.
    ''' </summary>
    Public Overridable Sub AfterColUpdateFornitori(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                Me.bHasChanges = True
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit() : e.Row.EndEdit()
                ' The method name uses the lowercase column name, and GetMethod matches names
                ' case-sensitively and only public members, so per-column hooks must be Public
                ' with names in that exact form.
                Dim strMethod As String = "AfterColUpdateFornitori_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs before each supplier-grid change. On the first edit of any other column, a row with no
    ''' model code or row number gets them. Then it either records an unchanged value for the After
    ''' handler or validates the value and calls the matching BeforeColUpdateFornitori_ method.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try

            If Not e.Column.ColumnName = "mf_codmodello" And Not e.Column.ColumnName = "mf_riga" Then
                ' A model code of "0" or blank counts as not yet set and is replaced with the
                ' current model.
                If e.Row("mf_codmodello").ToString = "0" Or Trim(e.Row("mf_codmodello").ToString) = "" Then
                    e.Row("mf_codmodello") = Me.intApriNuovoModello
                End If
                If e.Row("mf_riga").ToString = "0" Or Trim(e.Row("mf_riga").ToString) = "" Then
                    'Aggiornamento nRigaForn e inserimento numero riga corrente 
                    nRigaForn += 1
                    e.Row("mf_riga") = nRigaForn
                End If
            End If
            ' Values are compared as strings. An equal value adds a token that the After handler
            ' uses to skip change marking.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Else
                ' A failed cell check throws, which goes to the Catch below and skips the
                ' per-column method.
                If Not CLN__STD.CheckCellaShort(e, strErr) Then
                    Throw New NTSException(strErr)
                End If
                Dim strMethod As String = "BeforeColUpdateFornitori_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' A zero account clears the description. An account not found in the registry is reset to 0,
    ''' which goes back through the handlers, and a message follows; a found account fills xx_conto.
    ''' </summary>
    Public Overridable Sub AfterColUpdateFornitori_mf_codconto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto") = ""
            Else
                Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAF", "N", strDescr, dttData, "", "", "")
                If dttData.Rows.Count = 0 Then
                    e.Row("mf_codconto") = 0
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice Fornitore non valido")))
                Else
                    e.Row("xx_conto") = strDescr
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Turning the default flag on requires a supplier account first. It is then refused if the
    ''' same supplier already has an overlapping default on another model with this model's document
    ''' type.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori_mf_default(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim intCodModello As Integer = 0
            If CLN__STD.NTSCInt(e.Row("mf_codconto")) = 0 And e.ProposedValue.ToString = "S" Then
                e.ProposedValue = "N"
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Valorizzare prima il fornitore")))
            Else
                If e.ProposedValue.ToString = "S" Then
                    intCodModello = CLN__STD.NTSCInt(e.Row("mf_codmodello"))
                    ' Takes the document type from the first loaded model row with the row's model
                    ' code, so that model must be present in the models table.
                    Dim strTipoDoc As String = dsShared.Tables(strTabModelli).Select("tb_codmodello=" & intCodModello.ToString)(0)("tb_tipodocumento").ToString

                    If Me.oCldMrfp.CheckFornitoreDefaultPresente(Me.strDittaCorrente, CLN__STD.NTSCInt(e.Row("mf_codconto")), intCodModello, _
                                                                 CLN__STD.NTSCDate(e.Row("mf_dtinival")), CLN__STD.NTSCDate(e.Row("mf_dtfinval")), strTipoDoc) Then
                        e.ProposedValue = "N"
                        ThrowRemoteEvent(New NTSEventArgs("", "Impossibile impostare questo fornitore col check di default perchè ha già un default sul modello : " & intCodModello))
                    End If
                End If

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' An unknown account quietly restores the stored value and clears the description; the After
    ''' handler then runs with the restored value.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori_mf_codconto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)


        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAF", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mf_codconto")
                e.Row("xx_conto") = ""
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

#End Region

#Region " IVA "

    ''' <summary>
    ''' Same token and dispatch protocol as AfterColUpdateFornitori, for the VAT grid and its
    ''' AfterColUpdateIva_ methods.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                Me.bHasChanges = True
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit() : e.Row.EndEdit()
                Dim strMethod As String = "AfterColUpdateIva_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same as BeforeColUpdateFornitori for the VAT grid. Edits to mi_codmodello or mi_riga skip
    ''' the fill-in of model code and row number.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try

            If Not e.Column.ColumnName = "mi_codmodello" And Not e.Column.ColumnName = "mi_riga" Then
                If e.Row("mi_codmodello").ToString = "0" Or Trim(e.Row("mi_codmodello").ToString) = "" Then
                    e.Row("mi_codmodello") = Me.intApriNuovoModello
                End If
                If e.Row("mi_riga").ToString = "0" Or Trim(e.Row("mi_riga").ToString) = "" Then
                    'Aggiornamento nRigaIva e inserimento numero riga corrente 
                    nRigaIva += 1
                    e.Row("mi_riga") = nRigaIva
                End If
            End If
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Else
                If Not CLN__STD.CheckCellaShort(e, strErr) Then
                    Throw New NTSException(strErr)
                End If
                Dim strMethod As String = "BeforeColUpdateIva_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' An unknown VAT code restores the stored value, clears the description and rate, and raises a
    ''' message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva_mi_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "tabciva", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mi_codiva")
                e.Row("xx_desciva") = ""
                e.Row("mi_aliqiva") = 0
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice IVA non corretto")))
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the fields that depend on the VAT code. Description and rate are cleared first,
    ''' then filled from the VAT table, along with the purchase type and, for some values, the flag
    ''' copied into mi_flcee.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva_mi_codiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable
            'Imposto campi di default nella riga della maschera Iva (la 1)
            e.Row("xx_desciva") = ""
            e.Row("mi_aliqiva") = 0

            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCIVA", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                e.Row("mi_codiva") = 0
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice IVA non corretto")))
            Else
                e.Row("xx_desciva") = strDescr
                e.Row("mi_aliqiva") = dttData.Rows(0)("tb_aliq")
                e.Row("mi_tipacq") = dttData.Rows(0)("tb_tipacq")
                ' A single space from the VAT table means no purchase type, so it becomes "N",
                ' matching the column default.
                If e.Row("mi_tipacq").ToString = " " Then
                    e.Row("mi_tipacq") = "N"
                End If
                ' Only "M" or "S" (in either case) are copied into mi_flcee; any other value
                ' leaves the current content.
                If CLN__STD.NTSCStr(dttData.Rows(0)("tb_rilanacq")).ToString.ToUpper = "M" Or CLN__STD.NTSCStr(dttData.Rows(0)("tb_rilanacq")).ToString.ToUpper = "S" Then
                    e.Row("mi_flcee") = dttData.Rows(0)("tb_rilanacq")
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' An empty nature is stored as a single space, matching the column default, and blank values
    ''' clear the description without any lookup.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva_mi_natura(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dttNatura As New System.Data.DataTable

            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If
            If e.ProposedValue.ToString.Trim = "" Then
                e.Row("xx_natura") = ""
                Exit Sub
            End If
            oCldMrfp.GetNatura(strDittaCorrente, dttNatura, e.ProposedValue.ToString)
            If dttNatura.Rows.Count = 0 Then
                ' An unknown nature code restores the stored value and raises a message.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice natura non corretto")))
            Else

                e.Row("xx_natura") = CLN__STD.NTSCStr(dttNatura.Rows(0)("descrizione"))
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the nature description from the value just stored; when the lookup finds nothing,
    ''' the description stays empty.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva_mi_natura(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim dttNatura As New DataTable
            oCldMrfp.GetNatura(strDittaCorrente, dttNatura, e.ProposedValue.ToString)
            e.Row("xx_natura") = ""
            If dttNatura.Rows.Count Then
                e.Row("xx_natura") = CLN__STD.NTSCStr(dttNatura.Rows(0)("descrizione"))
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " CONTROPARTITE"

    ''' <summary>
    ''' Same token and dispatch protocol as AfterColUpdateFornitori, for the counterpart grid and
    ''' its AfterColUpdateContro_ methods.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else

                Me.bHasChanges = True
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit() : e.Row.EndEdit()
                Dim strMethod As String = "AfterColUpdateContro_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same as the supplier handler, except that model code and row number are checked separately.
    ''' Editing mc_codmodello can still number a blank row, and editing mc_riga can still fill a
    ''' blank model code.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateContro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Try

            If Not e.Column.ColumnName = "mc_codmodello" Then
                If e.Row("mc_codmodello").ToString = "0" Or Trim(e.Row("mc_codmodello").ToString) = "" Then
                    e.Row("mc_codmodello") = Me.intApriNuovoModello
                End If
            End If
            If Not e.Column.ColumnName = "mc_riga" Then
                If e.Row("mc_riga").ToString = "0" Or Trim(e.Row("mc_riga").ToString) = "" Then
                    'Aggiornamento nRigaContro e inserimento numero riga corrente 
                    nRigaContro += 1
                    e.Row("mc_riga") = nRigaContro
                End If
            End If

            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Else
                If Not CLN__STD.CheckCellaShort(e, strErr) Then
                    Throw New NTSException(strErr)
                End If
                Dim strMethod As String = "BeforeColUpdateContro_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' An unknown counterpart account restores the stored value, clears its description and raises
    ''' a message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateContro_mc_codcontocontr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAS", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mc_codcontocontr")
                e.Row("xx_descontrop") = ""
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice contropartita non valido")))
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' An empty family code clears the description. An unknown code is reset to empty with a
    ''' message, and the description is then set from whatever the lookup returned.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcfam(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            If CLN__STD.NTSCStr(e.ProposedValue.ToString) = "" Then
                e.Row("xx_descfam") = ""
            Else
                Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCFAM", "S", strDescr, dttData, "", "", "")
                If dttData.Rows.Count = 0 Then
                    e.Row("mc_codcfam") = ""
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice Famiglia non valido")))
                End If
                e.Row("xx_descfam") = strDescr
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' A zero cost centre clears the description. An unknown one is reset to 0 and the description
    ''' takes the lookup result.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcena(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descena") = ""
            Else
                Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCENA", "N", strDescr, dttData, "", "", "")
                If dttData.Rows.Count = 0 Then
                    e.Row("mc_codcena") = 0
                    If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice Centro non valido")))
                    End If
                End If
                e.Row("xx_descena") = strDescr
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' The description is cleared first. A code not found is reset to 0, with a message only if a
    ''' non-zero code was entered.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_commessa(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim dttData As New DataTable
            Dim strDescr As String = ""

            e.Row("xx_commessa") = ""

            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice commessa non valido")))
                End If
                e.Row("mc_commessa") = 0
                e.Row("xx_commessa") = ""
            Else
                e.Row("xx_commessa") = strDescr
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' The analytic account is looked up in the CA-DC chart when that module is active, where the
    ''' description comes from ac_descr1; otherwise it is looked up in the analytic account
    ''' registry. Not found resets it to 0, with a message for non-zero codes.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_contoana(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim dttData As New DataTable
            Dim strDescr As String = ""
            e.Row("xx_contoana") = ""

            If Me.strModuloCA_Attivo = "CADC" Then
                If oCldMrfp.FaepCADC_GetAnagContoCaDc(strDittaCorrente, strPdcCADC, CLN__STD.NTSCInt(e.ProposedValue), dttData) Then
                    If Not dttData Is Nothing AndAlso dttData.Rows.Count > 0 Then
                        strDescr = CLN__STD.NTSCStr(dttData.Rows(0)("ac_descr1"))
                    End If
                End If
            Else
                Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGCA", "N", strDescr, dttData, "", "", "")
            End If

            ' The Nothing test covers the CA-DC branch, where the result table is used only after
            ' that lookup reports success.
            If dttData Is Nothing OrElse dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice conto non valido")))
                End If
                e.Row("mc_contoana") = 0
                e.Row("xx_contoana") = ""
            Else
                e.Row("xx_contoana") = strDescr
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Zero clears the description. An unknown account is reset to 0 with a message, and a known
    ''' one fills xx_descontrop.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcontocontr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descontrop") = ""
            Else
                Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAS", "N", strDescr, dttData, "", "", "")
                If dttData.Rows.Count = 0 Then
                    e.Row("mc_codcontocontr") = 0
                    If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 127989227666562500, "Codice contropartita non valido")))
                    End If
                Else
                    e.Row("xx_descontrop") = strDescr
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' This lookup gets an empty company code rather than strDittaCorrente. Not found resets the
    ''' code to 0, and the description always ends up as the lookup result.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_cacodcaca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            e.Row("xx_cadesccaca") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, "", "TABCACA", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Causale CA non valida"))
                End If
                e.Row("mc_cacodcaca") = 0
                e.Row("xx_cadesccaca") = ""
            End If
            ' Runs in both branches, so the description field ends up holding whatever the lookup
            ' put in strDescr.
            e.Row("xx_cadesccaca") = strDescr

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the division code: clear the description, look up the code, reset to 0 when
    ''' not found, then store the looked-up description.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_cacoddivi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            e.Row("xx_cadescdivi") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABDIVI", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Codice Divisione non valido"))
                End If
                e.Row("mc_cacoddivi") = 0
                e.Row("xx_cadescdivi") = ""
            End If
            e.Row("xx_cadescdivi") = strDescr

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the plant code.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_cacodstab(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            e.Row("xx_cadescstab") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABSTAB", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Codice Stabilimanto non valido"))
                End If
                e.Row("mc_cacodstab") = 0
                e.Row("xx_cadescstab") = ""
            End If
            e.Row("xx_cadescstab") = strDescr

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Article codes are strings, so the empty check is done on text and a reset value is an empty
    ''' string rather than 0.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_cacodart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable

            e.Row("xx_cadescart") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTICO", "S", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCStr(e.ProposedValue) <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Codice Articolo non valido"))
                End If
                e.Row("mc_cacodart") = ""
                e.Row("xx_cadescart") = ""
            End If
            e.Row("xx_cadescart") = strDescr

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the customer/supplier code, looked up in the customer/supplier registry.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_cacodcli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            Dim strDescr As String = ""
            Dim dttData As New DataTable
            e.Row("xx_cadesccli") = ""
            Me.oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strDescr, dttData, "", "", "")
            If dttData.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Codice Cli/For non valido"))
                End If
                e.Row("mc_cacodcli") = 0
                e.Row("xx_cadesccli") = ""
            End If
            e.Row("xx_cadesccli") = strDescr

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region " BASE "

    ''' <summary>
    ''' Has no body; AfterColUpdate finds it for tb_descrmodello, so that column gets only the
    ''' generic change marking.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_descrmodello(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

    End Sub

    ''' <summary>
    ''' Header-table version of the After handler: the same token check, change marking, GRIAGG
    ''' event and dispatch to AfterColUpdate_ methods.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                Me.bHasChanges = True
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit() : e.Row.EndEdit()
                Dim strMethod As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Header-table version of the Before handler. It has no model-code or row-number fill-in; it
    ''' records unchanged values or validates and dispatches to BeforeColUpdate_ methods.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErr As String = ""
        Try
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, _
                                               e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Else
                If Not CLN__STD.CheckCellaShort(e, strErr) Then
                    Throw New NTSException(strErr)
                End If
                Dim strMethod As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
                Dim meth As MethodInfo
                meth = Me.GetType.GetMethod(strMethod)
                If Not meth Is Nothing Then
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try



    End Sub


    ''' <summary>
    ''' Undoes the pending changes of the nRow-th row matching strFilter. An index outside the
    ''' filtered rows is handled by GestErr and the function returns False.
    ''' </summary>
    Public Overridable Function RipristinaModello(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            Me.dsShared.Tables(Me.strTabModelli).Select(strFilter)(nRow).RejectChanges()
            Me.bHasChanges = False
            Return (True)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Collects the added and modified model rows; it returns False only when an exception is
    ''' handled.
    ''' </summary>
    Public Overridable Function TestPreSalvaModello() As Boolean
        Try
            Dim drArr() As DataRow = dsShared.Tables(strTabModelli).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            Dim i As Integer

            For i = 0 To drArr.Length - 1

            Next

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets the values new model rows receive. It runs during ApriModelli, so tb_codmodello takes
    ''' intApriNuovoModello as it stands at that moment.
    ''' </summary>
    Public Overridable Sub SetDefaultValueModelli(ByRef ds As System.Data.DataSet)

        Try
            Dim dtt As DataTable = ds.Tables(strTabModelli)
            dtt.Columns("codditt").DefaultValue = strDittaCorrente
            dtt.Columns("tb_codmodello").DefaultValue = Me.intApriNuovoModello
            dtt.Columns("tb_descrmodello").DefaultValue = ""
            dtt.Columns("tb_nota").DefaultValue = ""
            dtt.Columns("tb_causale").DefaultValue = 0
            dtt.Columns("tb_tipodocumento").DefaultValue = " "
            dtt.Columns("tb_regauto").DefaultValue = "N"
            ' Operator and timestamps are evaluated once, here, and stored as fixed defaults. A
            ' row added an hour after opening still gets the time of opening.
            dtt.Columns("tb_operat").DefaultValue = Me.oApp.User.Nome
            dtt.Columns("tb_ultagg").DefaultValue = Now.ToString
            dtt.Columns("tb_dtinival").DefaultValue = CLN__STD.NTSCDate(Now).ToShortDateString
            ' The end of validity defaults to a fixed far-future date, so new models have no
            ' practical expiry.
            dtt.Columns("tb_dtfinval").DefaultValue = CLN__STD.IntSetDate("31/12/2099")
            dtt.Columns("tb_tipocontrop").DefaultValue = 1
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' VAT-line defaults; "N" for mi_tipacq and a single space for mi_natura match what the VAT
    ''' handlers store for empty values.
    ''' </summary>
    Public Overridable Sub SetDefaultIva(ByRef ds As System.Data.DataSet)

        Try
            Dim dtt As DataTable = ds.Tables(strTabIva)
            dtt.Columns("codditt").DefaultValue = strDittaCorrente
            dtt.Columns("mi_codmodello").DefaultValue = Me.intApriNuovoModello
            dtt.Columns("mi_codiva").DefaultValue = 0
            dtt.Columns("mi_aliqiva").DefaultValue = 0
            dtt.Columns("mi_tipacq").DefaultValue = "N"
            dtt.Columns("xx_desciva").DefaultValue = ""
            dtt.Columns("mi_flcee").DefaultValue = ""
            dtt.Columns("mi_natura").DefaultValue = " "
            dtt.Columns("xx_natura").DefaultValue = ""
            dtt.Columns("mi_rifnormativo").DefaultValue = " "
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart defaults: numeric codes start at 0 and the string codes (family, article) and
    ''' all descriptions start empty, which the After handlers treat as "nothing entered".
    ''' </summary>
    Public Overridable Sub SetDefaultContropartite(ByRef ds As System.Data.DataSet)

        Try
            Dim dtt As DataTable = ds.Tables(strTabContropartite)
            dtt.Columns("codditt").DefaultValue = strDittaCorrente
            dtt.Columns("mc_codmodello").DefaultValue = Me.intApriNuovoModello
            dtt.Columns("mc_codcontocontr").DefaultValue = 0
            dtt.Columns("mc_percentuale").DefaultValue = 0
            dtt.Columns("xx_descontrop").DefaultValue = ""
            dtt.Columns("mc_codcena").DefaultValue = 0
            dtt.Columns("xx_descena").DefaultValue = ""
            dtt.Columns("mc_codcfam").DefaultValue = ""
            dtt.Columns("xx_descfam").DefaultValue = ""
            dtt.Columns("mc_contoana").DefaultValue = 0
            dtt.Columns("xx_contoana").DefaultValue = ""
            dtt.Columns("mc_commessa").DefaultValue = 0
            dtt.Columns("xx_commessa").DefaultValue = ""

            dtt.Columns("mc_cacodcaca").DefaultValue = 0
            dtt.Columns("xx_cadesccaca").DefaultValue = ""
            dtt.Columns("mc_cacoddivi").DefaultValue = 0
            dtt.Columns("xx_cadescdivi").DefaultValue = ""
            dtt.Columns("mc_cacodstab").DefaultValue = 0
            dtt.Columns("xx_cadescstab").DefaultValue = ""
            dtt.Columns("mc_cacodart").DefaultValue = ""
            dtt.Columns("xx_cadescart").DefaultValue = ""
            dtt.Columns("mc_cacodcli").DefaultValue = 0
            dtt.Columns("xx_cadesccli").DefaultValue = ""
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Supplier defaults. The validity period runs from today to the far-future date, and
    ''' mf_default starts at "N", so a supplier becomes default only through
    ''' BeforeColUpdateFornitori_mf_default.
    ''' </summary>
    Public Overridable Sub SetDefaultFornitori(ByRef ds As System.Data.DataSet)

        Try
            Dim dtt As DataTable = ds.Tables(strTabFornitori)
            dtt.Columns("codditt").DefaultValue = strDittaCorrente
            dtt.Columns("mf_codmodello").DefaultValue = Me.intApriNuovoModello
            dtt.Columns("mf_codconto").DefaultValue = 0
            dtt.Columns("mf_dtinival").DefaultValue = CLN__STD.NTSCDate(Now).ToShortDateString
            dtt.Columns("mf_dtfinval").DefaultValue = CLN__STD.IntSetDate("31/12/2099")
            dtt.Columns("mf_default").DefaultValue = "N"
            dtt.Columns("xx_conto").DefaultValue = ""
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

#End Region

End Class
