' Compares, rate by rate, the taxable amounts of an e-invoice's summary with those of the ERP document or
' registration linked to it (CLEHHBUSF_DocMagFattElettrPass.vb, CLEHHBUSF_PrimaNotaControlli.vb, CLEHHBUSF_BNQQFDIN.vb).
Public Class ClsControlliIvaFattElettr

    ' Rate -> (e-invoice taxable, ERP taxable)
    Private ReadOnly dicImponibili As New SortedDictionary(Of Decimal, Decimal())

    ' Adds to a rate the e-invoice amount (second argument) and the ERP amount (third).
    Public Sub AddImponibile(ByVal aliquota As Decimal, ByVal imponibileFattElettr As Decimal, ByVal imponibileBusiness As Decimal)
        Dim valori() As Decimal = Nothing
        If Not dicImponibili.TryGetValue(aliquota, valori) Then
            valori = New Decimal(1) {}
            dicImponibili.Add(aliquota, valori)
        End If
        valori(0) += imponibileFattElettr
        valori(1) += imponibileBusiness
    End Sub

    ' False only when the check can't be done; the differences found go into strErrori, one line per rate.
    ' At rate 0 a difference equal to the stamp duty (bollo) is not one: it is charged on one side only.
    Public Function CheckCoerenzaAliquote(ByVal bollo As Decimal, ByRef strErrori As String) As Boolean
        Try
            strErrori = ""
            For Each kv As KeyValuePair(Of Decimal, Decimal()) In dicImponibili
                Dim differenza As Decimal = Math.Abs(kv.Value(0) - kv.Value(1))
                If differenza < 0.01D Then Continue For
                If kv.Key = 0D AndAlso bollo <> 0D AndAlso Math.Abs(differenza - Math.Abs(bollo)) < 0.01D Then Continue For
                strErrori &= String.Format("Aliquota {0:0.##}%: imponibile fattura elettronica {1:#,##0.00}, imponibile Business {2:#,##0.00}",
                                           kv.Key, kv.Value(0), kv.Value(1)) & vbCrLf
            Next
            Return True
        Catch ex As Exception
            strErrori = ex.Message
            Return False
        End Try
    End Function

End Class
