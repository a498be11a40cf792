Imports SytaVan.CLN__STD

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    ''' <summary>
    ''' The list is only read here, walking from the last item to the first. Any failed step logs
    ''' its message and ends the whole loop with Exit For, so the remaining invoices are left for a
    ''' later run. The progress of the run can only be followed in the log file.
    ''' </summary>
    Public Overridable Sub NormalizzaDuplicati(ByRef fatturePassive As List(Of DocumentoPassivoApiModel))
        ' Declared outside the Try so that both the Catch and the Finally can tell whether the log
        ' file was opened and can close it.
        Dim sw As System.IO.StreamWriter = Nothing

        Dim STRLog As String = ""

        Try
            Dim strEstensione As String = ""
            Dim objFatturaPassivaModel As DocumentoPassivoApiModel

            Dim strNomeFt As String = ""
            Dim strIdSdi As String = ""
            Dim intIdDatiGenerali As Integer = 0
            Dim intTestataPn As Integer = 0
            Dim datDataReg As Date = Nothing
            Dim strTipoDocMag As String = ""
            Dim intAnnoDocMag As Integer = 0
            Dim strSerieDocMag As String = ""
            Dim intNumDocMag As Integer = 0
            Dim strLegataMano As String = ""
            Dim objDataRowWithExt As DataRow = Nothing

            Dim strNomeFtNoExt As String = ""
            Dim strIdSdiNoExt As String = ""
            Dim intIdDatiGeneraliNoExt As Integer = 0
            Dim intTestataPnNoExt As Integer = 0
            Dim datDataRegNoExt As Date = Nothing
            Dim strTipoDocMagNoExt As String = ""
            Dim intAnnoDocMagNoExt As Integer = 0
            Dim strSerieDocMagNoExt As String = ""
            Dim intNumDocMagNoExt As Integer = 0
            Dim strLegataManoNoExt As String = ""
            Dim objDataRowNoExt As DataRow = Nothing

            Dim nomeFt = ""
            Dim nomeFtNoExt = ""
            Dim currIndex As Integer = -1

            Dim tmpName As String = ""
            Dim maskedFtName As String = ""
            Dim unMaskedFtName As String = ""
            Dim idFattura As Integer = 0

            Dim nRiga As Integer = 0


            ' The file goes under oApp.AscDir, with a name stamped to the second, e.g.
            ' FixFepaExtErrLog_2000-01-31_235959.Txt. The StreamWriter constructor used here
            ' overwrites a file that already has that name.
            Dim strPath = oApp.AscDir & "\" & "FixFepaExtErrLog_" & Now.ToString("yyyy-MM-dd_HHmmss") & ".Txt"
            sw = New IO.StreamWriter(strPath)

            ' nRiga is set to 0 above and never changed, so this header is written exactly once,
            ' at the top of the file.
            If nRiga = 0 Then
                STRLog = Now.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf
                sw.Write(STRLog)

                STRLog = "FE Passive : Controllo/Fix presenza duplicati con estensione .XML" & vbCrLf
                sw.Write(STRLog)

                STRLog = "-----------------------------------------------------------------" & vbCrLf
                sw.Write(STRLog)
            End If

            For i = fatturePassive.Count - 1 To 0 Step -1
                objFatturaPassivaModel = fatturePassive(i)

                ' Invoices with a missing or empty NomeFile are skipped without any log line.
                If Not objFatturaPassivaModel.NomeFile Is Nothing AndAlso objFatturaPassivaModel.NomeFile.Length > 0 Then
                    maskedFtName = objFatturaPassivaModel.NomeFile

                    currIndex = -1
                    unMaskedFtName = maskedFtName

                    ' The name is cut at the first ".p7m" and then at the first ".xml", matched
                    ' without regard to case. For example, "AB_1.xml.p7m" becomes "AB_1.xml" and
                    ' then "AB_1", and "AB_1.XML" becomes "AB_1". Anything after the matched
                    ' suffix is dropped as well.
                    currIndex = unMaskedFtName.ToLower().IndexOf(".p7m")
                    If currIndex >= 0 Then
                        unMaskedFtName = unMaskedFtName.Substring(0, currIndex)
                    End If
                    currIndex = unMaskedFtName.ToLower().IndexOf(".xml")
                    If currIndex >= 0 Then
                        unMaskedFtName = unMaskedFtName.Substring(0, currIndex)
                    End If

                    ' Both rows are cleared before each lookup, so a row left over from the
                    ' previous invoice can never be mistaken for a result of this one.
                    objDataRowNoExt = Nothing
                    objDataRowWithExt = Nothing

                    tmpName = ""

                    strEstensione = ".XML"
                    ' A False result means the lookup itself failed, and tmpName holds the
                    ' message. From the way the rows are used below, objDataRowWithExt is the
                    ' record whose name carries .XML and objDataRowNoExt is the one without it.
                    ' Either row may come back as Nothing.
                    If Not oCldFaep.VerificaGiaImportataWithXmlExt(strDittaCorrente, unMaskedFtName, strEstensione, objDataRowNoExt, objDataRowWithExt, tmpName) Then

                        STRLog = "In esame fattura : [" & maskedFtName & "]" & vbCrLf
                        sw.Write(STRLog)

                        STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                        sw.Write(STRLog)
                        Exit For
                    End If

                    ' Without a record carrying the extension there is no duplicate to handle, and
                    ' the invoice produces no log output.
                    If Not objDataRowWithExt Is Nothing Then

                        STRLog = "In esame fattura : [" & maskedFtName & "]" & vbCrLf
                        sw.Write(STRLog)

                        With objDataRowWithExt
                            nomeFt = NTSCStr(.Item("ie_nome_fattura"))
                            strIdSdi = NTSCStr(.Item("ie_id_sdi"))

                            intIdDatiGenerali = NTSCInt(.Item("ie_Id_DatiGenerali"))

                            intTestataPn = NTSCInt(.Item("ie_numreg"))
                            datDataReg = NTSCDate(.Item("ie_datreg"))
                            strTipoDocMag = NTSCStr(.Item("ie_tiporkDocMag"))
                            intAnnoDocMag = NTSCInt(.Item("ie_annoDocMag"))
                            strSerieDocMag = NTSCStr(.Item("ie_serieDocMag"))
                            intNumDocMag = NTSCInt(.Item("ie_numDocDocMag"))
                            strLegataMano = NTSCStr(.Item("ie_legataMano"))

                            ' An invoice counts as unlinked when it has no registration number,
                            ' its registration date equals the converted empty value, it has no
                            ' stock document type, year or number, and ie_legataMano is not "S".
                            ' The stock series is read but plays no part in this test.
                            If intTestataPn = 0 And datDataReg = NTSCDate("") And _
                                 strTipoDocMag = "" And intAnnoDocMag = 0 And intNumDocMag = 0 And strLegataMano <> "S" Then

                                ' The unlinked .XML record is removed outright. Its twin without
                                ' the extension, if there is one, is not touched in this branch.
                                STRLog = "     non collegata a registrazione PN/Doc.Mag ==> elimino indicizzazione e riga consolle" & vbCrLf
                                sw.Write(STRLog)

                                tmpName = ""
                                ' The index and console row go first, then the record addressed by
                                ' ie_Id_DatiGenerali. If the first deletion fails, the second one
                                ' is never attempted.
                                If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, nomeFt, strIdSdi, True, tmpName) Then

                                    STRLog = "     Error : " & vbCrLf & tmpName & vbCrLf
                                    sw.Write(STRLog)
                                    Exit For
                                End If
                                tmpName = ""
                                If oCldFaep.CancellazioneFatturaInBusiness(intIdDatiGenerali, tmpName) Then
                                    'ok
                                Else
                                    STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                    sw.Write(STRLog)
                                    Exit For
                                End If
                            Else
                                ' A linked .XML record has to stay. The aim from here on is to
                                ' give it the name without the extension.
                                STRLog = "     Fattura collegata a registrazione PN/Doc.Mag" & vbCrLf
                                sw.Write(STRLog)

                                ' With no record already holding the base name, the file is
                                ' renamed first and the stored name is updated second. If
                                ' UpdateXmlName fails, the loop stops after the file rename has
                                ' already been done.
                                If objDataRowNoExt Is Nothing Then
                                    STRLog = "     Fattura senza estensione [" & unMaskedFtName & "] non esistente ==> rinomino fattura [" & nomeFt & "] eliminando l'estensione .XML" & vbCrLf
                                    sw.Write(STRLog)

                                    tmpName = ""
                                    If Not ocleBusf.FattElettr_RemoveExtFromFePaXmlName(nomeFt, unMaskedFtName, tmpName) Then
                                        STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                        sw.Write(STRLog)
                                        Exit For
                                    End If
                                    If oCldFaep.UpdateXmlName(strDittaCorrente, nomeFt, strIdSdi, unMaskedFtName, tmpName) Then
                                        'ok
                                    Else
                                        STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                        sw.Write(STRLog)
                                        Exit For
                                    End If
                                Else
                                    ' Both records exist, so the record without the extension is
                                    ' checked with the same linkage test before anything is
                                    ' changed.
                                    STRLog = "     Fattura senza estensione [" & unMaskedFtName & "] esistente" & vbCrLf
                                    sw.Write(STRLog)

                                    With objDataRowNoExt
                                        nomeFtNoExt = NTSCStr(.Item("ie_nome_fattura"))
                                        strIdSdiNoExt = NTSCStr(.Item("ie_id_sdi"))
                                        intIdDatiGeneraliNoExt = NTSCInt(.Item("ie_Id_DatiGenerali"))
                                        intTestataPnNoExt = NTSCInt(.Item("ie_numreg"))
                                        datDataRegNoExt = NTSCDate(.Item("ie_datreg"))
                                        strTipoDocMagNoExt = NTSCStr(.Item("ie_tiporkDocMag"))
                                        intAnnoDocMagNoExt = NTSCInt(.Item("ie_annoDocMag"))
                                        strSerieDocMagNoExt = NTSCStr(.Item("ie_serieDocMag"))
                                        intNumDocMagNoExt = NTSCInt(.Item("ie_numDocDocMag"))
                                        strLegataManoNoExt = NTSCStr(.Item("ie_legataMano"))

                                        ' The same unlinked test as above, applied to the record
                                        ' without the extension.
                                        If intTestataPnNoExt = 0 And datDataRegNoExt = NTSCDate("") And _
                                            strTipoDocMagNoExt = "" And intAnnoDocMagNoExt = 0 And intNumDocMagNoExt = 0 And strLegataManoNoExt <> "S" Then

                                            STRLog = "     Fattura senza estensione [" & nomeFtNoExt & "] NON collegata a registrazione PN/Doc.Mag" & vbCrLf
                                            sw.Write(STRLog)

                                            STRLog = "     ==> elimino indicizzazione e riga consolle fattura [" & nomeFtNoExt & "]" & vbCrLf
                                            sw.Write(STRLog)

                                            ' The record without the extension is deleted before
                                            ' the rename. This frees its name, nomeFtNoExt, which
                                            ' the linked .XML invoice then takes.
                                            tmpName = ""
                                            If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, nomeFtNoExt, strIdSdiNoExt, True, tmpName) Then
                                                STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                                sw.Write(STRLog)
                                                Exit For
                                            End If
                                            tmpName = ""
                                            If oCldFaep.CancellazioneFatturaInBusiness(intIdDatiGeneraliNoExt, tmpName) Then
                                                'ok
                                            Else
                                                STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                                sw.Write(STRLog)
                                                Exit For
                                            End If

                                            STRLog = "     ==> rinomino fattura [" & nomeFt & "] eliminando l'estensione .XML" & vbCrLf
                                            sw.Write(STRLog)
                                            tmpName = ""
                                            ' The new name here is nomeFtNoExt as stored in the
                                            ' database, whereas the branch above uses the base
                                            ' name cut from NomeFile.
                                            If Not ocleBusf.FattElettr_RemoveExtFromFePaXmlName(nomeFt, nomeFtNoExt, tmpName) Then
                                                STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                                sw.Write(STRLog)
                                                Exit For
                                            End If
                                            If oCldFaep.UpdateXmlName(strDittaCorrente, nomeFt, strIdSdi, nomeFtNoExt, tmpName) Then
                                                'ok
                                            Else
                                                STRLog = "     ERROR : " & vbCrLf & tmpName & vbCrLf
                                                sw.Write(STRLog)
                                                Exit For
                                            End If

                                        Else
                                            ' When both records are linked, the only action is
                                            ' this log line. Both records stay as they are.
                                            STRLog = "     Entrambe le Fatture [" & nomeFtNoExt & "] con e senza estensione sono collegate a registrazione PN/Doc.Mag : nessun intervento possibile" & vbCrLf
                                            sw.Write(STRLog)
                                        End If
                                    End With
                                End If
                            End If
                        End With
                    End If
                End If

            Next
        Catch ex As Exception
            ' An exception raised before the log file opened is rethrown to the caller. Once the
            ' file is open, the exception text is written to it and the Sub returns normally.
            If sw Is Nothing Then Throw
            STRLog = ex.ToString() & vbCrLf
            sw.Write(STRLog)
        Finally
            ' Runs on every path, including after Exit For and after a logged exception, so the
            ' log file is always written out and closed.
            If Not sw Is Nothing Then
                sw.Flush()
                sw.Close()
                sw.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the move succeeds. On any exception it returns False and puts the
    ''' exception text in strMsgErrore.
    ''' </summary>
    Public Overridable Function RinominaFile(ByVal filePathName As String, ByVal newFileName As String, ByRef strMsgErrore As String) As Boolean
        Dim fileDir As String = Nothing
        Try
            ' The target stays in the source directory. For example, "D:\in\a.xml" with "b.xml"
            ' gives "D:\in\b.xml".
            fileDir = IO.Path.Combine(IO.Path.GetDirectoryName(filePathName), newFileName)

            If IO.File.Exists(fileDir) Then
                ' File.Move throws when the target already exists, so a file already holding the
                ' new name is deleted first and then replaced by the moved file.
                IO.File.Delete(fileDir)
            End If

            IO.File.Move(filePathName, fileDir)

            Return True
        Catch ex As Exception
            strMsgErrore = ex.ToString
        End Try
        Return False
    End Function

    ''' <summary>
    ''' On failure unmaskedFileName stays Nothing, because it is cleared before the Try, and
    ''' strMsgErrore carries the exception text.
    ''' </summary>
    Public Overridable Function UnmaskedNomeFile(ByVal maskedFileName As String, ByRef unmaskedFileName As String, ByRef strMsgErrore As String) As Boolean
        unmaskedFileName = Nothing
        Try
            ' Keeps only the file-name part and drops everything up to and including its first
            ' "_". For example, "D:\x\12_AB_C.xml" gives "AB_C.xml". A name without "_" has
            ' IndexOf -1, so Substring(0) returns it whole. A Nothing input makes GetFileName
            ' return Nothing, the Substring call then throws, and the method returns False.
            unmaskedFileName = IO.Path.GetFileName(maskedFileName).Substring(IO.Path.GetFileName(maskedFileName).IndexOf("_") + 1)
            Return True
        Catch ex As Exception
            strMsgErrore = ex.ToString
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds a header such as "Fattura N.: 5 - Data: &lt;date&gt; - Destinatario:X - PIva
    ''' destinatario: Y - Mittente:Z - PIva mittente: W", wrapped in CRLF. Any exception along the
    ''' way yields an empty string instead.
    ''' </summary>
    Public Overridable Function CreateIntestazioneLogFSM10(ByVal nomeFile As String, ByVal objFattElettrSDI As FattElettr_Semplificata_1_0_1.FatturaElettronicaType) As String
        CreateIntestazioneLogFSM10 = ""

        Dim m_strWkLog As String = ""

        Try
            Dim CCAnnoNumero As String
            Dim CCData As Date

            ' Only the first body supplies the number and date. With an empty body array that part
            ' is left out, and the header starts directly with " - Destinatario:".
            If objFattElettrSDI.FatturaElettronicaBody.Length >= 1 Then
                CCAnnoNumero = NTSCStr(objFattElettrSDI.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Numero)
                CCData = NTSCDate(objFattElettrSDI.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data)

                m_strWkLog = "Fattura N.: " & CCAnnoNumero & " - Data: " & CCData
            End If

            'Mittente e destinatario
            Dim objTypes3() As FattElettr_Semplificata_1_0_1.ItemsChoiceType3 = Nothing
            Dim objMittente As String = ""

            ' ItemsElementName runs in parallel with Items, so entry i says which element Items(i)
            ' holds. Denominazione replaces the text built so far, while Nome and Cognome are
            ' appended in document order with a single space. For example, Nome "A" followed by
            ' Cognome "B" gives "A B".
            objTypes3 = objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName

            For i As Integer = 0 To objTypes3.Length - 1
                If objTypes3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Denominazione Then
                    objMittente = NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.Items(i))
                ElseIf objTypes3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Nome Then
                    If objMittente <> "" Then objMittente = objMittente & " "
                    objMittente = objMittente & NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.Items(i))
                ElseIf objTypes3(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Cognome Then
                    If objMittente <> "" Then objMittente = objMittente & " "
                    objMittente = objMittente & NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.Items(i))
                End If
            Next

            Dim objTypes5() As FattElettr_Semplificata_1_0_1.ItemsChoiceType5 = Nothing
            Dim objDestinatario As String = ""

            ' In this model the recipient's name sits under AltriDatiIdentificativi. When that is
            ' Nothing, the recipient part of the header stays empty.
            If Not objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi Is Nothing Then
                objTypes5 = objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName

                For i As Integer = 0 To objTypes5.Length - 1
                    If objTypes5(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Denominazione Then
                        objDestinatario = NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(i))
                    ElseIf objTypes5(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Nome Then
                        If objDestinatario <> "" Then objDestinatario = objDestinatario & " "
                        objDestinatario = objDestinatario & NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(i))
                    ElseIf objTypes5(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Cognome Then
                        If objDestinatario <> "" Then objDestinatario = objDestinatario & " "
                        objDestinatario = objDestinatario & NTSCStr(objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(i))
                    End If
                Next
            End If

            Dim PIvaDest As String = ""
            Dim IdFiscaleDest As String = ""
            ' Only the nested IdFiscaleIVA and IdCodice are tested for Nothing here. The code goes
            ' straight through IdentificativiFiscali without checking it.
            If Not objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA Is Nothing Then
                If Not objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice Is Nothing Then
                    PIvaDest = objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                End If
            End If
            If Not objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale Is Nothing Then
                IdFiscaleDest = objFattElettrSDI.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
            End If

            Dim PIvaMitt As String = ""
            Dim IdFiscaleMitt As String = ""
            If Not objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA Is Nothing Then
                If Not objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice Is Nothing Then
                    PIvaMitt = objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice
                End If
            End If
            If Not objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale Is Nothing Then
                IdFiscaleMitt = objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale
            End If

            m_strWkLog = m_strWkLog & " - Destinatario:" & objDestinatario

            ' The VAT code wins when present, and the fiscal code is shown only in its place. When
            ' both are empty, neither label appears.
            If PIvaDest <> "" Then
                m_strWkLog = m_strWkLog & " - PIva destinatario: " & PIvaDest
            Else
                If IdFiscaleDest <> "" Then
                    m_strWkLog = m_strWkLog & " - Codice fiscale destinatario: " & IdFiscaleDest
                End If
            End If

            m_strWkLog = m_strWkLog & " - Mittente:" & objMittente
            If PIvaMitt <> "" Then
                m_strWkLog = m_strWkLog & " - PIva mittente: " & PIvaMitt
            Else
                If IdFiscaleMitt <> "" Then
                    m_strWkLog = m_strWkLog & " - Codice fiscale mittente: " & IdFiscaleMitt
                End If
            End If

            m_strWkLog = vbCrLf & m_strWkLog & vbCrLf

            CreateIntestazioneLogFSM10 = m_strWkLog
        Catch ex As Exception
            Return ""
        End Try

        Return CreateIntestazioneLogFSM10
    End Function

    ''' <summary>
    ''' Produces the same header layout as CreateIntestazioneLogFSM10, but for the 1.2.1 model.
    ''' There both parties keep their names under DatiAnagrafici.Anagrafica and their identifiers
    ''' under DatiAnagrafici.
    ''' </summary>
    Public Overridable Function CreateIntestazioneLog(ByVal nomeFile As String, ByVal objFattElettrSDI12 As FattElettr_1_2_1.FatturaElettronicaType) As String
        CreateIntestazioneLog = ""
        Dim m_strWkLog As String = ""

        Try
            Dim CCAnnoNumero As String
            Dim CCData As Date

            ' As in the simplified version, only the first body is read, and an empty body array
            ' leaves out the number and date.
            If objFattElettrSDI12.FatturaElettronicaBody.Length >= 1 Then
                CCAnnoNumero = NTSCStr(objFattElettrSDI12.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Numero)
                CCData = NTSCDate(objFattElettrSDI12.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data)

                m_strWkLog = "Fattura N.: " & CCAnnoNumero & " - Data: " & CCData
            End If

            'Mittente
            Dim objTypes3() As FattElettr_1_2_1.ItemsChoiceType3 = Nothing
            Dim objMittente As String = ""

            objTypes3 = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName

            For i As Integer = 0 To objTypes3.Length - 1
                If objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    objMittente = NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    If objMittente <> "" Then objMittente = objMittente & " "
                    objMittente = objMittente & NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    If objMittente <> "" Then objMittente = objMittente & " "
                    objMittente = objMittente & NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                End If
            Next

            'Destinatario
            Dim objDestinatario As String = ""
            ' The objTypes3 variable is reused for the recipient because both parties use the
            ' ItemsChoiceType3 choice enum in this model. The same replace-or-append rule applies
            ' as for the sender.
            objTypes3 = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName
            For i As Integer = 0 To objTypes3.Length - 1
                If objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    objDestinatario = NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    If objDestinatario <> "" Then objDestinatario = objDestinatario & " "
                    objDestinatario = objDestinatario & NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i))
                ElseIf objTypes3(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    If objDestinatario <> "" Then objDestinatario = objDestinatario & " "
                    objDestinatario = objDestinatario & NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i))
                End If
            Next

            Dim PIvaDest As String = ""
            Dim IdFiscaleDest As String = ""
            If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
                If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
                    PIvaDest = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                End If
            End If
            If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then
                IdFiscaleDest = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
            End If

            Dim PIvaMitt As String = ""
            Dim IdFiscaleMitt As String = ""
            If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
                If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
                    PIvaMitt = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                End If
            End If
            If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale Is Nothing Then
                IdFiscaleMitt = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale
            End If

            m_strWkLog = m_strWkLog & " - Destinatario:" & objDestinatario

            If PIvaDest <> "" Then
                m_strWkLog = m_strWkLog & " - PIva destinatario: " & PIvaDest
            Else
                If IdFiscaleDest <> "" Then
                    m_strWkLog = m_strWkLog & " - Codice fiscale destinatario: " & IdFiscaleDest
                End If
            End If

            m_strWkLog = m_strWkLog & " - Mittente:" & objMittente
            If PIvaMitt <> "" Then
                m_strWkLog = m_strWkLog & " - PIva mittente: " & PIvaMitt
            Else
                If IdFiscaleMitt <> "" Then
                    m_strWkLog = m_strWkLog & " - Codice fiscale mittente: " & IdFiscaleMitt
                End If
            End If

            m_strWkLog = vbCrLf & m_strWkLog & vbCrLf

            CreateIntestazioneLog = m_strWkLog
        Catch ex As Exception
            Return ""
        End Try
        Return CreateIntestazioneLog
    End Function


#Region "Documenti passivi via api DocEasy"
    ''' <summary>
    ''' Returns False when fetching the pending list fails or when any exception escapes, in which
    ''' case msgErrore holds the text. Failures on a single row are only appended to strWarning, and
    ''' the loop moves on to the next row. It returns True even when strWarning is not empty.
    ''' </summary>
    Public Overridable Function InviaNotificheEsitoDocEasy(ByVal authorizationToken As String _
                                              , ByRef strWarning As String, ByRef msgErrore As String) As Boolean
        ' Passed to the lookup as the document type, so only pending rows of type "DOC" are picked
        ' up.
        Const tipoDoc As String = "DOC"

        Dim tabellaFtNotificaDaInviare As DataTable = Nothing

        Dim strMsgSottoErrore As String = ""

        Dim tabellaFtPassiva As DataTable = Nothing
        Dim nomeFt As String = ""

        ' Starts at 1 so the progress text reads "1 di N" for the first row and "N di N" for the
        ' last.
        Dim rowIndex As Integer = 1
        Try
            ' Warnings are cleared at the start, so they describe this run only.
            strWarning = ""

            ' msgErrore is filled by the lookup itself when it fails.
            If Not oCldFaep.GetFatturePerInviareEsitoProvider(strDittaCorrente, tipoDoc, tabellaFtNotificaDaInviare, msgErrore) Then
                Return False
            End If

            For Each xRow As DataRow In tabellaFtNotificaDaInviare.Rows

                ' Raises a remote event with the "AGGLBLS" key before each row is handled, so a
                ' listener can show progress.
                Dim args1 As New NTSEventArgs("AGGLBLS", "Invio notifiche in corso : " & rowIndex.ToString & " di " & tabellaFtNotificaDaInviare.Rows.Count.ToString)
                ThrowRemoteEvent(args1)
                rowIndex += 1

                nomeFt = IO.Path.GetFileName(NTSCStr(xRow("NomeCompleto")))
                ' Cuts the file name at its last "_". For example, "dir\AB_CD_7.xml" gives
                ' "AB_CD". A name with no "_" makes Substring throw, and the Catch then ends the
                ' whole run with False.
                nomeFt = nomeFt.Substring(0, nomeFt.LastIndexOf("_"))

                ' A non-blank numFattLotto marks the row as part of a batch. The name is then
                ' looked up in the batch data, and a failed lookup adds a warning block and skips
                ' the row entirely, so no notice is sent for it.
                If NTSCStr(xRow("numFattLotto")).Trim <> "" Then
                    If Not oCldFaep.GetDatiLottoProvider(Nothing, nomeFt, tabellaFtPassiva, strMsgSottoErrore) Then
                        ' Each warning block is a separator line, then the invoice name, the SDI
                        ' id and the state, then the detailed message. Only a stato of "A" is
                        ' shown as "Accettata". Any other value is shown as "Rifiutata".
                        strWarning = strWarning & vbCrLf & _
                                     "-------------------------------------" & vbCrLf & _
                                     "--> Nome fattura: " & NTSCStr(xRow("nomeFattura")) & " - id SDI: " & NTSCStr(xRow("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(xRow("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf & strMsgSottoErrore
                        Continue For
                    Else
                        ' Only the first row of the batch table supplies the name.
                        nomeFt = NTSCStr(tabellaFtPassiva.Rows(0)("lo_nome_fattura"))
                    End If
                Else
                    ' Outside a batch, the name comes straight from the nomeFattura column.
                    nomeFt = NTSCStr(xRow("nomeFattura"))
                End If


                'invio notifica CE2 / CE3
                If Not InviaNotificaDocumentoPassivoDocEasy(authorizationToken, NTSCStr(xRow("idDocProvider")), IIf(NTSCStr(xRow("stato")) = "A", True, False),
                                                            NTSCStr(xRow("motiviRifiuto")), strMsgSottoErrore) Then
                    ' The notice is sent with accepted = True only when stato is "A", together
                    ' with the idDocProvider and motiviRifiuto of the row. If the send fails, a
                    ' warning block is added and the row is not marked, so it remains pending.
                    strWarning = strWarning & vbCrLf & _
                                 "-------------------------------------" & vbCrLf & _
                                "--> Nome fattura: " & NTSCStr(xRow("nomeFattura")) & " - id SDI: " & NTSCStr(xRow("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(xRow("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf & strMsgSottoErrore
                Else
                    ' A row is marked as notified only after its send succeeds. If marking fails,
                    ' the notice has already gone out, but the row still reads as pending and only
                    ' a warning records this.
                    If Not oCldFaep.SettaNotificaFatturaPassivaInviataProvider(NTSCStr(xRow("nomeFattura")), strMsgSottoErrore) Then
                        strWarning = strWarning & vbCrLf & _
                                    "-------------------------------------" & vbCrLf & _
                                   "--> Nome fattura: " & NTSCStr(xRow("nomeFattura")) & " - id SDI: " & NTSCStr(xRow("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(xRow("stato")) = "A", "Accettata", "Rifiutata")) & vbCrLf & strMsgSottoErrore
                    End If
                End If

            Next

            Return True
        Catch ex As Exception
            ' No Return follows, so the Function hands back the default False value of its Boolean
            ' result.
            msgErrore = ex.ToString()
        End Try
    End Function

#End Region 'Documenti passivi via api DocEasy

End Class
