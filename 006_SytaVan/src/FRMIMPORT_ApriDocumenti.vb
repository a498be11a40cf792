' Part of the import form holding the toolbar, tab and closing handlers, and the commands that
' work on the current row of the discard grid grvScarto. Each command does nothing when no row is
' current. Otherwise it reads key fields of the row, packs them into a semicolon-separated APRI
' string and passes it to oMenu.RunChild, which opens the document, the customer record or the
' document navigation. On closing, bInserimenti is copied to oPar.bPar1 so the caller receives
' that flag.
Partial Public Class FRMIMPORT
    Inherits SytaVan.FRM__CHIL

    Public Overridable Sub tlbPulisciFiltri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPulisciFiltri.ItemClick
        Try
            PulisciFiltri()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tbImport_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbImport.SelectedPageChanged
        ' Refreshes the form state whenever the user switches tab.
        SetStato()
    End Sub

    Public Overridable Sub FRMIMPORT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            oPar.bPar1 = bInserimenti
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ApriDocumento()
        Dim sTipork As String = ""
        Dim lAnno As Integer = 0
        Dim sSerie As String = ""
        Dim lNumero As Integer = 0
        Dim par As CLE__CLDP = New CLE__CLDP
        Try
            If Me.grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            sTipork = CLN__STD.NTSCStr(Me.grvScarto.NTSGetCurrentDataRow("ic_tipork"))
            lAnno = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_anno"))
            sSerie = CLN__STD.NTSCStr(Me.grvScarto.NTSGetCurrentDataRow("ic_serie"))
            lNumero = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_numdoc"))

            ' For example, tipork B, serie A and numero 15 give APRI;B;<anno>;A;15; values are not
            ' padded here, unlike in NavigazioneDocumentale.
            Dim param As String = "APRI;" & sTipork & ";" & CStr(lAnno) & ";" & sSerie & ";" & CStr(lNumero)
            ' Types D, £ and P open in BSVEFDIN and every other type in BSVEBOLL, both with the
            ' same parameter string.
            If sTipork <> "D" And sTipork <> "£" And sTipork <> "P" Then
                oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", Me.DittaCorrente, "", "", par, param, True, True)
            Else
                oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", Me.DittaCorrente, "", "", par, param, True, True)
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ApriAnagraficaCliente()
        Dim par As String = ""
        Dim lCliente As Integer = 0
        Try
            If Me.grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            lCliente = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_conto"))
            ' For example, account 1234 gives APRI;C;1234.
            par = "APRI;C;" & lCliente.ToString
            oMenu.RunChild("SytaVan", "FRM__CLIE", "", Me.DittaCorrente, "", "BN__CLIE", Nothing, par, False, True)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub NavigazioneDocumentale()
        Dim sTipork As String = ""
        Dim lAnno As Integer = 0
        Dim sSerie As String = ""
        Dim lNumero As Integer = 0
        Dim sTipocf As String = ""
        Dim lCliFor As Integer = 0
        Dim dData As Date = #1/1/1900#

        Try
            If Me.grvScarto.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            sTipork = CLN__STD.NTSCStr(Me.grvScarto.NTSGetCurrentDataRow("ic_tipork"))
            lAnno = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_anno"))
            sSerie = CLN__STD.NTSCStr(Me.grvScarto.NTSGetCurrentDataRow("ic_serie"))
            lNumero = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_numdoc"))
            lCliFor = CLN__STD.NTSCInt(Me.grvScarto.NTSGetCurrentDataRow("ic_conto"))
            dData = CLN__STD.NTSCDate(Me.grvScarto.NTSGetCurrentDataRow("ic_datdoc"))

            ' Navigation is refused for types F, I, P, S, T, U and Z with an informational
            ' message.
            If sTipork = "F" Or sTipork = "I" Or sTipork = "P" Or sTipork = "S" Or sTipork = "T" Or sTipork = "U" Or sTipork = "Z" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
                Exit Sub
            End If

            ' The fields are fixed-width. An empty serie becomes one space, and number and account
            ' are zero-padded to nine digits (15 becomes 000000015), with Right keeping only the
            ' last nine. The date is dd/MM/yyyy right-aligned in ten characters, followed by
            ' constant filler fields. The last field is 4 for types D, K, £ and ( and 2 for all
            ' others.
            Dim param As String = "APRI;" & sTipork & ";" & lAnno.ToString & ";" & sSerie.PadRight(1) & ";" & Strings.Right(CLN__STD.NTSCInt(lNumero.ToString).ToString.PadLeft(9, "0"c), 9) & ";" & Strings.Right(lCliFor.ToString.PadLeft(9, "0"c), 9) & ";" & Strings.Right("          " & dData.ToString("dd/MM/yyyy"), 10) & ";000000000;0000;0000; ;000000000;0000;" & CStr(IIf(sTipork = "D" Or sTipork = "K" Or sTipork = "£" Or sTipork = "(", "4", "2"))
            oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), Me.DittaCorrente, "", "", Nothing, param, True, True)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub


End Class
