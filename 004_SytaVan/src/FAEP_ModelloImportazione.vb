''' <summary>
''' Plain data holders filled while importing a document's accounting data.
''' FAEP_ModelloContropartita carries codes and amounts plus a list of FAEP_RigaCA rows and a list
''' of FAEP_RigaCADC pairs, each pair holding two FAEP_CADC_RigaX rows. Both row types work out
''' their competence period in the constructor from a period code, the document and registration
''' dates, and fallback CG dates. FAEP_ModelloIva derives a text key from rate, nature and normative
''' reference, and the other classes only store values.
''' </summary>
Public Class FAEP_ModelloContropartita
    ''' <summary>
    ''' Both row lists are created with the instance, so rows can be added without a Nothing check.
    ''' </summary>
    Public RigheCA As New List(Of FAEP_RigaCA)
    Public Codice As Integer            ' CG_Gestionale.Codice
    Public CentroDiCosto As Integer     ' CJ_CentroDiCosto.Codice
    Public Famiglia As String           ' CV_Famiglie.Codice
    Public ContoCA As Integer           ' --- Da valorizzare se voce Conto Analitico ---
    Public Commessa As Integer          ' CQ_Commesse.Numero
    Public Percentuale As Decimal
    Public Importo As Decimal
    Public RichiestaDate As String
    Public TipoAcquisto As String
    Public InizioPeriodo As Date
    Public FinePeriodo As Date

    Public FlagCA As Boolean

    Public RigheCADC As New List(Of FAEP_RigaCADC)
    Public CADC_CauCA As Integer
    Public CADC_Divi As Integer
    Public CADC_Stab As Integer
    Public CADC_Art As String
    Public CADC_Cli As Integer
End Class
Public Class FAEP_RigaCA

    Public ContoCA As Integer           ' CAgruppamento.Codice
    Public DescrContoCA As String       ' CAgruppamento.Descrizione
    Public Commessa As Integer          ' CQ_Commesse.Numero
    Public DescrCommessa As String      ' CQ_Commesse.Descrizione
    Public CodCena As Integer           ' CQ_Ceanni.Codice
    Public DescrCena As String          ' CQ_Ceanni.Descrizione
    Public CodFamiglia As String        ' CV_Famiglie.Codice
    Public DescrFamiglia As String      ' CV_Famiglie.Descrizione
    Public Perc As Decimal
    Public RichiestaDate As String
    Public Importo As Decimal
    Public DataInizioPeriodo As Date
    Public DataFinePeriodo As Date

    ''' <summary>
    ''' The period is set in three steps: pick a month from PeriodoCompetenza, derive that month's
    ''' last day, then let RichiestaDate "N" or an empty PeriodoCompetenza replace both dates.
    ''' FAEP_CADC_RigaX repeats this logic, so a change belongs in both.
    ''' </summary>
    Sub New(ByVal PeriodoCompetenza As String, ByVal InizioPeriodoCG As Date, ByVal FinePeriodoCG As Date, ByVal RichiestaDate As String, ByVal DataDoc As Date, ByVal DataReg As Date)
        ' The Catch only rethrows with Throw, which keeps the original stack trace, so exceptions
        ' reach the caller unchanged.
        Try
            Me.RichiestaDate = RichiestaDate

            ' Gestione Periodo Competenza
            Select Case PeriodoCompetenza
                ' A and C start on day 1 of the month of DataDoc and DataReg, and B and D use the
                ' month before. After the Select, the end is one month later minus a day, so a
                ' start on day 1 of month 2 ends on day 28 or 29.
                Case "A"
                    DataInizioPeriodo = New Date(DataDoc.Year, DataDoc.Month, 1)
                Case "B"
                    ' AddMonths clamps and rolls over: day 31 of month 3 becomes the last day of
                    ' month 2, and month 1 becomes month 12 of the year before. The next line then
                    ' resets the day to 1.
                    DataInizioPeriodo = DataDoc.AddMonths(-1)
                    DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)

                Case "C"
                    DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
                Case "D"
                    DataInizioPeriodo = DataReg.AddMonths(-1)
                    DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)

                ' Any other code, Nothing included, takes the registration month as C does. For an
                ' empty code this is later replaced by the CG dates unless RichiestaDate is "N".
                Case Else
                    DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
            End Select

            ' Calcolo Periodo Fine
            DataFinePeriodo = DataInizioPeriodo.AddMonths(1).AddDays(-1)

            ' Gestione Richieste Date
            ' Se RichiestaDate = N --> centro di costo su riga documento
            '    RichiestaDate = I --> centri di costo presenti su info gestionali
            If Me.RichiestaDate = "N" Then
                ' Prendere la data della riga documento
                DataInizioPeriodo = DataReg
                ' With RichiestaDate "N", both dates become the single day DataReg, whatever
                ' PeriodoCompetenza was. A Nothing RichiestaDate compares as an empty string and
                ' does not match.
                DataFinePeriodo = DataReg
            ElseIf String.IsNullOrEmpty(PeriodoCompetenza) Then
                ' Prendere la data di CG se non indicato sul tracciato
                DataInizioPeriodo = InizioPeriodoCG
                ' Reached only when RichiestaDate is not "N" and PeriodoCompetenza is Nothing or
                ' empty. The CG start and end are copied as given.
                DataFinePeriodo = FinePeriodoCG
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
''' <summary>
''' Neither row is created here, so both are Nothing until assigned.
''' </summary>
Public Class FAEP_RigaCADC
    Public Riga1 As FAEP_CADC_RigaX
    Public Riga2 As FAEP_CADC_RigaX
End Class
Public Class FAEP_CADC_RigaX
    Implements ICloneable

    Public FlgDarAve As String

    Public CauCA As Integer
    Public DescrCauCA As String

    Public ContoCA As Integer
    Public DescrContoCA As String

    Public Commessa As Integer
    Public DescrCommessa As String
    Public CodCena As Integer
    Public DescrCena As String
    Public CodFamiglia As String
    Public DescrFamiglia As String

    Public CodDivi As Integer
    Public DescrDivi As String
    Public CodStab As Integer
    Public DescrStab As String
    Public CodArt As String
    Public DescrArt As String
    Public CodCli As Integer
    Public DescrCli As String

    Public ContoCG As Integer
    Public DescrContoCG As String

    Public RichDimByCau As RichDimCauCADC
    Public RichDimByConto As RichDimContoCADC

    Public Perc As Decimal
    Public Qta As Decimal
    Public Importo As Decimal
    Public RichiestaDate As String
    Public DataInizioPeriodo As Date
    Public DataFinePeriodo As Date

    Sub New(ByVal PeriodoCompetenza As String, ByVal InizioPeriodoCG As Date, ByVal FinePeriodoCG As Date, ByVal RichiestaDate As String, ByVal DataDoc As Date, ByVal DataReg As Date)
        Try
            Me.RichiestaDate = RichiestaDate

            ' Gestione Periodo Competenza
            Select Case PeriodoCompetenza
                Case "A"
                    DataInizioPeriodo = New Date(DataDoc.Year, DataDoc.Month, 1)
                Case "B"
                    DataInizioPeriodo = DataDoc.AddMonths(-1)
                    DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)

                Case "C"
                    DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
                Case "D"
                    DataInizioPeriodo = DataReg.AddMonths(-1)
                    DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)

                Case Else
                    DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
            End Select

            ' Calcolo Periodo Fine
            DataFinePeriodo = DataInizioPeriodo.AddMonths(1).AddDays(-1)

            ' Gestione Richieste Date
            ' Se RichiestaDate = N --> centro di costo su riga documento
            '    RichiestaDate = I --> centri di costo presenti su info gestionali
            If Me.RichiestaDate = "N" Then
                ' Prendere la data della riga documento
                DataInizioPeriodo = DataReg
                DataFinePeriodo = DataReg
            ElseIf String.IsNullOrEmpty(PeriodoCompetenza) Then
                ' Prendere la data di CG se non indicato sul tracciato
                DataInizioPeriodo = InizioPeriodoCG
                DataFinePeriodo = FinePeriodoCG
            End If

            ' Every path leaves CodFamiglia and CodArt as a single space, not Nothing or empty, so
            ' tests for an empty value must allow for that space.
            CodFamiglia = " "
            CodArt = " "

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies each field as is. Strings, numbers and dates act as independent
    ''' copies, while RichDimByCau and RichDimByConto point to the same objects as the source if
    ''' their types are classes.
    ''' </summary>
    Function Clone() As Object Implements ICloneable.Clone

        Return Me.MemberwiseClone

    End Function

