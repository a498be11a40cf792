' Holds the data used to build one accounting entry from an electronic invoice, and computes its
' payment due dates (Scadenze) from a payment-terms table row. CalcolaScadenze reads that row,
' splits TotaleDocumento into rates, and dates each rate from DataDocumento. It then removes empty
' rates, caps dates at an optional limit, and appends the results to Scadenze. Problems go into
' ErrorList as error or warning messages rather than out to the caller, so callers should check
' HasErrors and HasWarnings after the call. TotaleDocumento, TotaleImponibile, DataDocumento and
' the Art.62 code lists must be set before computing.
Imports SytaVan.CLN__STD
Imports System.Math
Imports System.Convert

Public Class FAEP_ModelloRegistrazionePrimaNota
    ''' <summary>
    ''' Shared sink for errors and warnings; ErrorString, WarningString and the Has properties are
    ''' all derived from it on each read.
    ''' </summary>
    Public ErrorList As List(Of FAEP_ErrorMessage)
    Public CodiciIva As Dictionary(Of String, FAEP_ModelloIva)
    Public CodiciControp As List(Of FAEP_ModelloContropartita)
    ''' <summary>
    ''' Output of CalcolaScadenze, which only appends, so entries from an earlier call remain unless
    ''' the caller clears the list.
    ''' </summary>
    Public Scadenze As List(Of FAEP_Scadenza)

    Public Codice As Integer                '                tb_codice
    Public Descrizione As String            'Str(35)         tb_descriz
    Public DescrizioneAggiuntivaReg As String
    Public Causale As Integer               'Num(4)          tb_caucont
    Public TipoDocFE As String              'Str(1,1)        tb_tipodocfe
    Public AutoReg As Boolean               'Fix possibili valori N - A - T (riferimento al manuale) - tb_autoreg
    Public Operatore As String              'Str(5)          tb_operato
    Public TipoContropartita As Int32       'Num(1,0) Fiss Possibili valori 1- Mastro, 2- Conto, 3- Sottoconto
    Public DataUltimAggiornamento As Date   'Date            tb_datultagg
    Public DataInizioValidita As Date       'Date            tb_dataiaut 
    Public DataFineValidita As Date         'Date            tb_datafaut
    Public PeriodoCompetenza As String      'Str(2)          tb_perfatt
    Public PeriodoCompetenzaDefault As String      'Str(2)          tb_perfatt
    Public DataInizioPeriodo As Date        'A->tb_datainip
    Public DataFinePeriodo As Date          'A->tb_datafinp
    Public DataInizioPeriodoDefault As Date? = Nothing      'B->tb_datainpd
    Public DataFinePeriodoDefault As Date? = Nothing        'C->tb_datafinpd
    Public CalcolaScadPassive As String     'Str(3)          tb_calcscpa
    Public TipoCalcoloScadPassive As String 'Str(1,1) Fiss   tb_flcscpa
    Public CodPagDefault As Int32                  'Num(3,0) Fiss   tb_flcscpa
    ''' <summary>
    ''' When non-zero, a single-rate plan with decorrenza type 2, initial days not a multiple of 30
    ''' and no per-rate table keeps the document date instead of being moved by FineMese.
    ''' </summary>
    Public InvertiFMmonorata As Integer
    ''' <summary>
    ''' Comma-separated payment codes; spaces are stripped before matching, so "10, 20" matches code
    ''' 20.
    ''' </summary>
    Public CodPagaArt62_30GG As String      'Num(3,0) Fiss o tb_coddesc
    Public CodPagaArt62_60GG As String      'Num(3,0) Fiss o tb_coddesc
    Public NomeFattura As String
    Public IDSdI As String
    ''' <summary>
    ''' TotaleDocumento minus TotaleImponibile is taken as the VAT amount when rates are split.
    ''' </summary>
    Public TotaleDocumento As Decimal
    Public TotaleImponibile As Decimal
    Public TipoDocBus As String
    Public NumeroDocBus As Integer
    Public NumeroDocEsteso As String
    Public SerieDocumento As String        'pn_serieum
    ''' <summary>
    ''' Starting point (decorrenza) for every due date computed in CalcolaScadenze.
    ''' </summary>
    Public DataDocumento As Date           'pn_datdocu
    Public NumeroPartita As String         'pn_numpart
    Public SeriePartita As String         'pn_numpart
    Public DataPartita As Date             'pn_datpart
    Public Conto As Integer
    Public SegnoContoCF As String

    ''' <summary>
    ''' True when at least one ERROR_MSG exists, even one with an empty text, because each message
    ''' adds a line break.
    ''' </summary>
    Public ReadOnly Property HasErrors As Boolean
        Get
            Dim ToRet As Boolean = False

            If Not String.IsNullOrEmpty(ErrorString) Then ToRet = True

            Return ToRet
        End Get
    End Property

    Public ReadOnly Property HasWarnings As Boolean
        Get
            Dim ToRet As Boolean = False

            If Not String.IsNullOrEmpty(WarningString) Then ToRet = True

            Return ToRet
        End Get
    End Property

    ''' <summary>
    ''' Concatenates every ERROR_MSG text in list order, each followed by CRLF; an empty list gives
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property ErrorString As String
        Get
            Dim ToRet As String = String.Empty

            If (ErrorList.Count > 0) Then

                For Each err As FAEP_ErrorMessage In ErrorList
                    If (err.Tipo = FAEP_ErrorType.ERROR_MSG) Then ToRet += err.Messaggio + vbCrLf
                Next
            End If

            Return ToRet
        End Get
    End Property


    ''' <summary>
    ''' Same as ErrorString, but for WARNING_MSG entries, such as the rate-difference warning raised
    ''' by CalcolaScadenze.
    ''' </summary>
    Public ReadOnly Property WarningString As String
        Get
            Dim ToRet As String = String.Empty

            If (ErrorList.Count > 0) Then

                For Each err As FAEP_ErrorMessage In ErrorList
                    If (err.Tipo = FAEP_ErrorType.WARNING_MSG) Then ToRet += err.Messaggio + vbCrLf
                Next
            End If

            Return ToRet
        End Get
    End Property

    ''' <summary>
    ''' Creates the collections that the properties and CalcolaScadenze use without null checks, so
    ''' ErrorList must not be replaced by Nothing afterwards.
    ''' </summary>
    Public Sub New()

        CodiciIva = New Dictionary(Of String, FAEP_ModelloIva)()
        CodiciControp = New List(Of FAEP_ModelloContropartita)()
        Scadenze = New List(Of FAEP_Scadenza)()
        ErrorList = New List(Of FAEP_ErrorMessage)()
        CalcolaScadPassive = "XFD"
        CodPagDefault = 0
    End Sub

    Public Sub CheckDoc()

    End Sub

    ''' <summary>
    ''' Reads row 0 of dttTabPaga for payment terms and, when lConto is non-zero, for account-level
    ''' overrides; the same row also supplies the bank fields. Each exception, including the one for
    ''' a missing fixed date, ends up as an ERROR_MSG instead of propagating. nCodvalu 0 is treated
    ''' as 99.
    ''' </summary>
    Public Sub CalcolaScadenze(dttTabPaga As DataTable, Optional ByVal lConto As Integer = 0, Optional ByVal nCodvalu As Integer = 99)

        Dim numrate As Integer, gioiniz As Integer, giofiss As Integer
        Dim mesees As Integer, mesees2 As Integer, prirata As Integer, gioperi As Integer, gioiniz2 As Integer
        Dim mesei As Integer, meseii As Integer, decpaga As Integer, nrate As Integer
        Dim nGiorni As Integer, nGiorni2 As Integer, nGiorniR As Integer, nMesiFR As Integer, nMesiP As Integer, nMesiPR As Integer
        Dim bFineMese As Boolean, FineMeseP As Boolean, shiftm As String, tipo As Integer

        Dim ImpV(6) As Integer
        Dim PercImp(6) As Decimal
        Dim giorni(6) As Integer, basime(6) As String
        Dim ImpTot As Decimal, ImpTotV As Decimal
        Dim DataScaden As String
        Dim DataScadePrec As String
        Dim ScadenzaImpReg As Decimal = 0
        Dim ScadenzaImpVReg As Decimal = 0
        Dim dataLimite As String = ""
        Dim condizArt62 As String = ""
        Dim ncodpagarel As Integer = 0
        Dim Nassorel As Integer = 0
        Dim ImpApp As Decimal
        Dim ImpAppV As Decimal
        ' RegTot and the V amounts start from the document total and zero; every rate amount is
        ' computed in both series side by side.
        Dim RegTot As Decimal = TotaleDocumento
        Dim RegTotV As Decimal = 0
        Dim ImportoIvaReg As Decimal = TotaleDocumento - TotaleImponibile
        Dim ImportoIvaRegV As Decimal = 0
        Dim ImpTotScorpov As Decimal = 0
        Dim ImpTotScorpovV As Decimal = 0
        ' Rate arrays are used from index 1 to nrate, so slot 0 is never read.
        Dim DataScade(60) As String
        Dim Scnnimp(60) As Decimal
        Dim ScnnimpV(60) As Decimal
        Dim TipoPaga(60) As Int32
        Dim LivArr As Integer, LivArrV As Integer


        Dim codValuta As Integer


        Try
            codValuta = nCodvalu
            ' Rounding level for the second series: 0 for currency code 100, 2 for any other code.
            If codValuta = 0 Then codValuta = 99

            LivArr = 2

            'statuto iva (quando si inseriscono valuta ed iva-> non è gestita )
            Select Case codValuta
                Case 99
                    LivArrV = 2
                Case 100
                    LivArrV = 0
                Case Else
                    LivArrV = 2
            End Select

            'azzero scadenze
            ImpTot = 0
            ImpTotV = 0
            ' Clears the rate slots so that no value from the array defaults is mistaken for a
            ' rate before the zero-rate pass.
            For i As Integer = 1 To 60
                DataScade(i) = ""
                Scnnimp(i) = 0
                ScnnimpV(i) = 0
                TipoPaga(i) = 0
            Next

            ' With no payment row, the method returns without adding any Scadenza or message.
            If dttTabPaga.Rows.Count = 0 Then
                Exit Sub
            End If

            ncodpagarel = NTSCInt(dttTabPaga.Rows(0)("tb_codpaga"))
            tipo = NTSCInt(dttTabPaga.Rows(0)("tb_tippaga"))
            Nassorel = NTSCInt(dttTabPaga.Rows(0)("tb_codstpg"))
            numrate = NTSCInt(dttTabPaga.Rows(0)("tb_numrate"))
            gioiniz = NTSCInt(dttTabPaga.Rows(0)("tb_gioiniz"))
            gioperi = NTSCInt(dttTabPaga.Rows(0)("tb_gioperi"))
            prirata = NTSCInt(dttTabPaga.Rows(0)("tb_prirata"))
            decpaga = NTSCInt(dttTabPaga.Rows(0)("tb_decpaga"))
            giofiss = NTSCInt(dttTabPaga.Rows(0)("tb_giofiss"))
            mesees = NTSCInt(dttTabPaga.Rows(0)("tb_mesees1"))
            mesees2 = NTSCInt(dttTabPaga.Rows(0)("tb_mesees2"))
            shiftm = "N"
            gioiniz2 = 0
            ' A value of "S" makes a skipped month also push the starting date forward for the
            ' rates that follow.
            shiftm = dttTabPaga.Rows(0)("tb_shiftm").ToString()
            gioiniz2 = NTSCInt(dttTabPaga.Rows(0)("tb_gioiniz2"))
            ' Default start of rate 2: for example, gioiniz 30 and gioperi 30 give 60 days.
            If gioiniz2 = 0 Then gioiniz2 = gioiniz + gioperi
            Dim flcondp As String = dttTabPaga.Rows(0)("tb_flcondp").ToString()
            ' "S" loads up to six per-rate types, percentages, day offsets and bases, which are
            ' used by the percentage branch further on.
            If flcondp = "S" Then
                'caloc percentuali ed importi
                ImpV(1) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_1"))
                ImpV(2) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_2"))
                ImpV(3) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_3"))
                ImpV(4) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_4"))
                ImpV(5) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_5"))
                ImpV(6) = NTSCInt(dttTabPaga.Rows(0)("tb_tipp_6"))
                PercImp(1) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_1"))
                PercImp(2) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_2"))
                PercImp(3) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_3"))
                PercImp(4) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_4"))
                PercImp(5) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_5"))
                PercImp(6) = NTSCDec(dttTabPaga.Rows(0)("tb_quota_6"))
                giorni(1) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_1"))
                giorni(2) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_2"))
                giorni(3) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_3"))
                giorni(4) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_4"))
                giorni(5) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_5"))
                giorni(6) = NTSCInt(dttTabPaga.Rows(0)("tb_giorni_6"))
                basime(1) = dttTabPaga.Rows(0)("tb_base_1").ToString()
                basime(2) = dttTabPaga.Rows(0)("tb_base_2").ToString()
                basime(3) = dttTabPaga.Rows(0)("tb_base_3").ToString()
                basime(4) = dttTabPaga.Rows(0)("tb_base_4").ToString()
                basime(5) = dttTabPaga.Rows(0)("tb_base_5").ToString()
                basime(6) = dttTabPaga.Rows(0)("tb_base_6").ToString()
            End If

            ' Account values replace the table's excluded months and fixed day only when the
            ' account value is non-zero; an_mesees2 is taken only together with a non-zero
            ' an_mesees1.
            If lConto <> 0 Then

                If dttTabPaga.Rows.Count > 0 Then

                    If NTSCInt(dttTabPaga.Rows(0)("an_mesees1")) <> 0 Then

                        mesees = NTSCInt(dttTabPaga.Rows(0)("an_mesees1"))
                        mesees2 = NTSCInt(dttTabPaga.Rows(0)("an_mesees2"))

                    End If

                    If NTSCInt(dttTabPaga.Rows(0)("an_giofiss")) <> 0 Then

                        giofiss = NTSCInt(dttTabPaga.Rows(0)("an_giofiss"))

                    End If

                End If

            End If


            'calcolo scadenze
            nrate = numrate
            ' Dates pass between steps as short date strings, so each DateAdd and NTSCDate call
            ' reads them back with the current culture's format.
            DataScaden = DataDocumento.ToShortDateString()
            bFineMese = False
            ' Decorrenza type 2 moves the start with FineMese, except for a single rate, no
            ' per-rate table and gioiniz not a multiple of 30, when InvertiFMmonorata is non-zero.
            If Not (nrate = 1 And decpaga = 2 And gioiniz Mod 30 <> 0 And flcondp = "N") OrElse InvertiFMmonorata = 0 Then
                If decpaga = 2 Then DataScaden = FineMese(DataScaden)
            End If

            ' Type 6 replaces the start with the fixed date stored in the table; an empty value
            ' throws, and that lands in ErrorList.
            If decpaga = 6 Then

                If dttTabPaga.Rows(0)("tb_datafdec").ToString() = "" Then Throw New NTSException("Attenzione: manca data fissa decorrenza su pagamento " & ncodpagarel)

                DataScaden = dttTabPaga.Rows(0)("tb_datafdec").ToString()

            End If

            ' Wrapping the list in commas makes the match exact per code: ",10,20," contains
            ' ",20," but not ",2,".
            condizArt62 = CodPagaArt62_30GG
            If condizArt62.Trim() <> "" Then
                'condiz per fatt reg riga 4.2.1
                condizArt62 = "," & condizArt62 & ","
                Do While condizArt62.IndexOf(" ") > -1
                    condizArt62 = condizArt62.Replace(" ", "")
                Loop
                If condizArt62.IndexOf("," & ncodpagarel.ToString() & ",") > -1 Then
                    condizArt62 = "A"
                Else
                    condizArt62 = " "
                End If
            Else
                condizArt62 = " "
            End If


            ' The 60-day list is checked only if the code is not in the 30-day list, so "A" wins
            ' when both lists contain it.
            If condizArt62.Trim() = "" Then
                condizArt62 = CodPagaArt62_60GG
                If condizArt62.Trim() <> "" Then
                    'condiz per fatt reg riga 4.2.2
                    condizArt62 = "," & condizArt62 & ","
                    Do While condizArt62.IndexOf(" ") > -1
                        condizArt62 = condizArt62.Replace(" ", "")
                    Loop
                    If condizArt62.IndexOf("," & ncodpagarel.ToString() & ",") > -1 Then
                        condizArt62 = "B"
                    Else
                        condizArt62 = " "
                    End If
                Else
                    condizArt62 = " "
                End If
            End If
            ' The limit is taken from the decorrenza after its type 2 or type 6 adjustment, before
            ' any later month shift.
            If condizArt62 = "A" Then
                'condiz per fatt reg riga 4.2.1
                'data limite = fine mese decorrenza + 30 giorni
                dataLimite = DateAdd("d", 30, FineMese(DataScaden)).ToShortDateString()
            End If
            If condizArt62 = "B" Then
                'condiz per fatt reg riga 4.2.2
                'data limite = fine mese decorrenza + 60 giorni
                dataLimite = DateAdd("d", 60, FineMese(DataScaden)).ToShortDateString()
            End If

            ' Fixed-day setting for excluded months, split into 30-day months plus days: 45 gives
            ' 1 month and 15 days.
            nMesiFR = NTSCInt(Fix(giofiss / 30))
            nGiorniR = giofiss - (nMesiFR * 30)
            ' "N" means evenly spaced rates; any other value uses the per-rate table loaded above.
            If flcondp = "N" Then

                ' Day counts become calendar months plus leftover days: gioiniz 45 gives 1 month
                ' added by DateAdd "m" and then 15 days.
                mesei = NTSCInt(Fix(gioiniz / 30))
                nGiorni = gioiniz - (mesei * 30)
                meseii = NTSCInt(Fix(gioiniz2 / 30))
                nGiorni2 = gioiniz2 - (meseii * 30)
                nMesiP = NTSCInt(Fix(gioperi / 30))
                nMesiPR = gioperi - (nMesiP * 30)

                For i As Integer = 1 To nrate
                    TipoPaga(i) = tipo

                    ' Rate 1 uses gioiniz, rate 2 uses gioiniz2, and rate i from 3 on uses
                    ' gioiniz2 plus (i-2) periods. For example, 30/60/30 gives start +1, +2 and +3
                    ' months.
                    If i = 1 Then

                        DataScade(i) = DateAdd("m", mesei, DataScaden).ToShortDateString()
                        ' If the start sits on a FineMese date, the month-shifted date is moved
                        ' with FineMese before the leftover days are added, so month-end starts
                        ' stay aligned.
                        If EstFineMese(DataScaden) = True Then DataScade(i) = FineMese(DataScade(i))
                        DataScade(i) = DateAdd("d", nGiorni, DataScade(i)).ToShortDateString

                        ' Decorrenza type 5 moves the start with FineMese only after rate 1 is
                        ' dated, so only later rates count from it.
                        If decpaga = 5 Then DataScaden = FineMese(DataScaden)
                        If bFineMese = True Then DataScade(i) = FineMese(DataScade(i))

                    ElseIf i = 2 Then

                        DataScade(i) = DateAdd("m", meseii, DataScaden).ToShortDateString()
                        If EstFineMese(DataScaden) = True Then DataScade(i) = FineMese(DataScade(i))
                        DataScade(i) = DateAdd("d", nGiorni2, DataScade(i)).ToShortDateString

                    Else

                        DataScade(i) = DateAdd("m", meseii + (nMesiP * (i - 2)), DataScaden).ToShortDateString()
                        If EstFineMese(DataScaden) = True Then DataScade(i) = FineMese(DataScade(i))
                        DataScade(i) = DateAdd("d", nGiorni2 + (nMesiPR * (i - 2)), DataScade(i)).ToShortDateString

                    End If

                    'mesi esclusi: sposta la scadenza

                    If (DatePart("m", DataScade(i), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = mesees) Or (DatePart("m", DataScade(i), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = mesees2) Then

                        DataScadePrec = DataScade(i)
                        DataScade(i) = DateAdd("m", nMesiFR, FineMese(DataScade(i))).ToShortDateString()
                        DataScade(i) = DateAdd("d", nGiorniR, DataScade(i)).ToShortDateString()


                        ' With shiftm "S", the start date itself also advances one month, keeping
                        ' a month-end position, so every later rate moves as well.
                        If shiftm = "S" Then

                            If EstFineMese(DataScaden) Then FineMeseP = True Else FineMeseP = False
                            DataScaden = DateAdd("m", 1, DataScaden).ToShortDateString()
                            If FineMeseP Then DataScaden = FineMese(DataScaden)

                            ' Whole-month fixed settings keep a month-end due date at month end
                            ' after the shift.
                            If EstFineMese(DataScadePrec) AndAlso (nGiorniR = 0 And nMesiFR > 0) Then
                                DataScade(i) = FineMese(DataScade(i))

                            End If

                        Else

                            If EstFineMese(DataScadePrec) AndAlso (nGiorniR = 0 And nMesiFR > 0) Then
                                DataScade(i) = FineMese(DataScade(i))

                            End If

                        End If

                    End If

                    'calcolo Importi

                    If i = nrate Then

                        Scnnimp(i) = RegTot - ImpTot
                        ScnnimpV(i) = RegTotV - ImpTotV

                    Else

                        If i = 1 Then

                            ' prirata sets rate 1: 0 gives an equal share, 1 the VAT, 2 VAT plus
                            ' ImpTotScorpov, 3 an equal share of the taxable part plus all VAT,
                            ' and 4 the same as 3 but with ImpTotScorpov taken out of the share
                            ' and added back.
                            Select Case prirata

                                Case 0
                                    Scnnimp(i) = ArrDbl(RegTot / nrate, LivArr)
                                    ScnnimpV(i) = ArrDbl(RegTotV / nrate, LivArrV)
                                Case 1
                                    Scnnimp(i) = ImportoIvaReg
                                    ScnnimpV(i) = ImportoIvaRegV
                                Case 2
                                    Scnnimp(i) = ImportoIvaReg + ImpTotScorpov
                                    ScnnimpV(i) = ImportoIvaRegV + ImpTotScorpovV
                                Case 3
                                    Scnnimp(i) = ArrDbl(((RegTot - ImportoIvaReg) / nrate), LivArr) + ImportoIvaReg
                                    ScnnimpV(i) = ArrDbl(((RegTotV - ImportoIvaRegV) / nrate), LivArrV) + ImportoIvaRegV
                                Case 4
                                    Scnnimp(i) = ArrDbl((((RegTot - ImportoIvaReg) - ImpTotScorpov) / nrate), LivArr) + ImportoIvaReg + ImpTotScorpov
                                    ScnnimpV(i) = ArrDbl((((RegTotV - ImportoIvaRegV) - ImpTotScorpovV) / nrate), LivArrV) + ImportoIvaRegV + ImpTotScorpovV
                            End Select

                            ' Example for prirata 3: total 100, VAT 22 and 3 rates give 78/3 = 26
                            ' plus 22 = 48 for rate 1.
                            ImpTot += Scnnimp(i)
                            ImpTotV += ScnnimpV(i)

                            ScadenzaImpReg = ImpTot
                            ScadenzaImpVReg = ImpTotV

                        Else

                            ' Middle rates split what rate 1 left across nrate-1 rates. Continuing
                            ' the example, (100-48)/2 = 26 for rate 2, and the last rate gets
                            ' 100-74 = 26.
                            Scnnimp(i) = ArrDbl((RegTot - ScadenzaImpReg) / (nrate - 1), LivArr)
                            ScnnimpV(i) = ArrDbl((RegTotV - ScadenzaImpVReg) / (nrate - 1), LivArrV)

                            ImpTot += Scnnimp(i)
                            ImpTotV += ScnnimpV(i)

                        End If

                    End If

                Next

            Else

                ' ImpApp tracks what is left after every non-"R" rate, so an "R" rate is a
                ' percentage of the remainder so far. For example, a "T" rate of 30% of 100 leaves
                ' 70, then "R" at 100% gives 70.
                ImpApp = RegTot
                ImpAppV = RegTotV

                For i As Integer = 1 To nrate

                    TipoPaga(i) = ImpV(i)
                    Select Case basime(i)

                        Case "T" 'su tutto il totale

                            Scnnimp(i) = ArrDbl((RegTot * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl((RegTotV * PercImp(i)) / 100, LivArrV)

                        Case "I" 'su importo iva

                            Scnnimp(i) = ArrDbl(((ImportoIvaReg) * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl(((ImportoIvaRegV) * PercImp(i)) / 100, LivArrV)

                        Case "S" 'su importo iva + spese

                            Scnnimp(i) = ArrDbl(((ImportoIvaReg + ImpTotScorpov) * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl(((ImportoIvaRegV + ImpTotScorpovV) * PercImp(i)) / 100, LivArrV)

                        Case "M" 'su importo - spese - iva 

                            Scnnimp(i) = ArrDbl((((RegTot - ImportoIvaReg) - ImpTotScorpov) * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl((((RegTotV - ImportoIvaRegV) - ImpTotScorpovV) * PercImp(i)) / 100, LivArrV)

                        Case "N" 'su importo - iva (false SP)

                            Scnnimp(i) = ArrDbl(((RegTot - ImportoIvaReg) * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl(((RegTotV - ImportoIvaRegV) * PercImp(i)) / 100, LivArrV)

                        Case "R" ''residuo
                            Scnnimp(i) = ArrDbl((ImpApp * PercImp(i)) / 100, LivArr)
                            ScnnimpV(i) = ArrDbl((ImpAppV * PercImp(i)) / 100, LivArrV)
                    End Select

                    ImpTot += Scnnimp(i)
                    ImpTotV += ScnnimpV(i)

                    If basime(i) <> "R" Then
                        ImpApp -= Scnnimp(i)
                        ImpAppV -= ScnnimpV(i)
                    End If
                Next

                ' A gap above 0.02 between the table-driven rates and the total is reported as a
                ' warning only; the gap is still absorbed below.
                If Math.Abs(ArrDbl(RegTot - ImpTot, LivArr)) > 0.02 Then
                    ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, "Calcolo scadenze: Attenzione! La differenza di inputazione alle rate (|" & ArrDbl(RegTot - ImpTot, LivArr) & "|) è superiore a 0,02 euro: potrebbe essere male inserita la struttura del pagamento nella tabella dei pagamenti (Codice |" & ncodpagarel & "|); controllare le rate e le scadenze calcolate."))
                End If

                ' Any difference is added to the last rate, so the stored amounts always add up to
                ' the total.
                If ImpTot <> RegTot Then
                    Scnnimp(nrate) += RegTot - ImpTot
                End If

                If ImpTotV <> RegTotV Then
                    ScnnimpV(nrate) += RegTotV - ImpTotV
                End If

                ' Each table rate is dated from the same start by its own day count, not from the
                ' previous rate: 30 and 60 give start +1 and +2 months.
                For i As Integer = 1 To nrate

                    nMesiP = NTSCInt(Fix(giorni(i) / 30))
                    nMesiPR = giorni(i) - (nMesiP * 30)
                    DataScade(i) = DateAdd("m", nMesiP, DataScaden).ToShortDateString()
                    If EstFineMese(DataScaden) = True Then DataScade(i) = FineMese(DataScade(i))
                    DataScade(i) = DateAdd("d", nMesiPR, DataScade(i)).ToShortDateString()

                    'mesi esclusi: sposta la scadenza
                    If (DatePart("m", DataScade(i), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = mesees) Or (DatePart("m", DataScade(i), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = mesees2) Then

                        DataScadePrec = DataScade(i)
                        DataScade(i) = DateAdd("m", nMesiFR, FineMese(DataScade(i))).ToShortDateString()
                        DataScade(i) = DateAdd("d", nGiorniR, DataScade(i)).ToShortDateString()

                        If shiftm = "S" Then

                            If EstFineMese(DataScaden) Then FineMeseP = True Else FineMeseP = False
                            DataScaden = DateAdd("m", 1, DataScaden).ToShortDateString()
                            If FineMeseP Then DataScaden = FineMese(DataScaden)

                            If EstFineMese(DataScadePrec) AndAlso (nGiorniR = 0 And nMesiFR > 0) Then DataScade(i) = FineMese(DataScade(i))

                        Else

                            If EstFineMese(DataScadePrec) AndAlso (nGiorniR = 0 And nMesiFR > 0) Then DataScade(i) = FineMese(DataScade(i))

                        End If

                    End If


                    'SE DECORRENZA = DATA EMISSIONE FATTURA (XDF E XFD)
                    '*********************************************************************
                    If i = 1 AndAlso decpaga = 5 Then DataScaden = FineMese(DataScaden)

                Next
            End If

            ' Drops every rate whose two amounts are both zero by shifting later rates left, then
            ' rescans from the start. For example, a VAT-only first rate on a zero-VAT invoice
            ' disappears; a single rate is always kept.
            Do

                If nrate > 1 Then
                    For i As Integer = 1 To nrate
                        If Scnnimp(i) = 0 And ScnnimpV(i) = 0 Then
                            For z As Integer = i To nrate - 1
                                DataScade(z) = DataScade(z + 1)
                                Scnnimp(z) = Scnnimp(z + 1)
                                ScnnimpV(z) = ScnnimpV(z + 1)
                                TipoPaga(z) = TipoPaga(z + 1)
                            Next
                            DataScade(nrate) = ""
                            Scnnimp(nrate) = 0
                            ScnnimpV(nrate) = 0
                            TipoPaga(nrate) = 0
                            nrate = nrate - 1
                            GoTo 1302
                        End If
                    Next
                End If

                Exit Do
1302:
            Loop

            'ABBATTO LE SCADENZE OLTRE LA DATA LIMITE
            If dataLimite <> "" Then
                For i As Integer = 1 To nrate
                    If NTSCDate(DataScade(i)) > NTSCDate(dataLimite) Then
                        DataScade(i) = dataLimite
                    End If
                Next
            End If

            ' Every stored rate gets the same bank details, payment code and sottotipo from row 0,
            ' together with its own date, amount and type.
            For i As Integer = 1 To nrate
                Dim faeScad As New FAEP_Scadenza()

                faeScad.Data = NTSCDate(DataScade(i))
                faeScad.Importo = Scnnimp(i)
                faeScad.Iban_Pref = dttTabPaga.Rows(0)("an_prefiban").ToString
                faeScad.Iban_Cin = dttTabPaga.Rows(0)("an_cin").ToString
                faeScad.Iban_Abi = dttTabPaga.Rows(0)("an_abi").ToString
                faeScad.Iban_Cab = dttTabPaga.Rows(0)("an_cab").ToString
                faeScad.Iban_Conto = dttTabPaga.Rows(0)("an_rifriba").ToString

                faeScad.BancaDescr1 = dttTabPaga.Rows(0)("an_banc2").ToString
                faeScad.BancaDescr2 = dttTabPaga.Rows(0)("an_banc1").ToString

                faeScad.CodicePagamento = ncodpagarel
                faeScad.TipoPagamento = TipoPaga(i)
                faeScad.SottotipoPagamento = Nassorel

                Scadenze.Add(faeScad)
            Next

        Catch ex As Exception
            ' The message is recorded as an ERROR_MSG, and Scadenze may lack the rates not yet
            ' added when the exception occurred.
            ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, ex.Message))
        End Try
    End Sub

End Class
