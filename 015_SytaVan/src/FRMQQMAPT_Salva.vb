' Compiled one way, this code defines only the enum of mapping tables; compiled the other way, it
' adds the saving and loading logic to the mapping form. Salva reads the selected tab's Tag and
' sends it to one of eleven grid and binding-source pairs. The grid's answer then decides whether
' the table is saved through oCleMapt, restored, or the operation is abandoned. loadGrid refills
' the shared dsMapt dataset through oCleMapt and rebinds every binding source and grid, and it
' runs again after each successful save. The enum member names, the Tag strings Salva compares,
' and the dataset table names are the same eleven strings.
#If Not BNQQMAPT Then
''' <summary>
''' Each member name matches, character for character, a Case string in Salva and a table name read
''' in loadGrid, so renaming one requires changing all three.
''' </summary>
Public Enum TabellaInMap
    ModalitaPagamentoFP
    ModalitaPagamento
    Natura
    CausalePagamento
    CondizionePagamento
    TipoCassa
    TipoRitenuta
    TipoDocumento
    Carattere
    TipiDocumentoPrimaNota
    ContatoriPrimaNota
End Enum
#Else

Partial Public Class FRMQQMAPT
    Inherits FRM__CHIL

#Region " Dichiarazione CLE "
#End Region

    ''' <summary>
    ''' Returns True after a save, after a declined save (No), or when nothing needed saving.
    ''' Returns False on Cancel, on a failed check or save, or when the prima nota mapping cannot be
    ''' built.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ValidaLastControl()
            ' If the selected tab has no Tag, the NullReferenceException is caught below and the
            ' function returns False.
            Dim nomeTab As String = tbMap.SelectedTabPage.Tag.ToString()
            Dim result As DialogResult

            ' If no Case matches, result keeps its default DialogResult.None, so neither branch
            ' below runs and Salva returns True without saving.
            Select Case nomeTab
                Case "ModalitaPagamento"
                    result = grvTipPag.NTSSalvaRigaCorrente(dcMapt_TipPag, oCleMapt.RecordIsChanged, False)
                Case "ModalitaPagamentoFP"
                    result = grvModPag.NTSSalvaRigaCorrente(dcMapt_ModPag, oCleMapt.RecordIsChanged, False)
                Case "Natura"
                    result = grvCodIva.NTSSalvaRigaCorrente(dcMapt_CodIva, oCleMapt.RecordIsChanged, False)
                Case "CausalePagamento"
                    result = grvCausPag.NTSSalvaRigaCorrente(dcMapt_CausPag, oCleMapt.RecordIsChanged, False)
                Case "CondizionePagamento"
                    result = grvCondPag.NTSSalvaRigaCorrente(dcMapt_CondPag, oCleMapt.RecordIsChanged, False)
                Case "TipoCassa"
                    result = grvTipCass.NTSSalvaRigaCorrente(dcMapt_TipCass, oCleMapt.RecordIsChanged, False)
                Case "TipoRitenuta"
                    result = grvTipRit.NTSSalvaRigaCorrente(dcMapt_TipRit, oCleMapt.RecordIsChanged, False)
                Case "TipoDocumento"
                    result = grvTipDoc.NTSSalvaRigaCorrente(dcMapt_TipDoc, oCleMapt.RecordIsChanged, False)
                Case "Carattere"
                    result = grvCarSpec.NTSSalvaRigaCorrente(dcMapt_CarSpec, oCleMapt.RecordIsChanged, False)
                Case "TipiDocumentoPrimaNota"
                    result = grvGtdfe.NTSSalvaRigaCorrente(dcMapt_TipiDocPrimaNota, oCleMapt.RecordIsChanged, False)
                Case "ContatoriPrimaNota"
                    result = grvNumeratorePN.NTSSalvaRigaCorrente(dcMapt_ContatoriPrimaNota, oCleMapt.RecordIsChanged, False)
            End Select

            Select Case result
                Case System.Windows.Forms.DialogResult.Yes
                    ' A failed check stops the save before anything is written.
                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If

                    If Not oCleMapt.SalvaTabella(False, nomeTab) Then Return False

                    Dim strMessaggio As String = ""
                    ' This step runs only for this tab and only after SalvaTabella has already
                    ' succeeded. If the mapping fails, the grid is reloaded, an error is shown
                    ' only when a message was returned, and False is returned even though the
                    ' table itself was saved.
                    If nomeTab = "TipiDocumentoPrimaNota" AndAlso Not CreaMappaturaTipiDocPrimaNota(strMessaggio) Then
                        loadGrid()
                        If strMessaggio <> "" Then oApp.MsgBoxErr(strMessaggio)
                        Return False
                    End If

                    ' Reloading replaces every table in dsMapt, so unsaved edits on other tabs are
                    ' discarded.
                    loadGrid()
                ' The current table is restored using the binding source's Position and Filter, so
                ' the row being restored is the one currently selected in the filtered view.
                Case System.Windows.Forms.DialogResult.No
                    Select Case nomeTab
                        Case "ModalitaPagamento"
                            oCleMapt.RipristinaByTabName(dcMapt_TipPag.Position, dcMapt_TipPag.Filter, nomeTab)
                        Case "ModalitaPagamentoFP"
                            oCleMapt.RipristinaByTabName(dcMapt_ModPag.Position, dcMapt_ModPag.Filter, nomeTab)
                        Case "Natura"
                            oCleMapt.RipristinaByTabName(dcMapt_CodIva.Position, dcMapt_CodIva.Filter, nomeTab)
                        Case "CausalePagamento"
                            oCleMapt.RipristinaByTabName(dcMapt_CausPag.Position, dcMapt_CausPag.Filter, nomeTab)
                        Case "CondizionePagamento"
                            oCleMapt.RipristinaByTabName(dcMapt_CondPag.Position, dcMapt_CondPag.Filter, nomeTab)
                        Case "TipoCassa"
                            oCleMapt.RipristinaByTabName(dcMapt_TipCass.Position, dcMapt_TipCass.Filter, nomeTab)
                        Case "TipoRitenuta"
                            oCleMapt.RipristinaByTabName(dcMapt_TipRit.Position, dcMapt_TipRit.Filter, nomeTab)
                        Case "TipoDocumento"
                            oCleMapt.RipristinaByTabName(dcMapt_TipDoc.Position, dcMapt_TipDoc.Filter, nomeTab)
                        Case "Carattere"
                            oCleMapt.RipristinaByTabName(dcMapt_CarSpec.Position, dcMapt_CarSpec.Filter, nomeTab)
                        Case "TipiDocumentoPrimaNota"
                            oCleMapt.RipristinaByTabName(dcMapt_TipiDocPrimaNota.Position, dcMapt_TipiDocPrimaNota.Filter, nomeTab)
                        Case "ContatoriPrimaNota"
                            oCleMapt.RipristinaByTabName(dcMapt_ContatoriPrimaNota.Position, dcMapt_ContatoriPrimaNota.Filter, nomeTab)
                    End Select
                Case System.Windows.Forms.DialogResult.Cancel
                    Return False
            End Select
            Return True
        Catch ex As Exception
            ' After the error is reported, the Function ends without a Return, so the Boolean
            ' default False is returned.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub loadGrid()
        Try

            ' The dataset is created on the first call only and reused afterwards; LoadDati
            ' refills it in place.
            If dsMapt Is Nothing Then dsMapt = New DataSet

            ' When loading fails, the form closes and none of the bindings below are updated.
            If Not oCleMapt.LoadDati(dsMapt) Then
                Me.Close()
                Return
            End If

            ' DataTableCollection lookup by name returns Nothing for a missing table, which leaves
            ' that binding source with no data.
            dcMapt_ModPag.DataSource = dsMapt.Tables("ModalitaPagamentoFP")
            dcMapt_TipPag.DataSource = dsMapt.Tables("ModalitaPagamento")
            dcMapt_CodIva.DataSource = dsMapt.Tables("Natura")
            dcMapt_CausPag.DataSource = dsMapt.Tables("CausalePagamento")
            dcMapt_CondPag.DataSource = dsMapt.Tables("CondizionePagamento")
            dcMapt_TipCass.DataSource = dsMapt.Tables("TipoCassa")
            dcMapt_TipRit.DataSource = dsMapt.Tables("TipoRitenuta")
            dcMapt_TipDoc.DataSource = dsMapt.Tables("TipoDocumento")
            dcMapt_CarSpec.DataSource = dsMapt.Tables("Carattere")
            dcMapt_TipiDocPrimaNota.DataSource = dsMapt.Tables("TipiDocumentoPrimaNota")
            dcMapt_ContatoriPrimaNota.DataSource = dsMapt.Tables("ContatoriPrimaNota")

            ' Each grid is bound through its binding source, so the Position and Filter that Salva
            ' reads reflect what the grid shows.
            grModPag.DataSource = dcMapt_ModPag
            grTipPag.DataSource = dcMapt_TipPag
            grdCodIva.DataSource = dcMapt_CodIva
            grdCausPag.DataSource = dcMapt_CausPag
            grdCondPag.DataSource = dcMapt_CondPag
            grdTipCass.DataSource = dcMapt_TipCass
            grdTipRit.DataSource = dcMapt_TipRit
            grdTipDoc.DataSource = dcMapt_TipDoc
            grdCarSpec.DataSource = dcMapt_CarSpec
            grGtdfe.DataSource = dcMapt_TipiDocPrimaNota
            grdNumeratorePN.DataSource = dcMapt_ContatoriPrimaNota

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' This overload discards the error text, so callers cannot show why the mapping failed.
    ''' </summary>
    Public Overridable Function CreaMappaturaTipiDocPrimaNota() As Boolean

        Dim strMessaggio As String = ""
        Return CreaMappaturaTipiDocPrimaNota(strMessaggio)

    End Function

    ''' <summary>
    ''' Collects the causale of every row visible through the binding source. A Filter therefore
    ''' excludes hidden rows. Two visible rows with causale 5 and 12 give the list {5, 12}.
    ''' </summary>
    Public Overridable Function CreaMappaturaTipiDocPrimaNota(ByRef strMessaggio As String) As Boolean

        Me.Cursor = Cursors.WaitCursor
        Try

            Dim lst As New List(Of Int16)
            For i As Integer = 0 To dcMapt_TipiDocPrimaNota.Count - 1
                Dim rowV As DataRowView = CType(dcMapt_TipiDocPrimaNota.Item(i), DataRowView)
                ' A DBNull causale or one above 32767 makes Convert.ToInt16 throw, which is
                ' handled below and leads to a False result.
                lst.Add(Convert.ToInt16(rowV.Row("causale")))
            Next

            Return oCleMapt.CreaMappaturaTipDocPrimaNota_BusinessFile(lst, strMessaggio)

        Catch ex As Exception
            ' After the error is reported, the Function returns its default False, and Finally
            ' still restores the cursor.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function


End Class
#End If
