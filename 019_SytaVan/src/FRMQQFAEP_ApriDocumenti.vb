' Runs toolbar actions and grid behaviour for a list of electronic invoices shown in grvFatt,
' backed by the NOME_TAB table of dsFaep, with oCleFaep supplying settings and lookups. The two
' link actions check the focused invoice row, call Save(), and open a child form through
' oMenu.RunChild with a CLE__CLDP object. After the child returns, fields of that same object are
' read to decide whether to reload the invoice and open its registration. Each action that opens
' another form ends with Apri(), and tlbApriDocMag restores afterwards the grid focus it saved
' before that call. Row selection is kept in the xx_sel column as "S" or "N".
Imports SytaVan.CLN__STD
Imports DevExpress
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports SytaVan.CLN__STR
Imports SytaVan.CLS__CPAZ
Imports SytaVan.CLE__CLDP
Imports System.Runtime.InteropServices
Imports BasicFrame

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL


    'Oggetto Classe

    'Dataset Invio documenti




    Public Overridable Sub tlbApriBNQQFDIN_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbApriBNQQFDIN.ItemClick
        ' Passes data both ways with the child form: strPar1 is set before RunChild, and bPar1,
        ' lNumreg and strDatreg are read back from the same object after it.
        Dim cleTemp As New CLE__CLDP
        Dim strParam As String = ""
        Dim cNomeFattura As String = ""
        Dim cIdSdi As String = ""
        Dim cTipoDoc As String = ""
        Dim iNumreg As Integer = 0
        Dim strLegataMano As String = ""
        Dim iNumDocMag As Integer = 0
        Dim iContoBus As Integer = 0
        Dim strErrore As String = ""

        Try

            ' Without a focused data row there is nothing to link, so the click is ignored without
            ' a message.
            If (grvFatt.NTSGetCurrentDataRow Is Nothing) Then
                Exit Sub
            End If

            ' Text fields are trimmed so a value made only of blanks counts as empty below, and
            ' ie_legataMano is upper-cased so "s" and "S" both count as linked.
            cNomeFattura = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")).Trim()
            cIdSdi = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")).Trim()
            iContoBus = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus"))
            cTipoDoc = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_TipoDoc")).Trim()
            iNumreg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))
            iNumDocMag = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numDocDocMag"))
            ' The guards below run in order, each showing one message and stopping, so only the
            ' first failing condition is reported.
            strLegataMano = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_legataMano")).ToUpper()

            'Nome Xml / IdSdi non validi
            If (cNomeFattura = "" Or cIdSdi = "") Then
                oApp.MsgBoxInfo("Nome Xml e/o IdSdi del documento selezionato non valido/i")
                Exit Sub
            End If

            'Stato non valido
            If (NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato)) <> "A") Then
                oApp.MsgBoxInfo("Per procedere è necessario che il documento selezionato sia in stato ""Accettato""")
                Exit Sub
            End If

            'Conto Business
            If iContoBus = 0 Then
                oApp.MsgBoxInfo("Per procedere è necessario impostare il conto Business del fornitore")
                Exit Sub
            End If

            'Fattura Gia' collegata
            If iNumreg <> 0 Or iNumDocMag <> 0 Or strLegataMano = "S" Then
                ' A non-zero registration number, a non-zero warehouse document number, or the
                ' manual-link flag each mean the invoice is already linked.
                oApp.MsgBoxInfo("La fattura elettronica risulta già essere collegata")
                Exit Sub
            End If

            'Fattura Nota di Credito
            If cTipoDoc.ToUpper = "TD04" Then
                oApp.MsgBoxInfo("Funzione non disponibile per le Note di credito")
                Exit Sub
            End If

            'Acquisizione date
            Dim datregFat As Date = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
            Dim dataDoc As Date = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dataDoc"))
            Dim dateDtCompIva As Date
            ' When IsValidDataReg rejects the stored competence date, the registration date takes
            ' its place, and then the year and month checks below cannot fail.
            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))) Then
                dateDtCompIva = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))
            Else
                dateDtCompIva = datregFat
            End If

            'controllo competenza iva
            If datregFat <> DateSerial(1900, 1, 1) And dateDtCompIva <> DateSerial(1900, 1, 1) Then

                ' The checks run only if neither date equals 1900-01-01. The competence year must
                ' lie within one year of the registration year: with registration in 2024, a
                ' competence date in 2023, 2024 or 2025 passes, while 2022 or 2026 stops the
                ' action.
                If dateDtCompIva.Year < datregFat.Year - 1 Or dateDtCompIva.Year > datregFat.Year + 1 Then
                    strErrore = "Attenzione! L'anno della data di competenza IVA non deve essere inferiore all'anno della registrazione meno 1 o superiore all'anno della registrazione piu' 1"
                    oApp.MsgBoxInfo(strErrore)
                    Exit Sub
                End If

                ' Same year but different month only asks for confirmation, with No as the
                ' default. A different but allowed year never reaches this prompt, so registration
                ' in January 2024 with competence in December 2023 passes without asking.
                If dateDtCompIva.Year = datregFat.Year And dateDtCompIva.Month <> datregFat.Month Then
                    strErrore = "Attenzione! Il mese della data di competenza IVA è diverso da quello della data registrazione. Proseguire?"
                    If (oApp.MsgBoxInfoYesNo_DefNo(strErrore) = System.Windows.Forms.DialogResult.No) Then
                        Exit Sub
                    End If
                End If

                ' A document dated after its registration goes ahead only if the user confirms.
                If dataDoc > datregFat Then
                    strErrore = "La data del documento è superiore a quella di registrazione. Proseguire?"
                    If (oApp.MsgBoxInfoYesNo_DefNo(strErrore) = System.Windows.Forms.DialogResult.No) Then
                        Exit Sub
                    End If
                End If

            End If

            ' Save() runs only after every check and prompt has passed, so a cancelled prompt
            ' leaves nothing saved.
            Save()

            ' Semicolon-separated parameters for the child, e.g. name X, IdSdi 123 and business
            ' account 45 give "APRI;X;123;45".
            strParam = "APRI;" & cNomeFattura & ";" & cIdSdi & ";" & NTSCStr(iContoBus)

            'parametri
            cleTemp.strPar1 = "BNQQFAEP"

            oMenu.RunChild("BSQQFDIN", "CLSQQFDIN", "", DittaCorrente, "", "", cleTemp, strParam, True, True)

            Dim apriPrimaNota As Boolean = True
            Dim numreg As Integer = 0
            Dim datreg As Date = Date.Today

            ' The follow-up needs both the child's bPar1 result and the
            ' oCleFaep.bApriPrimaNotaDopoGenerazFattDiff setting; ApriSingolaFattElettr is called
            ' with the invoice name and IdSdi before the focused row is read again.
            If (cleTemp.bPar1 AndAlso oCleFaep.bApriPrimaNotaDopoGenerazFattDiff) Then
                ApriSingolaFattElettr(cNomeFattura, cIdSdi)
                ' Registration number and date come back from the child through cleTemp; the date
                ' arrives as a string and is converted with NTSCDate.
                numreg = NTSCInt(cleTemp.lNumreg)
                datreg = NTSCDate(cleTemp.strDatreg)

                ' Each check below can only turn apriPrimaNota off. The re-read row must exist,
                ' still be in state "A", not be manually linked, and carry a non-zero number with
                ' a valid date that both equal what the child returned. Any mismatch, e.g. numreg
                ' still 0 on the row, means no entry is opened.
                If (apriPrimaNota AndAlso grvFatt.NTSGetCurrentDataRow() Is Nothing) Then
                    apriPrimaNota = False
                End If
                If (apriPrimaNota AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(Me.ie_stato)) <> "A") Then
                    apriPrimaNota = False
                End If
                If (apriPrimaNota AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(Me.ie_legataMano)) = "S") Then
                    apriPrimaNota = False
                End If
                If (apriPrimaNota AndAlso NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg")) = 0) Then
                    apriPrimaNota = False
                End If
                If (apriPrimaNota AndAlso Not oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg")))) Then
                    apriPrimaNota = False
                End If
                If (apriPrimaNota) Then
                    If (NTSCInt(grvFatt.GetFocusedRowCellValue(Me.ie_numreg)) <> numreg OrElse
                        NTSCDate(grvFatt.GetFocusedRowCellValue(Me.ie_datreg)) <> datreg) Then
                        apriPrimaNota = False
                    End If
                End If

                If (apriPrimaNota) Then
                    ApriPrimaNotaDopoGenerazFattDiff(numreg, datreg)
                End If
            End If

            ' Reached on every path that got past the checks, whether or not the child produced a
            ' registration.
            Apri()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same validation chain and parameter string as tlbApriBNQQFDIN. Only the child form opened
    ''' and the follow-up after it differ.
    ''' </summary>
    Public Overridable Sub tlbApriBNQQFEIM_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbApriBNQQFEIM.ItemClick
        Dim cleTemp As New CLE__CLDP
        Dim strParam As String = ""
        Dim cNomeFattura As String = ""
        Dim cIdSdi As String = ""
        Dim cTipoDoc As String = ""
        Dim iNumreg As Integer = 0
        Dim strLegataMano As String = ""
        Dim iNumDocMag As Integer = 0
        Dim iContoBus As Integer = 0
        Dim strErrore As String = ""

        Try

            If (grvFatt.NTSGetCurrentDataRow Is Nothing) Then
                Exit Sub
            End If

            cNomeFattura = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")).Trim()
            cIdSdi = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")).Trim()
            iContoBus = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus"))
            cTipoDoc = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_TipoDoc")).Trim()
            iNumreg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))
            iNumDocMag = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numDocDocMag"))
            strLegataMano = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_legataMano")).ToUpper()

            'Nome Xml / IdSdi non validi
            If (cNomeFattura = "" Or cIdSdi = "") Then
                oApp.MsgBoxInfo("Nome Xml e/o IdSdi del documento selezionato non valido/i")
                Exit Sub
            End If

            'Stato non valido
            If (NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato)) <> "A") Then
                oApp.MsgBoxInfo("Per procedere è necessario che il documento selezionato sia in stato ""Accettato""")
                Exit Sub
            End If

            'Conto Business
            If iContoBus = 0 Then
                oApp.MsgBoxInfo("Per procedere è necessario impostare il conto Business del fornitore")
                Exit Sub
            End If

            'Fattura Gia' collegata
            If iNumreg <> 0 Or iNumDocMag <> 0 Or strLegataMano = "S" Then
                oApp.MsgBoxInfo("La fattura elettronica risulta già essere collegata")
                Exit Sub
            End If

            'Fattura Nota di Credito
            If cTipoDoc.ToUpper = "TD04" Then
                oApp.MsgBoxInfo("Funzione non disponibile per le Note di credito")
                Exit Sub
            End If

            'Acquisizione date
            Dim datregFat As Date = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
            Dim dataDoc As Date = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dataDoc"))
            Dim dateDtCompIva As Date
            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))) Then
                dateDtCompIva = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_dtcomiva"))
            Else
                dateDtCompIva = datregFat
            End If

            'controllo competenza iva
            If datregFat <> DateSerial(1900, 1, 1) And dateDtCompIva <> DateSerial(1900, 1, 1) Then

                If dateDtCompIva.Year < datregFat.Year - 1 Or dateDtCompIva.Year > datregFat.Year + 1 Then
                    strErrore = "Attenzione! L'anno della data di competenza IVA non deve essere inferiore all'anno della registrazione meno 1 o superiore all'anno della registrazione piu' 1"
                    oApp.MsgBoxInfo(strErrore)
                    Exit Sub
                End If

                If dateDtCompIva.Year = datregFat.Year And dateDtCompIva.Month <> datregFat.Month Then
                    strErrore = "Attenzione! Il mese della data di competenza IVA è diverso da quello della data registrazione. Proseguire?"
                    If (oApp.MsgBoxInfoYesNo_DefNo(strErrore) = System.Windows.Forms.DialogResult.No) Then
                        Exit Sub
                    End If
                End If

                If dataDoc > datregFat Then
                    strErrore = "La data del documento è superiore a quella di registrazione. Proseguire?"
                    If (oApp.MsgBoxInfoYesNo_DefNo(strErrore) = System.Windows.Forms.DialogResult.No) Then
                        Exit Sub
                    End If
                End If

            End If

            Save()

            strParam = "APRI;" & cNomeFattura & ";" & cIdSdi & ";" & NTSCStr(iContoBus)

            'parametri
            cleTemp.strPar1 = "BNQQFAEP"

            ' Opens a different child with the same parameters and caller tag.
            oMenu.RunChild("BSQQFEIM", "CLSQQFEIM", "", DittaCorrente, "", "", cleTemp, strParam, True, True)

            Dim datreg As Date = Date.Today

            ' The follow-up requires the child to have set both bPar2 and bPar3.
            If (cleTemp.bPar2 And cleTemp.bPar3) Then
                ApriSingolaFattElettr(cNomeFattura, cIdSdi)
                ' The registration handler is called directly with Nothing as sender and
                ' arguments, so it acts on whichever row is focused after ApriSingolaFattElettr.
                ' It is skipped when the grid is left with no rows.
                If (grvFatt.RowCount > 0) Then
                    tlbApriPrimaNota_ItemClick(Nothing, Nothing)
                End If
            End If

            Apri()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbApriDocMag_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbApriDocMag.ItemClick
        Dim cleTemp As New CLE__CLDP
        Dim strParam As String = ""
        Dim cTipoRegDocMag As String = ""
        Dim iAnnoDocMag As Integer = 0
        Dim cSerieDocMag As String = ""
        Dim iNumDocMag As Integer = 0
        Dim iFocusedRowHandle As Integer = 0


        Try


            If (grvFatt.NTSGetCurrentDataRow Is Nothing) Then
                Exit Sub
            End If

            ' Kept so the same grid position can be refocused after Apri() below.
            iFocusedRowHandle = grvFatt.FocusedRowHandle

            cTipoRegDocMag = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tiporkDocMag")).Trim()
            iAnnoDocMag = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_annoDocMag"))
            cSerieDocMag = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_serieDocMag"))
            iNumDocMag = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numDocDocMag"))

            ' Type, year and number are all required to identify the warehouse document; the
            ' series may be blank.
            If cTipoRegDocMag.Trim = "" Or iAnnoDocMag = 0 Or iNumDocMag = 0 Then
                oApp.MsgBoxInfo("La fattura elettronica non è collegata al documento di magazzino")
                Exit Sub
            End If

            'parametri
            cleTemp.strParam = "APRI;" & cTipoRegDocMag & ";" & iAnnoDocMag & ";" & cSerieDocMag & ";" & iNumDocMag

            ' The type code picks the child form: "L" or "J" open one, "K" or "(" open another.
            ' Any other type opens nothing, but the list is still reloaded.
            If cTipoRegDocMag = "L" Or cTipoRegDocMag = "J" Then 'J=Subcarico
                oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", DittaCorrente, "", "", cleTemp, strParam, True, True)
            End If

            If (cTipoRegDocMag = "K") Or (cTipoRegDocMag = "(") Then 'fattura differita / servizi
                oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", DittaCorrente, "", "", cleTemp, strParam, True, True)
            End If

            Apri()


            'settaggio della focusedRowHandle per riportare sulla riga giusta
            'il record che avevo selezionato uscendo dalla maschera di gestione
            If iFocusedRowHandle >= 0 Then
                ' A row handle is a position in the current view, so this returns to the same
                ' position, not necessarily the same record if the list changed while the other
                ' form was open.
                grvFatt.FocusedRowHandle = iFocusedRowHandle
            End If


        Catch ex As Exception
            ' Errors here go through GestError with the application's error info and log file,
            ' unlike the other handlers in this class.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ApriPrimaNotaDopoGenerazFattDiff(numReg As Integer, dataReg As Date)
        Dim cleTemp As New CLE__CLDP

        Try
            'parametri
            cleTemp.strPar1 = "BNQQFAEP"
            Dim strLinkParam As String = String.Empty
            ' Numbers are padded to six digits and the date uses the current culture's short
            ' format. E.g. numReg 42 gives "APRI;" plus the date plus ";000042"; a number above
            ' 999999 keeps all its digits.
            strLinkParam = "APRI;" & dataReg.ToShortDateString & ";" & numReg.ToString("000000")
            ' The focused data row is handed to the child in ctlPar1 together with the link
            ' string.
            cleTemp.ctlPar1 = grvFatt.NTSGetCurrentDataRow
            oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", "", DittaCorrente, "", "", cleTemp, strLinkParam, True, True)

            Apri()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AggiornaBarraStato(ByVal messaggio As String)
        Try
            lblStato.Text = messaggio
            ' DoEvents lets the label repaint while the caller is still busy on the UI thread. It
            ' also processes any other pending input, clicks included.
            Application.DoEvents()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub SetNumRigheTrovate()
        Try
            ' If the table is not loaded, the status text is cleared rather than showing a count
            ' of zero.
            If dsFaep.Tables.Contains(NOME_TAB) Then
                AggiornaBarraStato(String.Format("Documenti trovati: {0}", dsFaep.Tables(NOME_TAB).Rows.Count))
            Else
                AggiornaBarraStato("")
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvFatt_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles grvFatt.RowCellStyle
        Try
            Dim iBackcolor As Integer
            ' Negative handles are not data rows and are skipped. Rows whose Id_DatiGenerali is in
            ' oCleFaep.l_idDatiGenerali get a light green fill, set on both BackColor and
            ' BackColor2 so a gradient appearance stays one flat colour.
            If e.RowHandle >= 0 AndAlso
                oCleFaep.l_idDatiGenerali.Count > 0 Then
                Dim numIdDatGen As Integer = Convert.ToInt32(grvFatt.GetRowCellValue(e.RowHandle, Me.ie_Id_DatiGenerali))
                If oCleFaep.l_idDatiGenerali.Contains(numIdDatGen) Then
                    e.Appearance.BackColor = Color.FromArgb(184, 243, 175)
                    e.Appearance.BackColor2 = Color.FromArgb(184, 243, 175)
                End If
            End If

            If (e.Column.Name = "ie_statocontabile") Then
                ' The row's own xx_backcolor takes precedence. If it is zero, oCleFaep.iBackcolor
                ' is used, and if that is also zero the cell keeps its colour. The value is a
                ' Win32 colour, so 255 is read as pure red. When non-zero, it replaces the green
                ' fill in this column.
                iBackcolor = NTSCInt(grvFatt.GetRowCellValue(e.RowHandle, "xx_backcolor"))
                If iBackcolor = 0 Then iBackcolor = oCleFaep.iBackcolor
                If iBackcolor <> 0 Then e.Appearance.BackColor = ColorTranslator.FromWin32(iBackcolor)
            ElseIf e.Column.Name = "ie_tipodocbus" Then
                ' The document-type cell turns red when the row total, converted with NTSCInt, is
                ' below zero.
                If NTSCInt(grvFatt.GetRowCellValue(e.RowHandle, "ie_totale")) < 0 Then
                    e.Appearance.ForeColor = Color.Red
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub EsecuzioneSchedulataBatchFE_PassiveProvider()
        Try
            ' Imports and then closes the form without any prompt. Any exception is discarded, and
            ' if ImportaProvider throws, Close is never reached and the form stays open.
            Me.ImportaProvider()
            Me.Close()

        Catch ex As Exception
        End Try


    End Sub

    Public Overridable Sub GetDataTableStatiContabili(ByVal sValoreDefault As String, ByRef sError As String, ByRef dttTemp As System.Data.DataTable)
        Try
            ' A failed lookup only shows an error, and the method goes on so the caller still gets
            ' a table back through dttTemp.
            If Not oCleFaep.GetStatiContabiliDisponibili(dttTemp, sError) Then
                oApp.MsgBoxErr("Nessuna stato contabile disponibile. " & sError)
            End If

            If dttTemp IsNot Nothing AndAlso dttTemp.Rows.Count > 0 Then
                If (sValoreDefault <> "") Then
                    ' The default entry has code -1 and is inserted first. Assigning ItemArray
                    ' requires the returned table to have code and text as its first two columns.
                    Dim aValori As Object() = New Object() {-1, sValoreDefault}
                    Dim dtrNuova As DataRow = dttTemp.NewRow()
                    dtrNuova.ItemArray = aValori
                    dttTemp.Rows.InsertAt(dtrNuova, 0)
                End If
            Else
                ' With no rows, or no table at all, a new cod/val table replaces the ByRef
                ' argument and holds only the -1 entry, even when sValoreDefault is empty.
                dttTemp = New DataTable()
                dttTemp.Columns.Add("cod", GetType(Integer))
                dttTemp.Columns.Add("val", GetType(String))
                dttTemp.Rows.Add(New Object() {-1, sValoreDefault})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSelezionaTutto_ItemClick(sender As Object, e As EventArgs) Handles tlbSelezionaTutto.ItemClick
        Try
            ' "S" marks every row in the grid and "N" in the handler below clears them; both go
            ' through SelDesRighe.
            Me.SelDesRighe("S")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbDeselezionaTutto_ItemClick(sender As Object, e As EventArgs) Handles tlbDeselezionaTutto.ItemClick
        Try
            Me.SelDesRighe("N")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function GetFilteredRows(pSelType As String, Optional sFiltroAggiuntivo As String = "") As DataRow()
        Dim rc As DataRow() = Nothing
        Dim sFilter As String = String.Empty
        Try
            If Not dsFaep Is Nothing Then
                ' Builds a DataTable.Select expression: the extra filter first, then an xx_sel
                ' condition for "S" or "N". E.g. extra "ie_stato='A'" with "S" gives "ie_stato='A'
                ' AND xx_sel=" followed by CStrSQL("S"). Any other pSelType adds no condition, and
                ' an empty expression returns every row.
                If sFiltroAggiuntivo <> "" Then sFilter &= sFiltroAggiuntivo

                Select Case pSelType
                    Case "S", "N"
                        If sFilter <> "" Then sFilter &= " AND "
                        sFilter = sFilter & "xx_sel=" & CStrSQL(pSelType)
                End Select
                rc = dsFaep.Tables(NOME_TAB).Select(sFilter)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        ' Nothing is returned when dsFaep is Nothing or the select fails, so callers must check
        ' before looping.
        Return rc
    End Function

    Public Overridable Sub SelDesRighe(pOperazione As String)
        Dim sRowFilter As String = grvFatt.RowFilter
        Dim rowHandle As Integer
        Dim iPosition As Integer

        Try
            Me.Cursor = Cursors.WaitCursor
            ' When the grid filter uses any of these four columns, rows are updated by moving
            ' through the view and writing the current data row. Otherwise each row is written by
            ' its handle.
            If InStr(sRowFilter, "ie_tipodocbus") > 0 OrElse InStr(sRowFilter, "ie_stato") > 0 OrElse InStr(sRowFilter, "ie_statocontabile") > 0 OrElse InStr(sRowFilter, "ie_tiporkdocmag") > 0 Then
                ' With xx_sel sorted, changing it would reorder rows during the pass. Sort and
                ' filter are turned off when that sort is present and always turned back on
                ' afterwards.
                If grvFatt.SortedColumns.Contains(xx_sel) Then grvFatt.DisableColumnSortFilter()
                ' The binding position is saved and put back so the user's current row is kept.
                iPosition = dcFaep.Position
                grvFatt.MoveFirst()

                ' Runs RowCount times starting from the first row, writing xx_sel and then
                ' advancing on each pass.
                For rowHandle = 1 To grvFatt.RowCount
                    grvFatt.NTSGetCurrentDataRow()("xx_sel") = pOperazione
                    grvFatt.MoveNext()
                Next
                dcFaep.Position = iPosition
                grvFatt.EnableColumnSortFilter()
            Else
                For rowHandle = 0 To grvFatt.RowCount - 1
                    ' "I" inverts each row: "S" becomes "N", and any other value, blank included,
                    ' becomes "S". Any other operation value is written as given.
                    grvFatt.SetRowCellValue(rowHandle, "xx_sel", IIf(pOperazione = "I", IIf(NTSCStr(grvFatt.GetRowCellValue(rowHandle, "xx_sel")) = "S", "N", "S").ToString, pOperazione).ToString)
                Next
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset on both the success and failure paths.
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' Printing goes through Stampa with argument 1; errors are reported the same way as in
            ' the other handlers.
            Me.Stampa(1)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