End Class
Public Class FAEP_ModelloIva
    Public Codice As Integer
    Public Aliquota As Decimal
    Public TipAcq As String
    Public FlCee As String
    Public Natura As String
    Public Imponibile As Decimal
    Public Importo As Decimal
    Public ReadOnly Property Key As String
        Get
            ' The rate is formatted with three integer and two decimal digits using the current
            ' culture's separator, and Natura is padded to two characters. The result is then
            ' upper-cased and trimmed, so rate 22 with an empty Natura and no reference gives
            ' "022.00  ", trimmed to "022.00". Rates that round to the same two decimals share a
            ' key, and a Nothing Natura makes PadRight throw.
            Return (Aliquota.ToString("000.00") & Natura.PadRight(2) & RiferimentoNormativo).ToUpper.Trim
        End Get
    End Property
    Public Esigibilita As String
    Public RiferimentoNormativo As String
    Public ReverseCharge As Boolean = False
End Class
Public Class FAEP_Scadenza
    Public Data As Date
    Public Importo As Decimal
    Public Iban_Pref As String
    Public Iban_Cin As String
    Public Iban_Abi As String
    Public Iban_Cab As String
    Public Iban_Conto As String
    Public ModPagamento As String
    Public CodicePagamento As Integer
    Public TipoPagamento As Integer
    Public SottotipoPagamento As Integer
    Public BancaDescr1 As String
    Public BancaDescr2 As String
    Public Cod_Banc As String
    Public IbanEstero As String
End Class
Public Class FAEP_ErrorMessage
    Public Tipo As FAEP_ErrorType
    Public Messaggio As String

    Sub New(ByVal aTipo As FAEP_ErrorType, ByVal aMessaggio As String)
        Tipo = aTipo
        Messaggio = aMessaggio
    End Sub

End Class
