' Members of CLEHHBUSF that 019 (CLEQQFAEP) calls and no file of the class declares.
Partial Public Class CLEHHBUSF

    ' Files the PDFs of a received e-invoice (and its attachments) under the workflow process instance started
    ' for it: the keys are the workflow's (CLEHHCRAR.WorkFlow_CreazioneChiaviSalvataggio, company "WF_DittaBF"
    ' as in the workflow search of the automatic archiving), each file is archived as ArchiviazioneBatch does.
    ' aPdf may hold empty slots (019 keeps one at its end).
    Public Overridable Function WorkFlow_Salvataggiofepa(ByVal strIdProcesIst As String, ByVal aPdf() As String, ByRef strErrori As String) As Boolean
        Dim strAziendaEsterna As String = ""
        Dim strCodiceDittaEsterna As String = ""
        Dim strEsitoDittaEsterna As String = ""
        Try
            If Not Me("WorkFlow_Salvataggiofepa") Then
                strErrori = "Modulo integrazione con Business non presente in BusinessFile"
                Return False
            End If
            If aPdf Is Nothing Then Return True

            Me.GetParamFE(Me.strDittaCorrente, 0, "WF_DittaBF", strAziendaEsterna, strCodiceDittaEsterna, strEsitoDittaEsterna)

            For Each strFile As String In aPdf
                If NTSCStr(strFile).Trim = "" Then Continue For
                Dim info As New Utility.ClsBusSalvataggio
                If Not CLEHHCRAR.WorkFlow_CreazioneChiaviSalvataggio(oApp.Db.Nome, strAziendaEsterna, strIdProcesIst, info.ListaInfoSalvataggio, False) Then
                    strErrori = "Chiavi di salvataggio del processo " & strIdProcesIst & " non create"
                    Return False
                End If
                If Not ArchiviazioneBatch(objSdk, "WORKFLOW", "", "*", "*", strFile, 0, info, strErrori) Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            strErrori = ex.Message
            Return False
        End Try
    End Function

End Class
