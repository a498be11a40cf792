' Archives, shows and deletes the e-mails shown in the e-mail console through the business-file
' archive. Archiving reads the first EMAILS row and the EMAILDES recipients, and stops if the
' message-id is blank or the archive check on it fails. It then copies the attachments listed in
' the attachment panel into a new folder under oApp.AscDir, renders a header plus the browser's
' HTML into body.pdf, builds the archive XML and opens the archiving form. Viewing and deletion
' build the key values from the company code and message-id and pass them to the archive calls.
' Every method sends errors to GestException, and the Boolean functions then return False.
Imports Lanveren.BusinessObject
Imports System.IO
Imports System.Windows.Forms
Imports Lanveren.BusinessObject.utilities

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "GESTIONE ARCHIVIAZIONE/VISUALIZZAZIONE EMAIL"
    '------------------------------------------------------------------
    Public Overridable Sub ConsoleEmail_ArchiviazioneDaToolbar(ByRef ceXxvmai As NTSXXVMAI, ByRef ceXxvmai_wbEmail As WebBrowser)
        Dim ceXxcmai As CLEXXCMAI = Entity
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim listaAllegatiPath As List(Of String) = Nothing
        Dim pathCartellaFiles As String = ""
        Dim mittente As String = ""
        Dim destinatari As List(Of String) = Nothing
        Dim dataInviata As Date = Nothing
        Dim messageId As String = ""
        Dim bRicevuta As Boolean = Nothing
        Dim oggettoMail As String = ""
        Dim bodyMail As String = ""
        Dim pathPdfEmail As String = ""
        Dim actionBusinessFile As UtilityOutlook.OutlookIntegrazione
        Dim strHtmlBody As String = ""
        Dim idEmail As Integer = Nothing
        Try

            ' Each guard ends archiving quietly when its check fails, in this order: the Me(...)
            ' check on this method's name, the archive-button flag, the module check, then the
            ' business-file event check.
            If Not Me("ConsoleEmail_ArchiviazioneDaToolbar") Then Exit Sub
            If Not bVisualizzaTastoArchiviazione Then Exit Sub
            If Not IsModuloArchiviazioneEmailAbilitato() Then Exit Sub
            If Not ConsoleEmail_TestEventiBusinessFilePossibili() Then Exit Sub

            Dim codditt As String
            ' The company code comes from the first EMAILS row, so the table must hold at least
            ' one row; an empty table throws here and ends in GestException.
            codditt = NTSCStr(ceXxvmai.dsVmai.Tables("EMAILS").Rows(0)("codditt"))


            If Not ConsoleEmail_GetDati(ceXxvmai.dsVmai.Tables("EMAILS"), ceXxvmai.dsVmai.Tables("EMAILDES"), mittente, destinatari, dataInviata, messageId, idEmail, bRicevuta, oggettoMail, bodyMail) Then Exit Sub

            ' The message-id read by ConsoleEmail_GetDati is the key for this check, and a False
            ' result stops before ConsoleEmail_GetFiles creates any folder or file.
            If Not Email_VerificaEmailGiaArchiviata(messageId) Then Exit Sub
            If Not ConsoleEmail_GetFiles(ceXxvmai, ceXxvmai_wbEmail, mittente, oggettoMail, dataInviata, destinatari, pathCartellaFiles, listaAllegatiPath, pathPdfEmail) Then Exit Sub

            ' The string filled here as the main business object is what goes on as strHtmlBody to
            ' the XML builder; the browser HTML read in ConsoleEmail_GetFiles stays local to that
            ' method.
            If Not ConsoleEmail_CreaArrayValoriChiavi(ceXxvmai, False, strHtmlBody, objSalvataggio) Then Exit Sub

            ' The XML gets the folder and body.pdf path produced by ConsoleEmail_GetFiles and
            ' returns the action object in actionBusinessFile, which the form opened next uses
            ' together with the database id of the mail.
            If Not Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook(codditt, pathCartellaFiles, pathPdfEmail, mittente, destinatari, dataInviata, messageId, bRicevuta, oggettoMail, bodyMail, objSalvataggio, strHtmlBody, actionBusinessFile) Then Exit Sub

            Call Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(actionBusinessFile, idEmail)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the archive view for the shown e-mail, keyed on its company code and message-id;
    ''' unlike archiving, it does not test bVisualizzaTastoArchiviazione.
    ''' </summary>
    Public Overridable Sub ConsoleEmail_VisualizzazioneDaToolbar(ceXxvmai As NTSXXVMAI)
        Dim ceXxvmai_rowEmail As DataRow = Nothing
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim ceXxcmai As CLEXXCMAI = Entity
        Try
            If Not Me("ConsoleEmail_VisualizzazioneDaToolbar") Then Exit Sub
            If Not IsModuloArchiviazioneEmailAbilitato() Then Exit Sub
            If Not ConsoleEmail_TestEventiBusinessFilePossibili() Then Exit Sub

            ceXxvmai_rowEmail = ceXxvmai.dsVmai.Tables("EMAILS").Rows(0)

            If Not ConsoleEmail_CreaArrayValoriChiavi(objSalvataggio, NTSCStr(ceXxvmai_rowEmail("codditt")), NTSCStr(ceXxvmai_rowEmail("em_idmsgest"))) Then Exit Sub

            Call VisualizzazioneDaSdk("EMAILS", "", NTSCStr(ceXxvmai_rowEmail("codditt")), "*", "*", Nothing, objSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the lookup of company code and message-id for a database id to ocldHhBusF; after
    ''' an exception the function returns False.
    ''' </summary>
    Public Overridable Function ConsoleEmail_GetCoddittMessageIdEmail(idEmail As Integer, ByRef codditt As String, ByRef messageId As String) As Boolean
        Try
            Return ocldHhBusF.ConsoleEmail_GetCoddittMessageIdEmail(idEmail, codditt, messageId)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes the archived EMAILS entry for a mail; the key values are built from company code and
    ''' message-id first, and CancellaDati is not called if that fails.
    ''' </summary>
    Public Overridable Sub ConsoleEmail_Cancellazione(codditt As String, messageId As String)
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("ConsoleEmail_Cancellazione") Then Exit Sub
            If Not IsModuloArchiviazioneEmailAbilitato() Then Exit Sub
            If Not ConsoleEmail_CreaArrayValoriChiavi(objSalvataggio, codditt, messageId) Then Exit Sub
            Call CancellaDati("EMAILS", codditt, objSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every ByRef output from the first EMAILS row and builds the recipient list from the
    ''' EMAILDES rows; it shows a message and returns False when the message-id is blank.
    ''' </summary>
    Public Overridable Function ConsoleEmail_GetDati(dtEmail As DataTable, dtDestinatari As DataTable, ByRef mittente As String, ByRef destinatari As List(Of String), ByRef dataInviata As Date, ByRef messageId As String, ByRef idEmail As Integer, ByRef bRicevuta As Boolean, ByRef oggettoMail As String, ByRef bodyMail As String) As Boolean
        Try
            Dim dr As DataRow = dtEmail.Rows(0)
            mittente = NTSCStr(dr("em_mitt"))
            dataInviata = NTSCDate(dr("em_dtorsent"))
            messageId = NTSCStr(dr("em_idmsgest"))
            ' A mail counts as received when its sender differs, ignoring case, from
            ' em_mailserver; equal values such as Info and INFO give False, meaning sent.
            bRicevuta = NTSCStr(dr("em_mitt")).ToLower <> NTSCStr(dr("em_mailserver")).ToLower()
            oggettoMail = NTSCStr(dr("em_oggetto"))
            idEmail = NTSCInt(dr("em_id"))
            ' Trim makes a message-id of spaces only count as missing; the early return leaves
            ' bodyMail and destinatari unset.
            If messageId.Trim() = "" Then
                GestMessaggi("", False, "La mail non possiede il message-id")
                Return False
            End If


            Dim convHtmlToText As New Utility.HtmlToText
            ' bodyMail is the stored HTML body turned into plain text; the PDF is built from the
            ' browser's HTML instead.
            bodyMail = convHtmlToText.ConvertHtml(NTSCStr(dr("em_testomsg")))

            ' The list is created even without a recipients table, so on success callers get a
            ' list, empty when dtDestinatari is Nothing.
            destinatari = New List(Of String)
            If dtDestinatari IsNot Nothing Then
                For Each drDest As DataRow In dtDestinatari.Rows
                    destinatari.Add(NTSCStr(drDest("emd_dest")))
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Collects attachment paths from the panel and reads the HTML loaded in the browser, then
    ''' hands both to ConsoleEmail_EseguiGetFiles, whose folder, copied attachments and PDF path
    ''' come back through the ByRef arguments.
    ''' </summary>
    Public Overridable Function ConsoleEmail_GetFiles(ByRef ceXxvmai As NTSXXVMAI, ByRef ceXxvmai_wbEmail As WebBrowser, mittente As String, oggetto As String, dataInviata As String, destinatari As List(Of String), ByRef pathCartellaFiles As String, ByRef listaAllegatiDest As List(Of String), ByRef pathPdfEmail As String) As Boolean
        Try
            Dim tipoAllegato As String = ""
            Dim listaAllegatiOrig As New List(Of String)
            For Each ctrl As Control In ceXxvmai.pnAllegati.Controls
                tipoAllegato = ""
                ' Only controls whose runtime type name is NTSLabel contribute, and their Tag
                ' holds the attachment entry.
                If ctrl.GetType().Name = "NTSLabel" Then
                    tipoAllegato = CType(ctrl, NTSLabel).Tag.ToString()
                End If

                ' Entries whose text before the first colon is EMAIL are left out; a path such as
                ' C:\A\x.pdf splits to C and is kept.
                If tipoAllegato.Trim <> "" And tipoAllegato.Split(":"c)(0) <> "EMAIL" Then
                    listaAllegatiOrig.Add(tipoAllegato)
                End If
            Next
            Dim strHtmlBody As String = ""
            ' The page is read as ISO-8859-1, the same encoding used later to write body.html, so
            ' its bytes are written back as they were read.
            Using sr As StreamReader = New StreamReader(ceXxvmai_wbEmail.DocumentStream, System.Text.Encoding.GetEncoding("iso-8859-1"))
                strHtmlBody = sr.ReadToEnd()
            End Using
            If Not ConsoleEmail_EseguiGetFiles(mittente, destinatari, oggetto, dataInviata, listaAllegatiOrig, strHtmlBody, pathCartellaFiles, listaAllegatiDest, pathPdfEmail) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Creates the working folder and copies the attachments into it, then writes an HTML page with
    ''' a header and converts it to body.pdf, deleting the HTML afterwards; the folder, copied paths
    ''' and PDF path are returned ByRef.
    ''' </summary>
    Public Overridable Function ConsoleEmail_EseguiGetFiles(mittente As String, destinatari As List(Of String), oggettoMail As String, dataMail As Date, listaAllegatiOrig As List(Of String), strHtmlBody As String, ByRef pathCartellaFiles As String, ByRef listaAllegatiDest As List(Of String), ByRef pathPdfEmail As String) As Boolean
        Try
            '-----------------------------------------------------------------------------------------
            'CREO CARTELLA E VI COPIO I FILE
            '-----------------------------------------------------------------------------------------

            '*** Creo il nome della directory. Uso nome e data/ora per renderlo unico
            pathCartellaFiles = IO.Path.Combine(oApp.AscDir, "Email" & Date.Now.ToString("ddMMyyHHmmss"))

            Dim pathAllegato As String
            pathAllegato = ""

            ' The folder name changes only once a second, so two runs within the same second share
            ' one folder.
            If Not Directory.Exists(pathCartellaFiles) Then
                Directory.CreateDirectory(pathCartellaFiles)
            End If

            listaAllegatiDest = New List(Of String)
            For Each allegatoOrig As String In listaAllegatiOrig
                ' Attachments keep only their file name, so C:\A\x.pdf becomes <folder>\x.pdf. An
                ' attachment whose name is already in the list gets a numeric suffix, so x.pdf
                ' becomes x_1.pdf.
                pathAllegato = Path.Combine(pathCartellaFiles, Path.GetFileName(allegatoOrig))
                Dim nCopia As Integer = 0
                ' Collisions are checked only against names already copied in this run, ignoring
                ' case: after x.pdf and X.PDF (copied as X_1.PDF), a third x.pdf skips x_1.pdf and
                ' lands on x_2.pdf.
                While listaAllegatiDest.Exists(Function(p) String.Equals(p, pathAllegato, StringComparison.OrdinalIgnoreCase))
                    nCopia += 1
                    pathAllegato = Path.Combine(pathCartellaFiles, Path.GetFileNameWithoutExtension(allegatoOrig) & "_" & nCopia & Path.GetExtension(allegatoOrig))
                End While
                ' Overwrite is on, so a file already in the folder with the same name is replaced;
                ' the existence check afterwards turns a missing copy into a message and a False
                ' return.
                File.Copy(allegatoOrig, pathAllegato, True)
                If Not File.Exists(pathAllegato) Then
                    GestMessaggi("", False, "Il sistema non è riuscito a copiare l'allegato " & allegatoOrig)
                    Return False
                End If

                listaAllegatiDest.Add(pathAllegato)
            Next

            '-----------------------------------------------------------------------------------------
            'CONVERTO EMAIL IN PDF
            '-----------------------------------------------------------------------------------------
            Dim strDest As String = ""
            For Each dest As String In destinatari
                ' Recipients are joined with "; " and no leading separator, so a and b give "a;
                ' b", and an empty list gives an empty A: line.
                strDest &= IIf(strDest.Trim() = "", "", "; ") & dest
            Next

            '*** Creo un nuovo HTML document, includendo in header anche mittente e destinatari.
            Dim newHtmlBody = "<div>" &
                "<b>Da:</b> " & System.Net.WebUtility.HtmlEncode(mittente) & "<br>" &
                "<b>Inviato:</b> " & dataMail.ToString("dd/MM/yyyy HH:mm:ss") & "<br>" &
                "<b>A:</b> " & System.Net.WebUtility.HtmlEncode(strDest) & "<br>" &
                "<b>Oggetto:</b> " & System.Net.WebUtility.HtmlEncode(oggettoMail) & "<br><br>" &
            "</div>" &
            strHtmlBody
            '*** Scrivo il file
            Dim pathFileHtmlBody As String = IO.Path.Combine(pathCartellaFiles, "body.html")
            ' Sender, recipients and subject are HTML-encoded in the header, while the original
            ' body is appended unchanged after the header div.
            File.WriteAllText(pathFileHtmlBody, newHtmlBody, System.Text.Encoding.GetEncoding("iso-8859-1"))


            '*** Lego l'html (da prima scritto nella cartella temporanea) al documento da esportare in pdf
            Dim myWebPage As New NTSConvPdf.PdfDocument()
            ' The converter reads the page from the body.html path just written, so that file must
            ' stay in place until the conversion ends.
            myWebPage.Url = pathFileHtmlBody

            '*** Converto il documento HTML in PDF e salvo il file html/pdf in cartellaTemporanea\CartellaFiles
            Dim myOutputPdfFile As New NTSConvPdf.PdfOutput()

            pathPdfEmail = IO.Path.Combine(pathCartellaFiles, "body.pdf")
            myOutputPdfFile.OutputFilePath = pathPdfEmail

            ' convert the web page to pdf
            NTSConvPdf.PdfConvert.ConvertHtmlToPdf(myWebPage, myOutputPdfFile)
            ' body.html is removed only after the PDF exists; body.pdf and the copied attachments
            ' stay in the folder for the archive call.
            CancellazioneFile(pathFileHtmlBody)

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks that the EMAILS table exists and has rows, showing a message and returning False
    ''' otherwise, then builds the save information from its first row through
    ''' ConsoleEmail_EseguiGetInformazioniSalvataggio.
    ''' </summary>
    Public Overridable Function ConsoleEmail_CreaArrayValoriChiavi(ByRef ceXxvmai As NTSXXVMAI, bPerVisualizzazione As Boolean, ByRef oggettoPrincipaleBus As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Try
            Dim dtEmail As DataTable = ceXxvmai.dsVmai.Tables("EMAILS")
            If dtEmail Is Nothing OrElse dtEmail.Rows.Count = 0 Then
                GestMessaggi("", False, "Il datatable delle informazioni dell'email risulta essere vuoto")
                Return False
            End If

            If Not ConsoleEmail_EseguiGetInformazioniSalvataggio(dtEmail.Rows(0), bPerVisualizzazione, oggettoPrincipaleBus, informazioniSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    '------------------------------------------------------------------


#End Region
End Class
