' The Doc/Easy jobs of 006's e-invoice console (CLEQQCOFE_DocEasy.vb) on CLEHHBUSF; none of its files declares them.
' Same pattern as FattElettr_Console_InvioDocEasy: the job guard and the e-invoice module check, then the SDK.
Partial Public Class CLEHHBUSF

    Private Const MSG_DOCEASY_NON_ABILITATO As String = "Modulo integrazione con Business o fatturazione elettronica non abilitati o numero licenze insufficienti in Business File"

    ' Brings the consoles' Doc/Easy state and document id in line with the Doc/Easy archive.
    Public Overridable Function FattElettr_AllineamentoRecordDocEasy(ByVal dataInizioRicerca As Nullable(Of Date), ByVal dataFineRicerca As Nullable(Of Date), ByRef strErr As String) As Boolean
        Try
            strErr = ""
            If Not Me("FattElettr_AllineamentoRecordDocEasy") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                strErr = MSG_DOCEASY_NON_ABILITATO
                Return False
            End If
            Return objSdk.SDK_FE_AllineamentoRecordDocEasy(oApp.Db.Nome, strDittaCorrente, oApp.User.Nome, dataInizioRicerca, dataFineRicerca, strErr)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ' The date range of the mass change of Doc/Easy states: the archive's setting, two dates separated by
    ' ";", "|" or ",". The dates are left as they are when the setting is empty or not two dates.
    Public Overridable Function FattElettr_LeggiParametroRangeDateModMassStatiDoceasy(ByRef dataInizioRicerca As Date, ByRef dataFineRicerca As Date, ByRef strErr As String) As Boolean
        Try
            strErr = ""
            If Not Me("FattElettr_LeggiParametroRangeDateModMassStatiDoceasy") Then
                strErr = MSG_DOCEASY_NON_ABILITATO
                Return False
            End If
            Dim strValore As String = Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.RangeDateModMassStatiFattElettrDoceasy()
            Dim parti() As String = If(strValore, "").Split(New Char() {";"c, "|"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim dtDal As Date
            Dim dtAl As Date
            If parti.Length <> 2 OrElse Not Date.TryParse(parti(0).Trim(), dtDal) OrElse Not Date.TryParse(parti(1).Trim(), dtAl) Then
                strErr = "Parametro intervallo date non valido: [" & strValore & "]"
                Return False
            End If
            dataInizioRicerca = dtDal
            dataFineRicerca = dtAl
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function FattElettr_ModificaStatoDocEasy(ByVal strDittaBus As String, ByVal listaIdBusinessFile As List(Of Integer), ByVal nuovoStatoDocEasy As String, ByRef strErr As String) As Boolean
        Try
            strErr = ""
            If Not Me("FattElettr_ModificaStatoDocEasy") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                strErr = MSG_DOCEASY_NON_ABILITATO
                Return False
            End If
            Return objSdk.SDK_FE_ModificaStatiDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, nuovoStatoDocEasy, strErr)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function FattElettr_ArchiviazioneFattureDocEasy(ByVal strDittaBus As String, ByVal listaIdBusinessFile As List(Of Integer), ByRef numFattureInviate As Integer) As Boolean
        Dim strMessaggio As String = ""
        Try
            If Not Me("FattElettr_ArchiviazioneFattureDocEasy") Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, MSG_DOCEASY_NON_ABILITATO)
                Return False
            End If
            If Not objSdk.SDK_FE_ArchiviazioneFattureDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strMessaggio) Then
                GestMessaggi("", True, strMessaggio)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

End Class
