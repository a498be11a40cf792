' Loads, edits, checks and saves three grids of electronic-invoice data (attachments, linked
' invoices and order data), each tied to the current document key idBusRifPerInsCig. Each grid's
' Apri method fills a fresh DataSet through oCldCofe and hooks ColumnChanging and ColumnChanged
' handlers. The before-change handler validates the cell, gives new rows an id, and then calls any
' public method named after the column. The after-change handler skips columns flagged in
' strPrevCelValue, otherwise raises a GRIAGG event and dispatches the same way. Save and delete
' run a TestPre check, persist through oCldCofe and then accept changes; the flag
' bInOnAddNewRowOrdi is shared by all grids.
Imports SytaVan.CLN__STD
Imports System.Reflection
Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

#Region "Allegati"
    ''' <summary>
    ''' Returns True only when Manuale or DaPrimaNota holds "S", ignoring case and surrounding
    ''' spaces, so Manuale "n" with DaPrimaNota " s " still passes. Any other row gets a message and
    ''' False. If an error is reported rather than thrown, the function falls through and returns
    ''' False, the default value of Boolean.
    ''' </summary>
    Public Overridable Function DatiAllegati_TestPreCancella(drRow As DataRow) As Boolean
        Dim bRet As Boolean
        Dim ev As NTSEventArgs

        Try
            bRet = False

            'Non si possono cancellare documenti inseriti automaticamente
            If NTSCStr(drRow.Item("Manuale")).Trim.ToUpper = "S" Then
                bRet = True
            End If
            If NTSCStr(drRow.Item("DaPrimaNota")).Trim.ToUpper = "S" Then
                bRet = True
            End If


            If Not bRet Then
                ev = New NTSEventArgs("", "E' possibile modificare solo i documenti inseriti manualmente.")
                Me.ThrowRemoteEvent(ev)
                Return False
            End If

            Return True
        Catch Err As Exception
            ' Error pattern used throughout: when GestErrorCallThrow is true the formatted error
            ' is rethrown as NTSException to the caller, otherwise it is sent to the UI as a
            ' remote event and execution continues.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Handles ColumnChanged for the attachments table, after the new value is stored.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_DatiAllegati(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strFunName As String
        Dim mi As MethodInfo
        Dim ev As NTSEventArgs

        Try
            ' strPrevCelValue works as a list of "COLUMN;" tokens, each suppressing one
            ' notification. For example, with "IMPORTO;NOTE;" a change to column Note removes
            ' "NOTE;", leaving "IMPORTO;", and exits without notifying the grid.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If


            ' The GRIAGG event carries "table§column" so the UI side knows which grid cell
            ' changed.
            ev = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            Me.ThrowRemoteEvent(ev)

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' The lowercase column name selects a public method. For example, column Descrizione
            ' looks up AfterColUpdate_DatiAllegati_descrizione. GetType() returns the runtime
            ' type, so such methods may also be declared in a derived class; if none exists,
            ' nothing more happens.
            strFunName = "AfterColUpdate_DatiAllegati_" & e.Column.ColumnName.ToLower
            mi = Me.GetType().GetMethod(strFunName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    ''' <summary>
    ''' Handles ColumnChanging for the attachments table, before the new value is stored.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_DatiAllegati(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strFunName As String
        Dim mi As MethodInfo
        Dim strErr As String = ""

        Try
            ' The failure is thrown so the Catch block reports it. When GestErrorCallThrow is
            ' true, the rethrown exception leaves ColumnChanging and the assignment of the new
            ' value does not take place.
            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            'se aggiungo mi comporto come in OnAddNewRow,
            ' ma la OnAddNewRow non viene chiamata automaticamente da vb.net
            If Not bInOnAddNewRowOrdi Then
                DatiAllegati_OnAddNewRow(e.Row)
            End If


            strFunName = "BeforeColUpdate_DatiAllegati_" & e.Column.ColumnName.ToLower
            mi = Me.GetType().GetMethod(strFunName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one attachment row. A Nothing row counts as success, and the save-time check is run
    ''' in delete mode first.
    ''' </summary>
    Public Overridable Function DatiAllegati_RecordCancella(ByVal dr As DataRow) As Boolean
        Dim IdReg As DateTime
        Dim nCodAziCorrente As Integer
        Dim nCodCatCorrente As Integer = 0
        Dim nIdCampo As Integer = 0
        Dim strDittaBF As String = ""
        Dim strErrorMessage As String = ""

        Try
            If dr Is Nothing Then Return True
            If Not DatiAllegati_TestPreSalva(dr, True) Then Return False

            If dr.Item("DaPrimaNota").ToString.ToUpper.Trim = "S" Then
                ' Rows that came from the accounting entry (prima nota) must first have that entry
                ' removed. The registration key and company code come back in IdReg and
                ' nCodAziCorrente, and the removal is only attempted when the company code is
                ' positive.
                If oCldCofe.GetDatiPrimaNotaAutofattura(idBusRifPerInsCig, IdReg, nCodAziCorrente) Then
                    If nCodAziCorrente > 0 Then


                        strDittaBF = NTSCStr(dr.Item("DittaBF").ToString.Trim)
                        nIdCampo = NTSCInt(dr.Item("IdCampoBF"))
                        nCodCatCorrente = NTSCInt(dr.Item("CodiceCategoriaBF"))

                        ' If the entry cannot be removed, the user is told to delete it from prima
                        ' nota and the attachment row is kept.
                        If Not _ocleBusF.PrimaNota_CancellazioneManuale(strDittaCorrente, IdReg, nCodAziCorrente, nCodCatCorrente, nIdCampo, strDittaBF, strErrorMessage) Then
                            Dim ev As New NTSEventArgs("", "Cancellazione non effettuata, cancellare il documento da Prima Nota.")
                            Me.ThrowRemoteEvent(ev)
                            Return False
                        End If

                    End If
                End If
            End If


            ' The True argument makes DatiAllegati_Salva delete the row. No AcceptChanges follows
            ' here, so the row's state inside the DataSet is left unchanged.
            If Not oCldCofe.DatiAllegati_Salva(True, dr) Then
                Return False
            End If

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' nRow indexes the rows returned by strFilter, so the caller must pass the same filter and
    ''' order its grid shows. RejectChanges restores the row's original values, or removes the row
    ''' if it was newly added. An index out of range ends in the error handler.
    ''' </summary>
    Public Overridable Sub DatiAllegati_Ripristina(nRow As Integer, strFilter As String)
        Try
            Me.dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Select(strFilter)(nRow).RejectChanges()
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    Public Overridable Function DatiAllegati_RecordSalva() As Boolean
        Dim G_DaAgg() As DataRow
        Dim dr As DataRow

        Try
            ' Only added rows and the current values of modified rows are taken; deleted rows go
            ' through RecordCancella instead.
            G_DaAgg = dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If G_DaAgg.Length = 0 Then Return True

            ' Rows are checked and saved one at a time, and the first failure stops the loop. Rows
            ' saved before it keep their Added or Modified state because AcceptChanges is skipped,
            ' so a later save sends them again.
            For Each dr In G_DaAgg
                If Not DatiAllegati_TestPreSalva(dr, False) Then
                    Return False
                End If

                If Not oCldCofe.DatiAllegati_Salva(False, dr) Then
                    Return False
                End If
            Next
            ' Marks every row of the DataSet as unchanged once all rows have been saved.
            dsDatiAllegati.AcceptChanges()

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Gives a new attachment row its key, its parent document and Manuale "S", which
    ''' TestPreCancella requires.
    ''' </summary>
    Public Overridable Sub DatiAllegati_OnAddNewRow(dr As DataRow)
        Dim nNuovoId As Integer = 0
        Dim drOrdinate() As DataRow = Nothing

        Try
            If dr Is Nothing Then Exit Sub

            ' Set before any column is written so BeforeColUpdate_DatiAllegati, which these writes
            ' trigger, does not call back in. The Finally block clears it.
            bInOnAddNewRowOrdi = True

            ' Either id being zero resets both. The new id is the highest id_allegati in the table
            ' plus one: with ids 2, 5 and 9 it becomes 10, and with an empty table it becomes 1.
            ' The row being edited, still holding 0, does not raise the maximum.
            If NTSCInt(dr.Item("id_allegati")) = 0 Or NTSCInt(dr.Item("Id_DatiGenerali")) = 0 Then
                drOrdinate = dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).Select("", "id_allegati DESC")
                If drOrdinate.Length > 0 Then nNuovoId = NTSCInt(drOrdinate(0)("id_allegati"))

                nNuovoId = nNuovoId + 1
                dr.Item("id_allegati") = nNuovoId
                dr.Item("Id_DatiGenerali") = idBusRifPerInsCig
                dr.Item("Manuale") = "S"

            End If

            Exit Sub
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(Me.GestError(Err, Me))
            ev = New NTSEventArgs("", Me.GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        Finally
            bInOnAddNewRowOrdi = False
        End Try
    End Sub

#End Region

#Region "FatturaCollegata ---------------------------------------"


    ''' <summary>
    ''' Reloads the linked-invoice grid for the current document into a new DataSet. It returns
    ''' False if loading fails.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_Apri() As Boolean
        Try

            If Not Me.dsDatiFattureCollegate Is Nothing Then
                ' Detaching from the previous DataSet keeps its tables from calling these handlers
                ' after it has been replaced.
                RemoveHandler dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).ColumnChanging, AddressOf BeforeColUpdate_DatiFeCollegate
                RemoveHandler dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).ColumnChanged, AddressOf AfterColUpdate_DatiFeCollegate
            End If

            dsDatiFattureCollegate = New DataSet

            If Not oCldCofe.DatiFattureCollegate_Apri(idBusRifPerInsCig, dsDatiFattureCollegate) Then
                Return False
            End If

            ' Read at every open because DatiFattureCollegate_TestPreSalva uses it to require
            ' extra fields, so that check relies on Apri having run first.
            Me.bFatturaFSM10 = oCldCofe.DatiFattureCollegate_ISfeSemplificate(Me.idBusRifPerInsCig)

            'Aggancio gli eventi 
            AddHandler dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).ColumnChanging, AddressOf BeforeColUpdate_DatiFeCollegate
            ' Handlers are attached only after loading, so filling the table fires no validation
            ' or renumbering.
            AddHandler dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).ColumnChanged, AddressOf AfterColUpdate_DatiFeCollegate

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as DatiAllegati_RecordSalva, applied to the linked-invoice table with its own
    ''' check and oCldCofe.DatiFattureCollegate_Salva.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_RecordSalva() As Boolean
        Dim G_DaAgg() As DataRow
        Dim dr As DataRow

        Try
            G_DaAgg = dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If G_DaAgg.Length = 0 Then Return True

            For Each dr In G_DaAgg
                If Not DatiFattureCollegate_TestPreSalva(dr, False) Then
                    Return False
                End If

                If Not oCldCofe.DatiFattureCollegate_Salva(False, dr) Then
                    Return False
                End If
            Next
            dsDatiFattureCollegate.AcceptChanges()

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Only a Manuale of exactly "N" after trimming is refused, so an empty value passes. This
    ''' differs from the attachment check, which requires "S". In delete mode only this test
    ''' applies.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_TestPreSalva(ByVal dtrT As System.Data.DataRow, bDelete As Boolean) As Boolean
        Dim ev As NTSEventArgs

        Try
            If NTSCStr(dtrT.Item("Manuale")).Trim = "N" Then
                ev = New NTSEventArgs("", "E' possibile modificare solo i documenti inseriti manualmente.")
                Me.ThrowRemoteEvent(ev)
                Return False
            End If

            If bDelete Then Return True

            ' The remaining checks apply only to inserts and updates: a row id, a document number
            ' and, for simplified invoices, two more fields.
            If NTSCInt(dtrT.Item("ID_DatiFattureCollegate")) = 0 Then
                ev = New NTSEventArgs("", "Id riga obbligatorio")
                Me.ThrowRemoteEvent(ev)
                Return False
            End If

            If NTSCStr(dtrT.Item("IdDocumento")).Trim = "" Then
                ev = New NTSEventArgs("", "Nr. documento obbligatorio")
                Me.ThrowRemoteEvent(ev)
                Return False
            End If

            ' With bFatturaFSM10 set at open, ElementiRettificati and Data must also be non-empty
            ' after trimming.
            If Me.bFatturaFSM10 Then
                If NTSCStr(dtrT.Item("ElementiRettificati")).Trim = "" Then
                    ev = New NTSEventArgs("", "Elementi Rettificati obbligatorio per fe semplificate")
                    Me.ThrowRemoteEvent(ev)
                    Return False
                End If
                If NTSCStr(dtrT.Item("Data")).Trim = "" Then
                    ev = New NTSEventArgs("", "Data obbligatoria per fe semplificate")
                    Me.ThrowRemoteEvent(ev)
                    Return False
                End If
            End If


            Return True
        Catch Err As Exception
            If Me.GestErrorCallThrow Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same rule as the delete-mode path of DatiFattureCollegate_TestPreSalva, so only
    ''' Manuale "N" blocks.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_TestPreCancella(drRow As DataRow) As Boolean
        Dim ev As NTSEventArgs

        Try
            If NTSCStr(drRow.Item("Manuale")).Trim = "N" Then
                ev = New NTSEventArgs("", "E' possibile modificare solo i documenti inseriti manualmente.")
                Me.ThrowRemoteEvent(ev)
                Return False
            End If

            Return True
        Catch Err As Exception
            If Me.GestErrorCallThrow Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function


    ''' <summary>
    ''' Same suppression, GRIAGG notification and reflection dispatch as
    ''' AfterColUpdate_DatiAllegati, with methods named AfterColUpdate_DatiFeCollegate_ plus the
    ''' lowercase column name.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_DatiFeCollegate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strFunName As String
        Dim mi As MethodInfo
        Dim ev As NTSEventArgs

        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ev = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
            Me.ThrowRemoteEvent(ev)

            e.Row.EndEdit()
            e.Row.EndEdit()

            strFunName = "AfterColUpdate_DatiFeCollegate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType().GetMethod(strFunName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    ''' <summary>
    ''' Same cell check and new-row numbering as BeforeColUpdate_DatiAllegati. Per-column methods
    ''' are named BeforeColUpdate_DatiFeCollegate_ plus the lowercase column name.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_DatiFeCollegate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strFunName As String
        Dim mi As MethodInfo
        Dim strErr As String = ""

        Try
            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            'se aggiungo mi comporto come in OnAddNewRow,
            ' ma la OnAddNewRow non viene chiamata automaticamente da vb.net
            If Not bInOnAddNewRowOrdi Then
                DatiFeCollegate_OnAddNewRow(e.Row)
            End If

            strFunName = "BeforeColUpdate_DatiFeCollegate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType().GetMethod(strFunName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one linked-invoice row after the delete-mode check. Unlike the attachment delete, it
    ''' involves no prima nota step.
    ''' </summary>
    Public Overridable Function DatiFeCollegate_RecordCancella(ByVal dr As DataRow) As Boolean
        Try
            If dr Is Nothing Then Return True
            If Not DatiFattureCollegate_TestPreSalva(dr, True) Then Return False

            If Not oCldCofe.DatiFattureCollegate_Salva(True, dr) Then
                Return False
            End If

            ' AcceptChanges runs on the whole DataSet, so pending edits on other linked-invoice
            ' rows are also marked unchanged even though they were not saved here.
            dsDatiFattureCollegate.AcceptChanges()

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    ''' <summary>
    ''' Same rule as DatiAllegati_Ripristina: nRow is a position within the rows selected by
    ''' strFilter.
    ''' </summary>
    Public Overridable Sub DatiFeCollegate_Ripristina(nRow As Integer, strFilter As String)
        Try
            Me.dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Select(strFilter)(nRow).RejectChanges()
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as DatiFattureCollegate_RecordSalva: each added or modified row is checked and
    ''' saved, stopping at the first failure.
    ''' </summary>
    Public Overridable Function DatiFeCollegate_RecordSalva() As Boolean
        Dim G_DaAgg() As DataRow
        Dim dr As DataRow

        Try
            G_DaAgg = dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            If G_DaAgg.Length = 0 Then Return True

            For Each dr In G_DaAgg
                If Not DatiFattureCollegate_TestPreSalva(dr, False) Then
                    Return False
                End If

                If Not oCldCofe.DatiFattureCollegate_Salva(False, dr) Then
                    Return False
                End If
            Next
            dsDatiFattureCollegate.AcceptChanges()

            Return True
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ev = New NTSEventArgs("", GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        End Try
    End Function

    Public Overridable Sub DatiFeCollegate_OnAddNewRow(dr As DataRow)
        Dim nNuovoId As Integer = 0
        Dim drOrdinate() As DataRow = Nothing

        Try
            If dr Is Nothing Then Exit Sub

            bInOnAddNewRowOrdi = True

            ' The key is ID_DatiFattureCollegate, derived as for attachments. With existing ids 1
            ' and 4 the new row gets 5, together with the current document key and Manuale "S".
            If NTSCInt(dr.Item("ID_DatiFattureCollegate")) = 0 Or NTSCInt(dr.Item("Id_DatiGenerali")) = 0 Then
                drOrdinate = dsDatiFattureCollegate.Tables(TABELLA_DATI_FATTURE_COLLEGATE).Select("", "ID_DatiFattureCollegate DESC")
                If drOrdinate.Length > 0 Then nNuovoId = NTSCInt(drOrdinate(0)("ID_DatiFattureCollegate"))

                nNuovoId = nNuovoId + 1
                dr.Item("ID_DatiFattureCollegate") = nNuovoId
                dr.Item("Id_DatiGenerali") = idBusRifPerInsCig
                dr.Item("Manuale") = "S"

            End If

            Exit Sub
        Catch Err As Exception
            Dim ev As NTSEventArgs
            If Me.GestErrorCallThrow() Then Throw New NTSException(Me.GestError(Err, Me))
            ev = New NTSEventArgs("", Me.GestError(Err, Me))
            Me.ThrowRemoteEvent(ev)
        Finally
            bInOnAddNewRowOrdi = False
        End Try
    End Sub
#End Region

#Region "DatiOrdine"

    ''' <summary>
    ''' Reloads the order-data grid the same way as the linked invoices: old handlers are detached,
    ''' a new DataSet is filled through oCldCofe, and then the handlers are attached.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Apri() As Boolean
        Try
            If Not Me.dsDatiOrdine Is Nothing Then
                RemoveHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanging, AddressOf BeforeColUpdate_DatiOrdineAcq
                RemoveHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanged, AddressOf AfterColUpdate_DatiOrdineAcq
            End If

            dsDatiOrdine = New DataSet

            If Not oCldCofe.DatiOrdineAcq_Apri(idBusRifPerInsCig, dsDatiOrdine) Then
                Return False
            End If

            'Aggancio gli eventi 
            AddHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanging, AddressOf BeforeColUpdate_DatiOrdineAcq
            AddHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanged, AddressOf AfterColUpdate_DatiOrdineAcq

            Return True
        Catch Err As System.Exception
            ' Errors here go to GestErr instead of the throw-or-event pattern, and the function
            ' then returns the default False.
            GestErr(Err, Me)
        End Try
    End Function

#End Region

End Class
