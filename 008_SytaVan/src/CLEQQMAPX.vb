Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' Business entity for XML mapping rules: a head table of rules and a detail table of parameters,
''' validated against the XML sections before saving.
''' </summary>
Public Class CLEQQMAPX
    Inherits CLE__BASE

#Region " Dichiarazioni "

    Public oCldMapX As CLDQQMAPX

    Public ocleBusF As CLEHHBUSF = Nothing 'ver. 1.1.2

    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

#End Region 'Dichiarazioni

#Region " Proprieta' "

    ''' <summary>
    ''' This detail table name must be set before ApriRegole, which uses it to read the structure,
    ''' the defaults and the handlers.
    ''' </summary>
    Private str_nome_tabella_righe As String

    Public Overridable ReadOnly Property NomeTabellaPrincipale() As String
        Get
            Return strNomeTabella
        End Get
    End Property

    Public Overridable Property NomeTabellaRighe() As String
        Get
            Return str_nome_tabella_righe
        End Get
        Set(ByVal Value As String)
            str_nome_tabella_righe = Value
        End Set
    End Property


#End Region 'Proprieta'

#Region " Init "

    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Funzione di inzializzazione
    ''' Quello che segue e' il codice minimo indispensabile da scrivere 
    ''' per l'utilizzo della classe. Se fosse necessaria una inizializzazione
    ''' particolare della classe, scrivere il codice immediatamente dopo il blocco try/catch
    ''' in modo da avere a disposizione tutti gli oggetti necessari.
    ''' </summary>
    ''' <param name="App">Riferimento alla classe CLE__APP</param>
    ''' <param name="oScriptEngine">Riferimento alla classe INT__SCRIPT</param>
    ''' <param name="strTabella">Nome della tabella di riferimento dell'entity</param>
    ''' <param name="oCleLbmenu">Usato solo per il vecchio framework (obsoleto)</param>
    ''' --------------------------------------------------------------------------------------------
    Public Overrides Function Init(ByRef App As CLE__APP _
                                , ByRef oScriptEngine As INT__SCRIPT _
                                , ByRef oCleLbmenu As Object _
                                , ByVal strTabella As String _
                                , ByVal bFiller1 As Boolean _
                                , ByVal strFiller1 As String _
                                , ByVal strFiller2 As String) As Boolean
        Try

            ' Only the base default DAL name is replaced, and this happens before MyBase.Init. A
            ' name already set by a derived class is kept.
            If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDQQMAPX"

            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")

            ' The base DAL object is used as CLDQQMAPX. If it is another type, the conversion
            ' fails and Init returns False through the catch.
            oCldMapX = Me.ocldBase
            oCldMapX.Init(Me.oApp)

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        ' Return Nothing in a Boolean function yields False.
        Return Nothing
    End Function

#End Region 'Init

