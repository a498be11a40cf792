Imports System.Data
Imports System.IO
Imports Lanveren.BusinessObject.Utilities.Utility
Imports System.Xml
Imports System.Windows.Forms
Imports Lanveren.BusinessObject.MailUtility.Sdk
Imports Lanveren.BusinessObject.Utilities.Tecnology
Imports Lanveren.BusinessObject.Framework.Constants
Imports NtsFatturaElettronica
Imports System.Security.Cryptography.X509Certificates

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ' Entity: declared in CLEHHBUSF_Proprieta.vb (with its backing field).
'    Public Overridable Property Entity As CLE__BASN


#Region "Rendering/archiviazione fatture passive elettroniche"

#Region "Archiviazione automatica file elaborati"

    ''' <summary>
    ''' Builds the BusinessFile save keys for one attachment: codditt, nomeFattura, idSdi and the
    ''' attachment id go to CLEHHCRAR, which fills the list of a new ClsBusSalvataggio. It returns
    ''' False without a message when Test_BusinessFile fails or key creation fails.
    ''' </summary>
    Public Overridable Function FattElettrPassiveAllegati_CreaArrayValoriChiavi(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal lIdAllegati As Integer, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' The ByRef object is replaced, not extended, so keys from an earlier call are
            ' dropped. In the archiving loop below, each attachment therefore gets its own key set
            ' in place of the invoice keys.
            informazioniSalvataggio = New ClsBusSalvataggio

            If Not CLEHHCRAR.FattElettrPassiveAllegati_CreazioneChiaviSalvataggio(codditt, nomeFattura, idSdi, lIdAllegati, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives a received invoice file in BusinessFile under the "FATT_ELETTR_PASS" category, then
    ''' archives each attachment row stored for lIdDatiGenerali under "FEPA_ALLEGATI". It stops at
    ''' the first failure, so attachments archived before the failure stay archived. Some False
    ''' paths fill strErrore, while others return with it unchanged. An exception becomes its full
    ''' ToString text in strErrore.
    ''' </summary>
    Public Overridable Function FattElettrPassive_ArchiviazioneAutomatica(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal nomeFile As String, ByVal lIdDatiGenerali As Integer, ByRef strErrore As String) As Boolean

        Dim strListaDocu() As String = Nothing
        Dim idDocu As Integer = 0
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim lIdAllegati As Integer = 0
        Dim strnomeAll As String = ""
        Dim strBinaryAll As Byte() = Nothing
        Dim ldTableAllegati As DataTable = Nothing

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            'siccome in SaveBusinessFile uso lo stesso metodo del processo automatico anticipando la verifica che precede EseguiArchiviazioneAutomatica
            'qui devo fare prima la stessa verifica per evitare di fare PDF/A quando non deve salvare il file
            If Not ArchiviazioneAutomaticaPossibile("FATT_ELETTR_PASS", "", "*", "*", idDocu, False) Then
                ' This check runs first so no keys are built and no file is touched when archiving
                ' is not allowed. The same idDocu variable is then passed to both archive calls
                ' below.
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                Return False
            End If

            ' Keys for the main invoice file, built from the company code, invoice name and SDI
            ' id.
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, informazioniSalvataggio) Then
                Return False
            End If

            ' The path is checked only after the keys exist, and the error message names the
            ' missing path.
            If Not System.IO.File.Exists(nomeFile) Then
                strErrore = "File " & nomeFile & " non esistente/raggiungibile"
                Return False
            End If

            ' ReDim with upper bound 1 gives two slots. Only index 0 is filled, so slot 1 stays
            ' Nothing.
            ReDim strListaDocu(1)
            strListaDocu(0) = nomeFile

            ' The main file's archive call passes an extra True argument that the attachment call
            ' further down does not pass.
            If Not EseguiArchiviazioneAutomatica("FATT_ELETTR_PASS", "", "*", "*", informazioniSalvataggio, idDocu, strListaDocu, False, True, strErrore) Then
                Return False
            End If

            ' Attachments are read only after the invoice itself is archived. If the list query
            ' returns False or no table, the loop is skipped and the method still returns True.
            If ocldHhBusF.FattElettrPassive_GetListaAllegati(lIdDatiGenerali, ldTableAllegati) Then
                If Not ldTableAllegati Is Nothing Then
                    For Each rowAllegati As DataRow In ldTableAllegati.Rows
                        ' ValidaNomeFile strips invalid characters and GetFileName drops any
                        ' directory part, so the file always lands directly in the target folder.
                        strnomeAll = Path.GetFileName(ValidaNomeFile(NTSCStr(rowAllegati("NomeAttachment"))))
                        ' An attachment without an extension gets ".TXT". For example, "nota"
                        ' becomes "nota.TXT", while "fattura.pdf" is left unchanged.
                        If Path.GetExtension(strnomeAll).Length = 0 Then
                            strnomeAll &= ".TXT"
                        End If
                        lIdAllegati = NTSCInt(rowAllegati("ID_Allegati"))
                        ' The Attachment column value is assigned straight to the byte array, so
                        ' the column is expected to hold binary content.
                        strBinaryAll = rowAllegati("Attachment")

                        ' Replaces informazioniSalvataggio with keys that include this
                        ' attachment's ID_Allegati.
                        If Not FattElettrPassiveAllegati_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, lIdAllegati, informazioniSalvataggio) Then
                            Return False
                        End If

                        ' The nomeFile parameter is reused as the temporary path in oApp.AscDir.
                        ' Two attachments with the same sanitized name write to the same path in
                        ' turn.
                        nomeFile = Path.Combine(oApp.AscDir, strnomeAll)

                        File.WriteAllBytes(nomeFile, strBinaryAll)

                        If Not System.IO.File.Exists(nomeFile) Then
                            strErrore = "File allegato " & nomeFile & " non esistente/raggiungibile"
                            Return False
                        End If

                        ReDim strListaDocu(1)
                        strListaDocu(0) = nomeFile

                        ' Attachments use the "FEPA_ALLEGATI" category and share the invoice's
                        ' idDocu variable.
                        If Not EseguiArchiviazioneAutomatica("FEPA_ALLEGATI", "", "*", "*", informazioniSalvataggio, idDocu, strListaDocu, False, strErrore) Then
                            Return False
                        End If
                    Next
                End If
            End If

            Return True
        Catch ex As Exception
            ' The caller sees exception details only through strErrore. No message box is shown
            ' here.
            strErrore = ex.ToString()
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Uses the default of offering to save attachments.
    ''' </summary>
    Public Overridable Function FattElettrPassive_Renderizzazione(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Return FattElettrPassive_Renderizzazione(nomeFattura, idSdi, True)
    End Function

    ''' <summary>
    ''' Loads the archived invoice (object plus raw XML bytes), then renders it. Either failure is
    ''' shown to the user through GestMessaggi with the collected strErrore text.
    ''' </summary>
    Public Overridable Function FattElettrPassive_Renderizzazione(ByVal nomeFattura As String, ByVal idSdi As String, ByVal conAllegati As Boolean) As Boolean
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            If Not FattElettrPassive_RenderizzaFattura(nomeFattura, objFattElettr, streamXml, conAllegati, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes an empty folder, so the user is asked to choose one, and asks for the folder to be
    ''' opened afterwards.
    ''' </summary>
    <Obsolete>
    Public Overridable Function FattElettrPassive_ScaricaAllegati(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Return FattElettrPassive_ScaricaAllegati(nomeFattura, idSdi, "", True)
    End Function

    ''' <summary>
    ''' Discards the list of written file paths that the full overload returns.
    ''' </summary>
    Public Overridable Function FattElettrPassive_ScaricaAllegati(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strPathAllegati As String, ByVal bApriCartellaDestinazione As Boolean) As Boolean
        Dim listaPDF() As String = Nothing
        Return FattElettrPassive_ScaricaAllegati(nomeFattura, idSdi, strPathAllegati, bApriCartellaDestinazione, True, listaPDF)
    End Function

    ''' <summary>
    ''' With bVisualizzaMessaggio False, failures are reported only through the return value. A load
    ''' failure is shown with an empty message type, and a download failure is shown as "MSG_INFO".
    ''' </summary>
    Public Overridable Function FattElettrPassive_ScaricaAllegati(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strPathAllegati As String, ByVal bApriCartellaDestinazione As Boolean, ByVal bVisualizzaMessaggio As Boolean, ByRef listaPDF() As String) As Boolean
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                If bVisualizzaMessaggio Then
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            End If

            If Not ScaricaAllegati(nomeFattura, objFattElettr, strErrore, strPathAllegati, bApriCartellaDestinazione, listaPDF) Then
                If bVisualizzaMessaggio Then
                    GestMessaggi("MSG_INFO", True, strErrore)
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    'Applicazione della XSLT per la renderizzazione della fattura
    Public Overridable Function FattElettrPassive_RenderizzazioneXslt2(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        ' Renders the raw XML bytes through FattElettr_RenderizzaFatturaElettronica with True as
        ' its second argument. The parsed invoice object is loaded but not used here.
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            If Not FattElettr_RenderizzaFatturaElettronica(streamXml, True) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes the archived XML bytes unchanged to a file in oApp.AscDir and opens it. On an SBC
    ''' client it opens through VisualizzaFileSuSbc instead of Process.Start.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzazioneXML(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            ' The name is built from two digits each for day, month, year, hour, minute and
            ' second, plus ".xml".
            Dim pathFile As String = System.IO.Path.Combine(oApp.AscDir, Date.Now.ToString("ddMMyyhhmmss") & ".xml")
            System.IO.File.WriteAllBytes(pathFile, streamXml)

            If IsSBC() Then
                VisualizzaFileSuSbc(pathFile)
            Else
                Process.Start(pathFile)
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw XML bytes of the archived invoice, or Nothing. A load failure shows a
    ''' message, while an exception returns Nothing silently.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetXML(ByVal nomeFattura As String, ByVal idSdi As String) As Byte()
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return Nothing
            End If

            Return streamXml
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Renders every attachment of the first invoice body through
    ''' FattElettr_RenderizzaFatturaElettronicaAllegato. Nothing is extracted on an SBC client.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzazioneAllegati(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Dim strErrore As String = ""
        Dim objFattElettr As Object = Nothing
        Dim streamXml As Byte() = Nothing
        Dim versione As ClsVersione.VersioneFatturaElettronica = 2
        Dim bRenderizza As Boolean = False
        Dim idAllegato As Integer = 0
        Dim formatoAllegato As String = ""
        Dim nomeAllegato As String = ""

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, objFattElettr, streamXml, versione, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            ' The empty branch leaves bRenderizza False when the first body has no attachments.
            If objFattElettr.FatturaElettronicaBody(0).Allegati Is Nothing Then
            Else
                If IsSBC() Then
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                Else
                    bRenderizza = True
                End If
            End If

            If bRenderizza Then
                For Each objAllegato As Object In objFattElettr.FatturaElettronicaBody(0).Allegati
                    ' Numbering starts at 1. For invoice "IT01_ABC" with a first attachment of
                    ' format "pdf", the name is "IT01_ABC_1.pdf".
                    idAllegato += 1

                    If objAllegato.FormatoAttachment Is Nothing Then
                        formatoAllegato = ""
                    Else
                        ' A leading dot is added only when missing, so "PDF" becomes ".PDF" and
                        ' ".pdf" stays ".pdf".
                        formatoAllegato = CLN__STD.NTSCStr(IIf(objAllegato.FormatoAttachment.StartsWith("."), objAllegato.FormatoAttachment, "." & objAllegato.FormatoAttachment).ToString())
                    End If

                    nomeAllegato = nomeFattura & "_" & CStr(idAllegato) & formatoAllegato

                    ' The result of each render call is ignored, so the method returns True
                    ' whatever happens to individual attachments.
                    FattElettr_RenderizzaFatturaElettronicaAllegato(CType(objAllegato.Attachment, Byte()), nomeAllegato)
                Next
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    'legge l'oggetto fattura elettronica dal DB
    Public Function FattElettrPassive_GetFatturaArchiviata(ByVal nomeFattura As String, ByVal idSdi As String, ByRef objFattElettr As Object, ByRef streamXml As Byte(), ByRef versione As ClsVersione.VersioneFatturaElettronica, ByRef strErrore As String) As Boolean
        ' Reads the single file archived for this invoice and turns it into both the XML bytes and
        ' the invoice object, with the format version detected along the way. The extracted copy
        ' is deleted before returning.
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim strPathFolder As String = ""
        Dim listaDocu As List(Of String) = Nothing
        Dim fileArchiviato As String = ""
        Dim estensione As String = ""

        Try

            Dim bLeggiContenutoBinaryAll As Boolean = True

            ' Keys come from the current company in Entity plus the invoice name and SDI id. The
            ' five-argument overload receives True in its last parameter.
            If Not FattElettrPassive_CreaArrayValoriChiavi(Me.Entity.strDittaCorrente, nomeFattura, idSdi, informazioniSalvataggio, bLeggiContenutoBinaryAll) Then
                Return False
            End If

            'qui le regole privilegiate sono scavalcate (parametro bUsaStessaLogica = True)
            If Not GetFileCollegati("FATT_ELETTR_PASS", "", "*", "*", True, True, False, informazioniSalvataggio, strPathFolder, listaDocu) Then
                Return False
            End If

            ' An empty result covers two cases: nothing archived, or no rights on the category.
            ' The message mentions both.
            If listaDocu Is Nothing OrElse listaDocu.Count = 0 Then
                strErrore = "La fattura elettronica da renderizzare " & nomeFattura & " non è stata trovata tra i file di BusinessFile archiviati in modalità automatica oppure l'utente corrente non ha i diritti per visualizzare i file della categoria associata alle fatture passive elettroniche"
                Return False
            End If

            ' More than one match is rejected instead of picking one, because the correct file
            ' cannot be chosen.
            If listaDocu.Count > 1 Then
                strErrore = "Per la fattura elettronica da renderizzare " & nomeFattura & " è stato trovato più di un file archiviato in BusinessFile in modalità automatica"
                Return False
            End If

            fileArchiviato = listaDocu(0)
            estensione = Path.GetExtension(fileArchiviato)

            ' The extension is compared in lower case, so ".P7M" and ".XML" are also accepted. A
            ' signed .p7m goes to FattElettr_GetFattElettrFromP7m, which fills the object, the
            ' bytes and the version.
            If estensione.ToLower() = ".p7m" Then
                If Not Me.FattElettr_GetFattElettrFromP7m(fileArchiviato, objFattElettr, streamXml, versione, strErrore) Then
                    Return False
                End If
            ElseIf estensione.ToLower() = ".xml" Then
                ' For plain XML, the version is read from the file first, because it is needed to
                ' build the matching invoice object from the UTF-8 bytes.
                If Not ClsVersione.GetVersioneXmlFatturaElettr(fileArchiviato, versione) Then
                    Return False
                End If

                streamXml = GetUTF8ByteArrayDaFileXml(fileArchiviato)

                If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, strErrore) Then
                    Return False
                End If
            Else
                ' Any other extension is refused, and the error message shows the extension.
                strErrore = "Estensione " & estensione & " non valida"
                Return False
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString()
        Finally
            ' Finally runs on every exit, including the early returns. The extracted files in
            ' strPathFolder are therefore gone afterwards, and callers only get the bytes and the
            ' object.
            CancellazioneCartella(strPathFolder)
        End Try
    End Function

    ''' <summary>
    ''' Uses the default of offering to save attachments.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaFattura(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByVal streamXml As Byte(), ByRef strErrore As String) As Boolean
        Return FattElettrPassive_RenderizzaFattura(nomeFattura, objFattElettr, streamXml, True, strErrore)
    End Function

    ''' <summary>
    ''' The user is asked about the attachments before rendering, but they are written only after
    ''' the render succeeds. A render failure returns False before anything is saved.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaFattura(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByVal streamXml As Byte(), ByVal conAllegati As Boolean, ByRef strErrore As String) As Boolean
        Dim bRenderizza As Boolean = False
        Dim pathFolderDest As String = ""
        Dim idAllegato As Integer = 0
        Dim formatoAllegato As String = ""
        Dim nomeAllegato As String = ""

        Try

            ' Only the first invoice body's attachments are considered.
            If conAllegati AndAlso Not objFattElettr.FatturaElettronicaBody(0).Allegati Is Nothing Then
                If IsSBC() Then
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                Else
                    ' Only a "YES" answer enables saving. Any other answer just renders the
                    ' invoice.
                    If GestMessaggi("MSG_YESNO", False, "La fattura contiene allegati, si desidera salvarli in una cartella locale?").RetValue = "YES" Then
                        bRenderizza = True
                    End If
                End If
            End If

            If Not FattElettr_RenderizzaFatturaElettronica(streamXml) Then
                Return False
            End If

            ' A cancelled folder dialog (empty path) skips writing and still returns True.
            If bRenderizza And Not IsSBC() Then
                pathFolderDest = BrowseForFolder("Scegli cartella dove copiare gli allegati della fattura")

                If pathFolderDest.Trim() <> "" Then
                    For Each objAllegato As Object In objFattElettr.FatturaElettronicaBody(0).Allegati
                        idAllegato += 1

                        If objAllegato.FormatoAttachment Is Nothing Then
                            formatoAllegato = ""
                        Else
                            formatoAllegato = CLN__STD.NTSCStr(IIf(objAllegato.FormatoAttachment.StartsWith("."), objAllegato.FormatoAttachment, "." & objAllegato.FormatoAttachment).ToString())
                        End If

                        ' Files are named invoice name, underscore, 1-based counter, then the
                        ' normalized format. The attachment's own NomeAttachment is not used here.
                        nomeAllegato = nomeFattura & "_" & CStr(idAllegato) & formatoAllegato

                        ' WriteAllBytes replaces any existing file with the same name in the
                        ' chosen folder.
                        File.WriteAllBytes(Path.Combine(pathFolderDest, nomeAllegato), CType(objAllegato.Attachment, Byte()))
                    Next

                    Process.Start(pathFolderDest)
                End If
            End If

            Return True
        Catch ex As Exception
            ' On an exception, the error text is stored in strErrore, but no message is shown
            ' here.
            strErrore = ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Passes an empty folder, so the user is asked to choose one, and opens it afterwards.
    ''' </summary>
    <Obsolete>
    Public Overridable Function ScaricaAllegati(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByRef strErrore As String) As Boolean
        Return ScaricaAllegati(nomeFattura, objFattElettr, strErrore, "", True)
    End Function

    Public Overridable Function ScaricaAllegati(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByRef strErrore As String, ByRef folder As String, ByVal bApriCartella As Boolean) As Boolean
        Dim listaPDF() As String = Nothing
        Return ScaricaAllegati(nomeFattura, objFattElettr, strErrore, folder, bApriCartella, listaPDF)
    End Function

    ''' <summary>
    ''' Writes all attachments of the first body into a subfolder named after the invoice, which is
    ''' emptied first. Every written path is collected in listaPDF whatever its format.
    ''' </summary>
    Public Overridable Function ScaricaAllegati(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByRef strErrore As String, ByRef folder As String, ByVal bApriCartella As Boolean, ByRef listaPDF() As String) As Boolean
        Try
            ' listaPDF starts with one empty slot. Each write grows the array by one and fills the
            ' previous last slot. With two attachments it ends as [p1, p2, Nothing], so the last
            ' slot is always empty.
            ReDim listaPDF(0)

            If objFattElettr Is Nothing Then
                strErrore = "Il documento non è stato letto correttamente."
                Return False
            End If

            If objFattElettr.FatturaElettronicaBody(0).Allegati Is Nothing Then
                strErrore = "Il documento non ha allegati."
                Return False
            Else
                ' folder is ByRef, so a folder picked in the dialog is returned to the caller. An
                ' empty choice writes nothing and still returns True.
                If folder = "" Then
                    folder = BrowseForFolder("Scegli cartella dove copiare gli allegati della fattura")
                End If

                If folder.Trim() <> "" Then
                    Dim pathCartellaAllegati As String = Path.Combine(folder, nomeFattura)

                    'Controllo il contenuto della cartella
                    If Not Directory.Exists(pathCartellaAllegati) Then
                        Directory.CreateDirectory(pathCartellaAllegati)
                    Else
                        ' Delete all files.
                        Dim di As New IO.DirectoryInfo(pathCartellaAllegati)
                        ' Only files are deleted; subfolders are kept. The folder then holds just
                        ' this download.
                        Dim fiArr As IO.FileInfo() = di.GetFiles()
                        Dim fri As IO.FileInfo
                        For Each fri In fiArr
                            fri.Delete()
                        Next fri
                    End If

                    For Each objAllegato As Object In objFattElettr.FatturaElettronicaBody(0).Allegati
                        ' The file name comes from NomeAttachment after invalid characters are
                        ' removed.
                        Dim pathFileDest As String = Path.Combine(pathCartellaAllegati, Path.GetFileName(ValidaNomeFile(objAllegato.NomeAttachment)))
                        ' Since the folder was just emptied, a clash only happens when two
                        ' attachments share a name. The later one then gets a timestamp suffix,
                        ' for example "doc.pdf" becomes "doc_<yyyyMMddhhmmss>.pdf".
                        If File.Exists(pathFileDest) Then
                            Dim nomeFileDestinazione As String = Path.GetFileNameWithoutExtension(pathFileDest) & "_" & String.Format("{0:yyyyMMddhhmmss}", Date.Now) & Path.GetExtension(pathFileDest)
                            pathFileDest = Path.Combine(pathCartellaAllegati, nomeFileDestinazione)
                        End If

                        File.WriteAllBytes(pathFileDest, CType(objAllegato.Attachment, Byte()))
                        ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                        listaPDF(UBound(listaPDF) - 1) = pathFileDest
                    Next

                    If bApriCartella Then
                        Process.Start(pathCartellaAllegati)
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every character in Path.GetInvalidFileNameChars. For example, "a/b:c.pdf" becomes
    ''' "abc.pdf" on Windows. A Nothing input is returned unchanged because InStr gives 0, and an
    ''' exception yields "".
    ''' </summary>
    Public Overridable Function ValidaNomeFile(ByVal nomeFile As String) As String
        Try

            Dim characters As Char() = Path.GetInvalidFileNameChars
            For Each character As Char In characters
                If InStr(nomeFile, character) > 0 Then
                    nomeFile = nomeFile.Replace(character, "")
                End If
            Next
            Return nomeFile
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Overridable Function FattElettrPassive_GetParametri(ByVal strDittaBus As String, ByRef codDest As String, ByRef nomeXmlCert As String, ByRef imapAddress As String, ByRef imapPort As Integer,
                                                   ByRef userPec As String, ByRef pwdPec As String, ByRef mailbox As String, ByRef indirizzoPec As String, ByRef indirizzoSdi As String,
                                                   ByRef strPreavvisoNonConsegna As String, ByRef maxDimInBytes As Integer,
                                                   ByRef smtpAddress As String, ByRef smtpPort As Integer, ByRef smtpProtocol As Integer) As Boolean

        ' Calls the longer overload with the same values, passing empty strings for its three
        ' extra trailing parameters.
        Return FattElettrPassive_GetParametri(strDittaBus, codDest, nomeXmlCert, imapAddress, imapPort,
                                                   userPec, pwdPec, mailbox, indirizzoPec, indirizzoSdi,
                                                   strPreavvisoNonConsegna, maxDimInBytes,
                                                   smtpAddress, smtpPort, smtpProtocol, "", "", "")
    End Function
#End Region

End Class
