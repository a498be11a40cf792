' Brings the form's header controls into line with a document loaded from XML, from the Bus
' source, or both. It reads the first row of the console table into edit boxes and, when a Bus
' document is also loaded, writes the same values back into the ET and ETC header tables. The
' class also opens the passive electronic invoice viewer in one of two layouts and binds three XML
' tables to their grids through new BindingSource objects. The binding functions report failure
' only through a False result and their ByRef message, while the Subs pass exceptions to
' CLN__STD.GestErr. AggiornoValoriMix reads oCleFdin's tables directly, so it has effect only
' after they are filled.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress
Imports BusinessLogic
Imports DatiXML
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient

Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL


#Region "Eventi form"
    '------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub AggiornoValoriMix()
        Dim numDoc As Integer = 0
        Dim datDoc As Date = CLN__STD.NTSCDate("")
        ' strAlfPar, intNumPar and tm_numdocex keep the console values past the first block so the
        ' Bus write-back further down stores exactly what was shown; if the console has no rows
        ' they stay blank or zero and nothing is written back.
        Dim strAlfPar As String = ""
        Dim intNumPar As Integer = 0
        Dim tm_numdocex As String = ""
        Dim tm_datreg As Date = CLN__STD.NTSCDate("")
        Dim tm_dtcom_iva As Date = CLN__STD.NTSCDate("")
        Dim tmpDataCompApp As Date = CLN__STD.NTSCDate("")
        Dim tm_escomp As Integer = 0
        Dim intEsercizoCorrente As Integer = 0

        Try
            ' The supplier box starts enabled and is locked again below whenever a Bus or XML
            ' document is loaded, so it stays editable only when neither is loaded.
            GctlSetEnable(Me.edForn)

            'dati solo DDT da busf
            If bDocLoad_Bus Then
                ' Partner series, number, date and external number are editable only for a Bus
                ' load; the XML branch below can lock some of them again.
                GctlSetEnable(edTm_alfpar)
                GctlSetEnable(edTm_numpar)
                GctlSetEnable(edTm_datpar)
                GctlSetEnable(edTm_numdocex)
            Else
                edTm_alfpar.Enabled = False
                edTm_datpar.Enabled = False
                edTm_numpar.Enabled = False
                edTm_numdocex.Enabled = False
            End If

            'solo per xml/busf
            If (Not bDocLoad_Xml And Not bDocLoad_Bus) Then Exit Sub
            ' An early exit just above stops here when neither source is loaded. The join button
            ' and the XML total-delta label and box are shown only when both sources are loaded,
            ' and hidden otherwise.
            If bDocLoad_Xml And bDocLoad_Bus Then
                GctlSetVisible(Me.tlbXmlExecJoin)
                GctlSetVisible(Me.lbBusBottom_TotDoc_DeltaXml)
                GctlSetVisible(Me.edBusBottom_TotDoc_DeltaXml)
            Else
                Me.tlbXmlExecJoin.Visible = False
                Me.lbBusBottom_TotDoc_DeltaXml.Visible = False
                Me.edBusBottom_TotDoc_DeltaXml.Visible = False
            End If

            If bDocLoad_Bus Then
                ' Bus totals are recalculated before any XML value is applied, and the supplier is
                ' locked because it comes from the loaded document.
                Me.AggiornaTotaliBus(False)
                Me.edForn.Enabled = False
            End If
            ' A Bus-only load ends here, leaving the partner fields editable as set above.
            If Not bDocLoad_Xml Then Exit Sub

            'profrma/fattura accompagnatoria xml
            Me.edForn.Enabled = False
            ' In any XML load the partner date and external number come from the console row, so
            ' they are locked even when a Bus document is also loaded.
            edTm_datpar.Enabled = False
            edTm_numdocex.Enabled = False

            If oCleFdin.dttXml_DatiConsolle IsNot Nothing Then

                If oCleFdin.dttXml_DatiConsolle.Rows.Count > 0 Then
                    numDoc = CLN__STD.NTSCInt(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_contoBus"))
                    edForn.Text = CLN__STD.NTSCStr(numDoc)

                    ' The document date is used only when IsDate accepts the column. Otherwise the
                    ' partner date is editable only for a Bus load.
                    If IsDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_dataDoc")) Then
                        datDoc = CLN__STD.NTSCDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_dataDoc"))
                        tm_datreg = CLN__STD.NTSCDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_datReg"))
                        edTm_datpar.Text = CLN__STD.NTSCStr(datDoc.ToShortDateString)

                        ' XML-only load: edDatDoc takes the console date unless parameter
                        ' DataDocumentoBNQQFDIN returns "S" in strShouldBeChange. The registration
                        ' date is copied unless its short-date text is "01/01/1900", which is
                        ' treated as no date; that check matches only where the short-date format
                        ' produces that exact text.
                        If Not bDocLoad_Bus Then

                            Dim strShouldBeChange As String = "N"
                            Dim strFieldsMsk As String = ""
                            Dim strApplyMsk As String = ""
                            oCleFdin.ocleBusf.GetParamFE(Me.DittaCorrente, 0, "DataDocumentoBNQQFDIN", strShouldBeChange, strFieldsMsk, strApplyMsk)

                            If CLN__STD.NTSCStr(strShouldBeChange) <> "S" Then
                                edDatDoc.Text = CLN__STD.NTSCStr(datDoc.ToShortDateString)
                            End If
                            If tm_datreg.ToShortDateString <> "01/01/1900" Then
                                edDatreg.Text = CLN__STD.NTSCStr(tm_datreg.ToShortDateString)
                            End If
                        End If
                    Else
                        If bDocLoad_Bus Then
                            GctlSetEnable(edTm_datpar)
                        Else
                            edTm_datpar.Enabled = False
                        End If
                    End If
                    ' A non-blank series is shown and locked. A blank one leaves the box editable
                    ' only for a Bus load.
                    strAlfPar = CLN__STD.NTSCStr(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_SerieBus")).Trim
                    If strAlfPar.Trim <> "" Then
                        edTm_alfpar.Enabled = False
                        edTm_alfpar.Text = strAlfPar
                    Else
                        If bDocLoad_Bus Then
                            GctlSetEnable(edTm_alfpar)
                        Else
                            edTm_alfpar.Enabled = False
                        End If
                    End If

                    intNumPar = CLN__STD.NTSCInt(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_NumDocBus"))
                    ' The Integer is converted to Boolean here, so any non-zero number, even a
                    ' negative one, counts as present and locks the box; 0 leaves it editable only
                    ' for a Bus load.
                    If intNumPar Then
                        edTm_numpar.Enabled = False
                        edTm_numpar.Text = CLN__STD.NTSCStr(intNumPar)
                    Else
                        If bDocLoad_Bus Then
                            GctlSetEnable(edTm_numpar)
                        Else
                            edTm_numpar.Enabled = False
                        End If
                    End If
                    ' The external number is always copied, even when blank, so it overwrites
                    ' whatever the box held.
                    tm_numdocex = CLN__STD.NTSCStr(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_numdoc")).Trim
                    edTm_numdocex.Text = tm_numdocex

                    ' The IVA competence date is replaced only by a valid, non-sentinel console
                    ' date. The user is told only when accounting is checked and the value really
                    ' changed: for example, a box holding 15/03 replaced by 31/03 warns, while
                    ' 31/03 replaced by 31/03 stays silent.
                    If IsDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_dtcomiva")) Then
                        tm_dtcom_iva = CLN__STD.NTSCDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_dtcomiva"))
                        If tm_dtcom_iva.ToShortDateString <> "01/01/1900" Then
                            tmpDataCompApp = CLN__STD.NTSCDate(edDatCompIva.Text)
                            edDatCompIva.Text = CLN__STD.NTSCStr(tm_dtcom_iva.ToShortDateString)
                            If ckContabilizza.Checked AndAlso tmpDataCompApp <> tm_dtcom_iva Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 0, "La data competenza IVA è stata reimpostata con il valore presente in consolle !"))
                            End If
                        End If
                    End If

                    ' The fiscal year is applied only when it is positive and ValCodiceDb accepts
                    ' it against TABESCO; otherwise edEscomp keeps its value. The warning follows
                    ' the same rule as the IVA date.
                    If CLN__STD.NTSCInt(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_escomp")) > 0 Then
                        tm_escomp = CLN__STD.NTSCInt(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_escomp"))
                        intEsercizoCorrente = edEscomp.TextInt
                        If oMenu.ValCodiceDb(CLN__STD.NTSCStr(tm_escomp), Me.DittaCorrente, "TABESCO", "N", "", Nothing, "", "", "") Then
                            edEscomp.TextInt = tm_escomp
                            If ckContabilizza.Checked AndAlso intEsercizoCorrente <> tm_escomp Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 0, "L'esercizio di competenza è stato reimpostato con il valore presente in consolle !"))
                            End If
                        End If
                    End If

                End If
                ' For a Bus+XML load the console values go into row 0 of ET. The date is parsed
                ' back from the edit box text, so it stores what is displayed. The row-count check
                ' is repeated because the console table can exist but be empty.
                If bDocLoad_Bus Then
                    If oCleFdin.dttET IsNot Nothing Then
                        If oCleFdin.dttET.Rows.Count > 0 Then
                            If oCleFdin.dttXml_DatiConsolle.Rows.Count > 0 AndAlso IsDate(oCleFdin.dttXml_DatiConsolle.Rows(0).Item("ie_dataDoc")) Then
                                oCleFdin.dttET.Rows(0).Item("tm_datpar") = CLN__STD.NTSCDate(edTm_datpar.Text)
                            End If
                            If strAlfPar.Trim <> "" Then
                                oCleFdin.dttET.Rows(0).Item("tm_alfpar") = CLN__STD.NTSCStr(strAlfPar)
                            End If
                            If intNumPar Then
                                oCleFdin.dttET.Rows(0).Item("tm_numpar") = intNumPar
                            End If
                        End If
                    End If

                    If oCleFdin.dttETC IsNot Nothing Then
                        If oCleFdin.dttETC.Rows.Count > 0 Then
                            ' A non-blank external number is stored both in oCleFdin.strNumdocex
                            ' and in row 0 of ETC, so the two stay equal.
                            If tm_numdocex.Trim <> "" Then
                                oCleFdin.strNumdocex = tm_numdocex
                                oCleFdin.dttETC.Rows(0).Item("tm_numdocex") = CLN__STD.NTSCStr(tm_numdocex)
                            End If
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            ' Values already written to controls or tables before the exception are not rolled
            ' back.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub ViewFatturaElettronica(ByVal newLayojut As Boolean)
        ' idTbl, the DB type, the SQL set and tipo_doc are passed as zero or empty. The invoice is
        ' identified by oCleFdin's passive invoice name and SDI id.
        Dim idTbl As Short = 0
        Dim tipodbfatturazione As String = ""
        Dim setSqlFatturazione As String = ""
        Dim tipo_doc As Integer = 0
        Try

            ' True selects the XSLT2 viewer and False the older one. In both cases a False return
            ' shows the same message.
            If newLayojut Then
                If Not oCleFdin.ocleBusf.DocMag_VisualizzaFattElettrPassXslt2(Me.DittaCorrente,
                                                                 idTbl,
                                                                 tipodbfatturazione,
                                                                 setSqlFatturazione,
                                                                 tipo_doc,
                                                                 oCleFdin.NomeFattElettrPassiva_qq,
                                                                 oCleFdin.IdSdiFattElettrPassiva_qq) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 0, "Non è stato possibile aprire il documento richiesto"))
                End If
            Else
                If Not oCleFdin.ocleBusf.DocMag_VisualizzaFattElettrPass(Me.DittaCorrente,
                                                                 idTbl,
                                                                 tipodbfatturazione,
                                                                 setSqlFatturazione,
                                                                 tipo_doc,
                                                                 oCleFdin.NomeFattElettrPassiva_qq,
                                                                 oCleFdin.IdSdiFattElettrPassiva_qq) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 0, "Non è stato possibile aprire il documento richiesto"))
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Overridable Function CaricaXmlCastIvaFatt(dttXmlCastIvaFatt As DataTable, ByRef strErrore As String) As Boolean
        Try
            ' Each call replaces the previous BindingSource, so the grid shows only the table
            ' passed last. If an exception occurs, the function returns its default False and
            ' strErrore holds the exception message.
            dcXmlCastIvaFatt = New BindingSource()
            dcXmlCastIvaFatt.DataSource = dttXmlCastIvaFatt
            Me.grXmlFattCastIva.DataSource = dcXmlCastIvaFatt
            CaricaXmlCastIvaFatt = True
        Catch ex As Exception
            strErrore = ex.Message
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    Public Overridable Function CaricaXmlScaden(dttXmlScaden As DataTable, ByRef strErrore As String) As Boolean
        Try
            ' Same pattern as the IVA grid: a fresh BindingSource for the due-date grid, True on
            ' success, and False with the message on an exception.
            dcXmlScaden = New BindingSource()
            dcXmlScaden.DataSource = dttXmlScaden
            Me.grXmlFattScaden.DataSource = dcXmlScaden
            CaricaXmlScaden = True
        Catch ex As Exception
            strErrore = ex.Message
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    Public Overridable Function CaricaXmlDDT_T(dttXmlDDT_T As DataTable, ByRef strErrore As String) As Boolean
        Try
            ' Binds the XML DDT header table to the DDT list grid. Its focus-change handler below
            ' runs whenever the current row moves.
            dcXmlDDT_T = New BindingSource()
            dcXmlDDT_T.DataSource = dttXmlDDT_T
            Me.grXmlDDT_Elenco.DataSource = dcXmlDDT_T
            CaricaXmlDDT_T = True
        Catch ex As Exception
            strErrore = ex.Message
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    Public Overridable Sub grvXmlDDT_T_SOLNONEXFocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles grvXmlDDT_Elenco.NTSFocusedRowChanged
        ' On each focus change in the DDT list, the XML DDT state is reset before the check
        ' buttons are added again; any error goes to GestErr.
        Try
            XmlReset_DDT()
            AddBtnChek()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
#End Region


#Region "Designer"
    '------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------
#End Region

End Class