#Region " Funzioni "

    'CLE Busness File - ver. 1.1.7
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            ' Any failure, including an exception while creating the business-file object, gives
            ' False.
            If (Me.ObjBusf.IsBusinessFileAggiornato() = False) Then Return False
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    'CLE Busness File - ver. 1.1.5
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    'CLE Busness File - ver. 1.1.6
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String,
                                                    ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    'CLE Busness File - ver. 1.1.2
    Public Overridable ReadOnly Property ObjBusf As CLEHHBUSF
        Get
            ' Every read of ObjBusf runs IstanziaObjBusf, which creates and initialises a new
            ' CLEHHBUSF. IstanziaObjBusf never returns False; failures throw.
            If (Me.IstanziaObjBusf() = False) Then Return Nothing
            Return ocleBusF
        End Get
    End Property
    Public Overridable Function IstanziaObjBusf() As Boolean
        Dim strerrore As String = ""
        Dim ocleh As Object = Nothing

        'ver. 1.1.2 - istanzio l'oggetto
        If (Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", ocleh, strerrore)) Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strerrore & "|"))
        End If
        Me.ocleBusF = CType(ocleh, CLEHHBUSF)

        ' Removing first keeps at most one subscription of this handler on the object.
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        Me.ocleBusF.Init(Me.oApp, Me.oScript, Me.oCleComm, "", False, "", "")
        ' Entity is set only after Init has run on the new object.
        Me.ocleBusF.Entity = Me
        Return True
    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            ' This event type stops here; every other event is passed on through ThrowRemoteEvent.
            Case "IstanziaIntegrBF|"
                Exit Sub
            Case Else
                Me.ThrowRemoteEvent(e)
        End Select
    End Sub

    ''' <summary>
    ''' This loads rules into ds, merges the detail structure, applies defaults, makes ds the shared
    ''' dataset and wires the column handlers. It returns False when GetRegole fails; head defaults
    ''' are applied even then.
    ''' </summary>
    Public Overridable Function ApriRegole(ByRef ds As DataSet) As Boolean

        Try

            'Reperisce le regole presenti nel database
            Dim bLoadHead As Boolean = Me.oCldMapX.GetRegole(ds)

            'Reperisce i default (TESTATE) della tabella principale
            Me.oCldMapX.SetTableDefaultValueFromDB(Me.NomeTabellaPrincipale, ds)

            'REPERISCE E MERGIA LA STRUTTURA DETTAGLI
            If Not bLoadHead Then Return False

            Dim dttTable As DataTable = Nothing
            ' dttTable is filled by reference and must belong to a DataSet, because its DataSet is
            ' what gets merged.
            Me.ocldBase.GetTableStructure(Me.NomeTabellaRighe, False, dttTable)

            ds.Merge(dttTable.DataSet)

            'Reperisce i default della tabella dei dettagli
            Me.oCldMapX.SetTableDefaultValueFromDB(Me.NomeTabellaRighe, ds)

            'Setta eventuali valori di default
            SetDefaultValue(ds)

            'Assegna il dataset globale
            Me.dsShared = ds

            ' Removing before adding keeps one subscription per handler when ApriRegole runs again
            ' on the same dataset.
            RemoveHandler dsShared.Tables(NomeTabellaPrincipale).ColumnChanging, AddressOf Me.BeforeColUpdate
            RemoveHandler dsShared.Tables(NomeTabellaPrincipale).ColumnChanged, AddressOf Me.AfterColUpdate

            RemoveHandler dsShared.Tables(Me.NomeTabellaRighe).ColumnChanging, AddressOf BeforeColUpdateRighe
            RemoveHandler dsShared.Tables(Me.NomeTabellaRighe).ColumnChanged, AddressOf AfterColUpdateRighe

            AddHandler dsShared.Tables(NomeTabellaPrincipale).ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables(NomeTabellaPrincipale).ColumnChanged, AddressOf Me.AfterColUpdate

            AddHandler dsShared.Tables(Me.NomeTabellaRighe).ColumnChanging, AddressOf BeforeColUpdateRighe
            AddHandler dsShared.Tables(Me.NomeTabellaRighe).ColumnChanged, AddressOf AfterColUpdateRighe

            ' Handlers are attached only after loading and defaults, so nothing done so far counts
            ' as a user change.
            Me.bHasChanges = False

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Function

    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)

        Try

            'Assegna i valori di default alla Tabella di Testata
            ds.Tables(Me.NomeTabellaPrincipale).Columns("codditt").DefaultValue = Me.strDittaCorrente

            'Assegna i valori di default alla Tabella dei dettagli
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_idregola").DefaultValue = 0
            ' New detail rows start as type "F" with no value and zero ids and order.
            ' TestPreSalvaRegole rejects them until those fields are filled in.
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_riga").DefaultValue = 0
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_idsezdett").DefaultValue = 0
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_idtabellabus").DefaultValue = 0
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_tipovalore").DefaultValue = "F"
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_valore").DefaultValue = Nothing
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_campo").DefaultValue = Nothing
            ds.Tables(Me.NomeTabellaRighe).Columns("dr_ordineapp").DefaultValue = 0

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Function GetTipiDocumento(ByRef dttTable As DataTable) As Boolean
        Try
            Return Me.oCldMapX.GetTipiDocumento(dttTable)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetTipiBollaFattura(ByVal strDittaCorrente As String, ByRef dttTable As DataTable) As Boolean
        Try
            Return Me.oCldMapX.GetTipiBollaFattura(strDittaCorrente, dttTable)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetSezioni(ByRef dttTable As DataTable) As Boolean
        Try
            Me.oCldMapX.GetSezioni(dttTable)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetDitte(ByRef dttTable As DataTable) As Boolean
        Try
            Return Me.oCldMapX.GetDitte(dttTable)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetTabelleBus(ByVal idsezxml As Integer, ByRef dttTable As DataTable) As Boolean
        Try
            Return Me.oCldMapX.GetTabelleBus(idsezxml, dttTable)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetSezioniDett(ByVal idsezxml As Integer, ByRef dttTable As DataTable) As Boolean
        Try
            Return Me.oCldMapX.GetSezioniDett(idsezxml, dttTable)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The detail table is always cleared first; an id of 0 leaves it empty and returns False.
    ''' </summary>
    Public Overridable Function CaricaRigheDettaglio(ByVal ds As DataSet, ByVal lIdRegola As Integer) As Boolean
        Try

            'Resetta la tabella dei dettagli
            Dim dttDetail As DataTable = ds.Tables(Me.NomeTabellaRighe)
            dttDetail.Rows.Clear()

            If lIdRegola = 0 Then Return False

            'Istanza una oggetto dataset temporaneo che verra riempito
            Dim dsTmp As New DataSet
            If Not oCldMapX.GetRegoleDett(Me.strDittaCorrente, lIdRegola, dsTmp) Then
                Return False
            Else

                'Mergea il dataset temporaneo (se c'e' qualcosa) all'interno
                'della tabella dei dettagli
                dttDetail.Merge(dsTmp.Tables(Me.NomeTabellaRighe), True, MissingSchemaAction.Error)
                ' Accepting makes the loaded rows Unchanged, so TestPreSalvaRegole and the save do
                ' not treat them as new.
                dttDetail.AcceptChanges()
                Return True
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Function

    Public Overridable Function TestPreSalvaRegole() As Boolean
        Try
            Dim row() As DataRow
            Dim i As Integer = 0
            Dim dttSez As DataTable = Nothing
            Dim strTipo_Dato As String = ""
            Dim lLung_Dato As Integer = 0
            Dim strTipo_TabBus As String = ""
            Dim lLung_TabBus As Integer = 0
            Dim strValoreFisso As String = ""
            Dim iValoreNumericoI As Integer = 0
            Dim iValoreNumericoS As Short = 0
            Dim dValoreNumericoD As Decimal = 0
            Dim dValoreNumerico As Double = 0
            Dim dValoreData As DateTime
            Dim cultProvider As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            Dim str_Nome_Tag As String = ""

            'Verifica la testata
            row = Me.dsShared.Tables(Me.NomeTabellaPrincipale).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To row.Length - 1
                If NTSCInt(row(i)("rg_idsezxml")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare una sezione xml"))
                    Return False
                End If

                If NTSCStr(row(i)("rg_idtipoopz")).Trim = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare un tipo operazione"))
                    Return False
                End If


                If NTSCInt(row(i)("rg_ordineapp")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Inserire un ordine di applicazione per la regola"))
                    Return False
                End If

                If NTSCStr(row(i)("rg_tipork")).Trim = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare un tipo documento"))
                    Return False
                End If

            Next

            'Verifica il dettaglio
            row = Me.dsShared.Tables(Me.NomeTabellaRighe).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To row.Length - 1

                If NTSCInt(row(i)("dr_idsezdett")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare una sezione xml dettaglio"))
                    Return False
                End If

                If NTSCStr(row(i)("dr_tipovalore")).Trim = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare un tipo valore"))
                    Return False
                End If

                ' A "C" row needs a business table and then a field name. An "F" row needs a
                ' non-blank fixed value. Other value types pass these checks.
                If NTSCStr(row(i)("dr_tipovalore")).Trim = "C" Then
                    If NTSCInt(row(i)("dr_idtabellabus")) = 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare una tabella di Business per il tipo 'C'"))
                        Return False
                    End If
                End If

                If NTSCStr(row(i)("dr_tipovalore")).Trim = "C" Then
                    If NTSCInt(row(i)("dr_idtabellabus")) <> 0 Then
                        If NTSCStr(row(i)("dr_campo")).Trim = "" Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare una campo della tabella di Business"))
                            Return False
                        End If
                    End If
                End If


                If NTSCStr(row(i)("dr_tipovalore")).Trim = "F" Then
                    If NTSCStr(row(i)("dr_valore")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", "Inserire un valore valido per il tipo 'F'"))
                        Return False
                    End If
                End If

                ' Zero counts as missing; any other order value, negative included, passes.
                If NTSCInt(row(i)("dr_ordineapp")) = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", "Inserire un ordine di applicazione per i parametri"))
                    Return False
                End If

                ' dttSez is filled by reference. When the lookup gives no table or not exactly one
                ' row, the type and length checks below are skipped and the row passes.
                Me.oCldMapX.GetSezioniDettByIDSezDett(NTSCInt(row(i)("dr_idsezdett")), dttSez)
                If Not dttSez Is Nothing Then
                    If dttSez.Rows.Count = 1 Then
                        'Lettura dei dati sulla sezione xml
                        lLung_Dato = NTSCInt(dttSez.Rows(0)("sf_lunghezza"))
                        strTipo_Dato = NTSCStr(dttSez.Rows(0)("sf_tipodato"))

                        str_Nome_Tag = NTSCStr(dttSez.Rows(0)("sf_descrizione"))

                        If NTSCStr(row(i)("dr_tipovalore")).Trim = "F" Then                                     'Caso del valore fisso indicato nel parametro di regola
                            strValoreFisso = NTSCStr(row(i)("dr_valore"))
                            Select Case strTipo_Dato.ToLower
                                Case "varchar"
                                    ' A length of 0 means no limit. A section described "causali"
                                    ' (in any case) is never length-checked. Example: with a limit
                                    ' of 35, a 40-character value is rejected.
                                    If lLung_Dato <> 0 AndAlso strValoreFisso.Length > lLung_Dato Then  'Check della lunghezza del dato
                                        If str_Nome_Tag.ToLower <> "causali" Then
                                            Me.ThrowRemoteEvent(New NTSEventArgs("", "Il testo inserito nel campo 'Valore fisso' è troppo lungo. La lunghezza massima è di " & lLung_Dato.ToString & " caratteri."))
                                            Return False
                                        End If
                                    End If
                                Case "int"                                                              'conversioni nei vari tipi legati al Tag XML da popolare
                                    ' Integer.TryParse accepts no digit grouping. "smallint"
                                    ' accepts only -32768 to 32767, so "40000" fails there while
                                    ' passing for "int".
                                    If Not Integer.TryParse(strValoreFisso, iValoreNumericoI) Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "La sezioni XML dettaglio scelta richiede un valore di tipo intero. Il valore fisso indicato non è valido."))
                                        Return False
                                    End If
                                Case "smallint"
                                    If Not Short.TryParse(strValoreFisso, iValoreNumericoS) Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "La sezioni XML dettaglio scelta richiede un valore di tipo intero. Il valore fisso indicato non è valido."))
                                        Return False
                                    End If
                                Case "decimal"
                                    ' Decimal and Double parsing use the current culture, so the
                                    ' decimal separator accepted, "." or ",", depends on the
                                    ' machine settings.
                                    If Not Decimal.TryParse(strValoreFisso, dValoreNumericoD) Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "La sezioni XML dettaglio scelta richiede un valore di tipo decimale. Il valore fisso indicato non è valido."))
                                        Return False
                                    End If
                                Case "float"
                                    If Not Double.TryParse(strValoreFisso, dValoreNumerico) Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "La sezioni XML dettaglio scelta richiede un valore di tipo decimale. Il valore fisso indicato non è valido."))
                                        Return False
                                    End If
                                Case "date", "datetime"
                                    Try
                                        ' The format is fixed and culture-independent: a
                                        ' four-digit year, then a two-digit month and day,
                                        ' separated by hyphens. A time part is rejected even for a
                                        ' datetime section.
                                        DateTime.ParseExact(strValoreFisso, "yyyy-MM-dd", cultProvider)
                                    Catch ex As Exception
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "La sezioni XML dettaglio scelta richiede una data. Il valore fisso indicato non ha il formato valido (aaaa-mm-gg)."))
                                        Return False
                                    End Try

                            End Select

                        Else                                                                        'Caso del parametro definito attraverso il collegamento ad un campo di sistema

                            'Leggo la lunghezza massima e la tipologia dal campo di Business File scelto
                            'e verifico che ci sia bisogno di warnings
                            Me.oCldMapX.GetDatiCampo(NTSCInt(row(i)("dr_idtabellabus")), NTSCStr(row(i)("dr_campo")), strTipo_TabBus, lLung_TabBus)

                            ' This branch covers every value type other than "F", including "C".
                            ' The field type and length come from the chosen business field.
                            Select Case strTipo_Dato.ToLower
                                Case "varchar"
                                    ' A longer business field only raises a warning. There is no
                                    ' Return False, so the row still passes. Example: a
                                    ' 100-character field on a 35-character section warns and
                                    ' validation continues.
                                    If lLung_Dato <> 0 AndAlso lLung_TabBus > lLung_Dato Then   'Check della lunghezza del dato
                                        If str_Nome_Tag.ToLower <> "causali" Then
                                            Me.ThrowRemoteEvent(New NTSEventArgs("", "Il campo scelto ha una lunghezza massima di " & lLung_TabBus & " caratteri mentre la sezione XML è da " & lLung_Dato.ToString & " caratteri." &
                                                                                    " L'elaborazione truncherà" & ChrW(160) & " eventuali testi eccedenti rispetto al campo XML."))

                                        End If
                                    End If
                                Case "date", "datetime" 'check della tipologia del dato (mentre per le colonne che leggono dati e che sono numerici o stringa non serve in quanto il tipo va d'accordo)
                                    ' Any business type whose name contains "date", such as date,
                                    ' datetime or smalldatetime, fits. The business type is not
                                    ' lower-cased, so a name in upper case does not match.
                                    If Not strTipo_TabBus.Contains("date") Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "Il campo scelto contiene dati di tipo " & TraduciTipoDato(strTipo_TabBus) & " mentre la sezione XML accetta solamente dati di tipo " & TraduciTipoDato(strTipo_Dato) & "."))
                                        Return False
                                    End If
                                Case "int"
                                    ' Any business type whose name contains "int", such as
                                    ' smallint or bigint, is accepted for an int section.
                                    If Not strTipo_TabBus.Contains("int") AndAlso Not strTipo_TabBus.Contains("smallint") Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "Il campo scelto contiene dati di tipo " & TraduciTipoDato(strTipo_TabBus) & " mentre la sezione XML accetta solamente dati di tipo " & TraduciTipoDato(strTipo_Dato) & "."))
                                        Return False
                                    End If
                                Case Else
                                    ' All other section types need an exact, case-sensitive match,
                                    ' so "decimal" and "float" never match each other.
                                    If strTipo_Dato <> strTipo_TabBus Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", "Il campo scelto contiene dati di tipo " & TraduciTipoDato(strTipo_TabBus) & " mentre la sezione XML accetta solamente dati di tipo " & TraduciTipoDato(strTipo_Dato) & "."))
                                        Return False
                                    End If
                            End Select

                        End If

                    End If
                End If



            Next

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Unknown types give an empty string. A Nothing type raises inside the Try and also gives "".
    ''' </summary>
    Public Overridable Function TraduciTipoDato(ByVal strTipoDato As String) As String
        Dim strTestualeDato As String = ""
        Try
            Select Case strTipoDato.ToLower
                Case "varchar"
                    strTestualeDato = "testo"
                Case "smallint"
                    strTestualeDato = "intero (minore di 32767)"
                Case "int"
                    strTestualeDato = "intero"
                Case "decimal"
                    strTestualeDato = "decimale"
                Case "float"
                    strTestualeDato = "decimale"
                Case "date"
                    strTestualeDato = "data"
                Case "datetime"
                    strTestualeDato = "data e ora"
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        Return strTestualeDato
    End Function
    Public Overridable Function DuplicaRegola(ByVal lIdRegola As Integer) As Boolean
        Try

            ' A rule id of 0 means the head row was never saved.
            If CLN__STD.NTSCInt(lIdRegola) = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 129240204102263022, "Per essere duplicato il record della regola deve essere salvato")))
                Return False
            End If

            Dim dttTestata As DataTable = Me.dsShared.Tables(Me.NomeTabellaPrincipale)
            ' Single quotes in the company code are doubled so the DataTable filter literal stays
            ' well formed.
            Dim strSQLWhereTestata As String = String.Format("codditt='{0}' AND rg_idregola={1}", Me.strDittaCorrente.Replace("'", "''"), lIdRegola)
            Dim arRows As DataRow() = dttTestata.Select(strSQLWhereTestata)

            If arRows.Length = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 129240213958482930, "Impossibile trovare una riga con ID '" & lIdRegola & "'")))
                Return False
            End If

            ' Only the first matching row is used as the source.
            Dim rowOrigine As DataRow = arRows(0)
            Dim rowCopia As DataRow = dttTestata.NewRow

            ' Only head fields are copied. rg_idregola is left to the column default, and detail
            ' rows are not duplicated.
            rowCopia("codditt") = rowOrigine("codditt")
            rowCopia("rg_idsezxml") = rowOrigine("rg_idsezxml")
            rowCopia("rg_idtipoopz") = rowOrigine("rg_idtipoopz")
            rowCopia("rg_ordineapp") = rowOrigine("rg_ordineapp")
            rowCopia("rg_dtiniziovalidita") = rowOrigine("rg_dtiniziovalidita")
            rowCopia("rg_dtfinevalidita") = rowOrigine("rg_dtfinevalidita")
            rowCopia("rg_note") = rowOrigine("rg_note")
            rowCopia("rg_conto") = rowOrigine("rg_conto")
            rowCopia("rg_tipork") = rowOrigine("rg_tipork")
            rowCopia("rg_codtpbf") = rowOrigine("rg_codtpbf")
            rowCopia("rg_serie") = rowOrigine("rg_serie")

            dttTestata.Rows.Add(rowCopia)

            'Qui fa il TEST PRE SALVA ed il salvataggio della riga duplicata
            If Me.TestPreSalvaRegole Then
                Return Me.SalvaRegola()
            Else
                dttTestata.Rows.Remove(rowCopia)
                Me.ThrowRemoteEvent(New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 129240922052478150, "Impossibile duplicare il modello'" & lIdRegola & "': alcuni dati di origine non sono validi.")))
                Return False
            End If

    
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

#End Region 'Funzioni

#Region " Gestione Eventi "

    Public Overridable Sub BeforeColUpdate_rg_idsezxml(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            'se esiste una riga dei params collegata alla regola non posso cambiare la sez xml
            If dsShared.Tables("LANBERIA_FE_Map_Xml_RegoleDett").Select("dr_idregola= " & NTSCInt(e.Row("rg_idregola"))).Length > 0 Then
                e.ProposedValue = e.Row("rg_idsezxml")
                Me.ThrowRemoteEvent(New NTSEventArgs("MSG_EXCLAMATION", "Non è possibile modificare la sezione perchè presente una riga di parametri collegata"))
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_rg_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strDes As String = ""
        Dim dttAnagra As New DataTable

        Try
            ' A zero or non-numeric code clears the description and lets the value through, so the
            ' account can be left empty.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto_desc") = ""
                Exit Sub
            End If

            If Not Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString, Me.strDittaCorrente, "Anagra", "N", strDes, dttAnagra) Or dttAnagra.Rows.Count = 0 Then
                ' An unknown code ends with the column set to 0, not the previous account. The
                ' stored value is zeroed first and the proposed value then takes that zero.
                e.Row("rg_conto") = 0
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 0, "Codice conto non corretto.")))
                Exit Sub
            End If

            ' Only accounts of type C or F are accepted. In this case the previous account and its
            ' description are kept.
            If dttAnagra.Rows(0)("an_tipo").ToString.ToUpper.Trim <> "C" And dttAnagra.Rows(0)("an_tipo").ToString.ToUpper.Trim <> "F" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 0, "Il tipo di Conto NON VALIDO!" & vbCrLf & "Valori accettati: C, F")))
                Exit Sub
            End If

            e.Row("xx_conto_desc") = strDes

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdateRighe_dr_idsezdett(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            'se esiste già una riga dei params collegata alla regola con la stessa sez. failsf interrompo
            If dsShared.Tables("LANBERIA_FE_Map_Xml_RegoleDett").Select("dr_idsezdett= " & NTSCInt(e.ProposedValue)).Length > 0 Then
                e.ProposedValue = e.Row("dr_idsezdett")
                Me.ThrowRemoteEvent(New NTSEventArgs("MSG_EXCLAMATION", "E' possibile inserire una sola sezione xml del tipo selezionato"))
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub

#Region " GESTIONE SALVATAGGI E DELLE UPDATE (MODIFICA AL BASE) "

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        'Dichiarazioni
        Dim strErrore As String = ""
        Dim strMethodName As String
        Dim zMethodInfo As System.Reflection.MethodInfo

        Try

            'Se sono qui dentro significa che ho gia` verificato che l'update e` lecito e lo devo fare.
            '	In vb non e` possibile eseguire la cancellazione di una riga all'interno del metodo Before Column Update.
            '	Come soluzione "accettabile" ad ogni success ottenuto restituisco un valore month.min all'interno di un campo 
            '	non nullo, che non ne verra` modificato il contenuto, percio` in fase di After Column Update dovro`
            ' solo controllare se il campo in questione e` uguale a month.min oppure no...
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'Verifico che il dato inserito nella cella sia corretto 
            'Questo controllo dovrebbe essere effettuato per la plit	
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            'Cerco se nella classe esiste il metodo per effettuare delle operazioni di controllo e/o modifica 
            ' sul campo che viene modificato

            strMethodName = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod with only a name finds public methods only. A per-column hook must
            ' therefore be Public, must not be overloaded, and must be named "BeforeColUpdate_"
            ' plus the column name in lower case (for example BeforeColUpdate_rg_conto), with
            ' parameters (sender, e). A column without such a method gets no extra check.
            zMethodInfo = Me.GetType.GetMethod(strMethodName)

            'Se non viene ricavato alcun metodo significa che non ho target su cui lavorare
            If zMethodInfo Is Nothing Then Exit Sub

            zMethodInfo.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMethodName As String
        Dim zMethodInfo As System.Reflection.MethodInfo
        Dim zEvent As NTSEventArgs

        Try

            'Per verificare che position month.min non sia un valore accettabile come set di un dato nel caso esistano le "chiavi"
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'Indica che sono state cambiati dei dati all'interno dell'oggetto
            Me.bHasChanges = True

            'Forzo la transizione dei dati contenuti nella cella non ancora confermata
            zEvent = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            Me.ThrowRemoteEvent(zEvent)
            e.Row.EndEdit()
            e.Row.EndEdit()


            'Cerco se nella classe esiste il metodo per effettuare delle operazioni di controllo e/o modifica 
            ' sul campo che viene modificato

            strMethodName = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            ' After hooks must be Public, not overloaded, and named "AfterColUpdate_" plus the
            ' lower-case column name.
            zMethodInfo = Me.GetType.GetMethod(strMethodName)
            'Se non viene ricavato alcun metodo significa che non ho target su cui lavorare
            If zMethodInfo Is Nothing Then Exit Sub

            'Esegue la funzione ricavata
            zMethodInfo.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub


    '-------------------------------------GESTIONE DELLE TABELLE LEGATE------------------------------------------

    Public Overridable Sub BeforeColUpdateRighe(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        'Dichiarazioni
        Dim strErrore As String = ""
        Dim strMethodName As String
        Dim zMethodInfo As System.Reflection.MethodInfo

        Try

            'Se sono qui dentro significa che ho gia` verificato che l'update e` lecito e lo devo fare.
            '	In vb non e` possibile eseguire la cancellazione di una riga all'interno del metodo Before Column Update.
            '	Come soluzione "accettabile" ad ogni success ottenuto restituisco un valore month.min all'interno di un campo 
            '	non nullo, che non ne verra` modificato il contenuto, percio` in fase di After Column Update dovro`
            ' solo controllare se il campo in questione e` uguale a month.min oppure no...
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'Verifico che il dato inserito nella cella sia corretto 
            'Questo controllo dovrebbe essere effettuato per la plit	
            If Not CLN__STD.CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If

            'Cerco se nella classe esiste il metodo per effettuare delle operazioni di controllo e/o modifica 
            ' sul campo che viene modificato

            strMethodName = "BeforeColUpdateRighe_" & e.Column.ColumnName.ToLower
            ' Detail hooks follow the same rule with the prefix "BeforeColUpdateRighe_", for
            ' example BeforeColUpdateRighe_dr_idsezdett.
            zMethodInfo = Me.GetType.GetMethod(strMethodName)

            'Se non viene ricavato alcun metodo significa che non ho target su cui lavorare
            If zMethodInfo Is Nothing Then Exit Sub

            zMethodInfo.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    Public Overridable Sub AfterColUpdateRighe(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strMethodName As String
        Dim zMethodInfo As System.Reflection.MethodInfo
        Dim zEvent As NTSEventArgs

        Try

            'Per verificare che position month.min non sia un valore accettabile come set di un dato nel caso esistano le "chiavi"
            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'Indica che sono state cambiati dei dati all'interno dell'oggetto
            Me.bHasChanges = True

            'Forzo la transizione dei dati contenuti nella cella non ancora confermata
            zEvent = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            Me.ThrowRemoteEvent(zEvent)
            e.Row.EndEdit()
            e.Row.EndEdit()


            'Cerco se nella classe esiste il metodo per effettuare delle operazioni di controllo e/o modifica 
            ' sul campo che viene modificato

            strMethodName = "AfterColUpdateRighe_" & e.Column.ColumnName.ToLower
            ' Detail After hooks use the prefix "AfterColUpdateRighe_".
            zMethodInfo = Me.GetType.GetMethod(strMethodName)
            'Se non viene ricavato alcun metodo significa che non ho target su cui lavorare
            If zMethodInfo Is Nothing Then Exit Sub

            'Esegue la funzione ricavata
            zMethodInfo.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Sub

    'Integrazione sbc-bf solo su BS__PRJ	
    Public Overridable Sub IS_ShowFileOnSbcBF(ByVal formRif As Object, ByVal strFileName As String)

    End Sub

#End Region 'GESTIONE SALVATAGGI E DELLE UPDATE (MODIFICA AL BASE)

#End Region 'Gestione Eventi        

#Region " Salvataggi "

    Public Overridable Function SalvaRegola() As Boolean

        'Dichiarazioni
        Dim bRetVal As Boolean

        Try

            'Tenta un salvataggio
            bRetVal = Me.oCldMapX.SalvaRegola(Me.dsShared)

            ' Changes are accepted only after a successful save. On failure, rows keep their Added
            ' or Modified state so a retry sends them again. An exception gives False.
            If bRetVal Then

                'Se il salvataggio va a buon fine, accetta
                'le modifiche dei dataset locale e globale
                Me.dsShared.Tables(Me.NomeTabellaPrincipale).AcceptChanges()
                Me.dsShared.Tables(Me.NomeTabellaRighe).AcceptChanges()

                Me.bHasChanges = False

            End If

            Return bRetVal

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

    End Function

#End Region 'Salvataggi

End Class
