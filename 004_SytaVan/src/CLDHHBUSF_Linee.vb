' Writes the line-level rows of a document into database tables keyed by idDatiGenerali: detail
' lines with their CodiceArticolo, ScontoMaggiorazione and AltriDatiGestionali children,
' DatiRiepilogo summary rows, and DatiPagamento rows. Two input shapes are handled.
' FattElettr_1_2_1 objects map almost field by field. FattElettr_Semplificata_1_0_1 lines are
' stored with zero quantity and price, and their summary rows are rebuilt by grouping the lines.
' Each row key is computed in SQL as the current maximum plus one within its parent keys, so
' Insert_Linea and Insert_DatiPagamento insert the parent row before their child methods run.
' Every method reports failure by returning False with the exception text in msg, instead of
' throwing.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    ''' <summary>
    ''' Builds summary rows for simplified lines in two passes. The first keeps one representative
    ''' line for each distinct combination of DatiIVA.Aliquota, Natura and RiferimentoNormativo. The
    ''' second sums, for each representative, every input line sharing that combination and inserts
    ''' one DatiRiepilogo row. Lines without DatiIVA are left out of both passes. A null or empty
    ''' array inserts nothing and returns True.
    ''' </summary>
    Public Overridable Function Insert_DatiRiepilogoFSM10(ByVal objDatiBeniServizi As FattElettr_Semplificata_1_0_1.DatiBeniServiziType(), ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim aliquotaConfr As Decimal = 0
        Dim natura As FattElettr_Semplificata_1_0_1.NaturaType
        Dim rifNorm As String = ""
        Dim aliquotaIVA As Decimal = 0
        Dim _rifNormConfr As String = ""
        Dim _aliquotaIVAConfr As Decimal = 0
        Dim aliquotaRiepConfr As Decimal = 0

        Try
            Dim lstDatiRiepilogo As New List(Of FattElettr_Semplificata_1_0_1.DatiBeniServiziType)

            ' addRiep is reset for each input line and cleared when any kept line matches, so only
            ' the first line of each group enters lstDatiRiepilogo.
            Dim addRiep As Boolean = True
            Dim importo As Decimal
            Dim imposta As Decimal
            '*. INSERIMENTO AGGREGAZIONE 
            If objDatiBeniServizi IsNot Nothing Then
                For nLinea As Integer = 0 To objDatiBeniServizi.Length - 1
                    If objDatiBeniServizi(nLinea).DatiIVA IsNot Nothing Then
                        addRiep = True
                        ' A missing RiferimentoNormativo is treated as empty text on both sides of
                        ' the comparison, so absent and empty references fall into the same group.
                        _rifNormConfr = ""
                        rifNorm = ""
                        '*. INIZIALIZZO LE VARIABILI
                        If objDatiBeniServizi(nLinea).DatiIVA IsNot Nothing Then
                            _aliquotaIVAConfr = objDatiBeniServizi(nLinea).DatiIVA.Aliquota
                        End If
                        If objDatiBeniServizi(nLinea).RiferimentoNormativo IsNot Nothing Then
                            _rifNormConfr = objDatiBeniServizi(nLinea).RiferimentoNormativo
                        End If
                        For nLineaAdd As Integer = 0 To lstDatiRiepilogo.Count - 1
                            rifNorm = ""
                            If lstDatiRiepilogo(nLineaAdd).RiferimentoNormativo IsNot Nothing Then
                                rifNorm = lstDatiRiepilogo(nLineaAdd).RiferimentoNormativo
                            End If
                            If lstDatiRiepilogo(nLineaAdd).DatiIVA IsNot Nothing Then aliquotaRiepConfr = lstDatiRiepilogo(nLineaAdd).DatiIVA.Aliquota
                            ' Example: two lines at Aliquota 22 with equal Natura and reference
                            ' match here, so only the first is kept; a third line at Aliquota 10
                            ' opens a second group. In this pass the rates are compared before
                            ' clamping.
                            If aliquotaRiepConfr = _aliquotaIVAConfr And lstDatiRiepilogo(nLineaAdd).Natura = objDatiBeniServizi(nLinea).Natura And rifNorm = _rifNormConfr Then
                                addRiep = False
                            End If
                        Next
                        If addRiep = True Then
                            lstDatiRiepilogo.Add(objDatiBeniServizi(nLinea))
                        End If
                    End If
                Next
            End If
            Dim natuden As String = " "
            If lstDatiRiepilogo IsNot Nothing Then
                For nLinea As Integer = 0 To lstDatiRiepilogo.Count - 1
                    ' Assigning Nothing to a Decimal sets it to 0, which restarts both totals for
                    ' each group.
                    importo = Nothing
                    imposta = Nothing
                    rifNorm = ""
                    If lstDatiRiepilogo(nLinea).RiferimentoNormativo IsNot Nothing Then
                        rifNorm = lstDatiRiepilogo(nLinea).RiferimentoNormativo
                    End If
                    natura = lstDatiRiepilogo(nLinea).Natura
                    aliquotaIVA = lstDatiRiepilogo(nLinea).DatiIVA.Aliquota

                    ' Rates are clamped to 0..100 before storing and comparing, so 150 is stored
                    ' as 100 and -5 as 0. The inner loop clamps in the same way, so clamped values
                    ' still find their own lines.
                    If aliquotaIVA > 100 Then
                        aliquotaIVA = 100
                    ElseIf aliquotaIVA < 0 Then
                        aliquotaIVA = 0
                    End If

                    ' This pass scans the full input array, not the list. lstDatiRiepilogo is only
                    ' filled when objDatiBeniServizi is not Nothing, so this loop is never reached
                    ' with a null array.
                    For nLineaRic As Integer = 0 To objDatiBeniServizi.Length - 1
                        If objDatiBeniServizi(nLineaRic).DatiIVA IsNot Nothing Then
                            aliquotaConfr = objDatiBeniServizi(nLineaRic).DatiIVA.Aliquota
                            If aliquotaConfr > 100 Then
                                aliquotaConfr = 100
                            ElseIf aliquotaConfr < 0 Then
                                aliquotaConfr = 0
                            End If
                            ' VB string equality treats Nothing as equal to empty text, which
                            ' matches the grouping rule of the first pass.
                            If aliquotaIVA = aliquotaConfr And natura = objDatiBeniServizi(nLineaRic).Natura And rifNorm = objDatiBeniServizi(nLineaRic).RiferimentoNormativo Then
                                ' Importo minus Imposta of each line gives the stored
                                ' ImponibileImporto. Example: lines (Importo 122, Imposta 22) and
                                ' (Importo 61, Imposta 11) with the same key give importo 150 and
                                ' imposta 33.
                                importo = importo + objDatiBeniServizi(nLineaRic).Importo - objDatiBeniServizi(nLineaRic).DatiIVA.Imposta
                                imposta += objDatiBeniServizi(nLineaRic).DatiIVA.Imposta
                            End If
                        End If
                    Next

                    ' Natura is stored only when the clamped rate is 0; any other rate writes SQL
                    ' NULL.
                    Dim campoNatura As String = "NULL"
                    If aliquotaIVA = 0 Then
                        campoNatura = CStrSQL(natura.ToString())
                    End If

                    ' INSERT…SELECT computes ID_DatiRiepilogo as the current maximum plus one for
                    ' this idDatiGenerali. With no rows MAX returns NULL and isnull turns it into
                    ' 1. SpeseAccessorie and Arrotondamento are written as 0, and EsigibilitaIVA
                    ' as the single space held in natuden.
                    mySQL = "INSERT INTO LANBERIA_FE_DatiRiepilogo" &
                            "(ID_DatiGenerali,ID_DatiRiepilogo,AliquotaIVA,Natura, SpeseAccessorie,Arrotondamento,ImponibileImporto,Imposta,EsigibilitaIVA,RiferimentoNormativo) SELECT " &
                            idDatiGenerali & ", isnull(max(ID_DatiRiepilogo),0) + 1, " & CDblSQL(aliquotaIVA) & "," & campoNatura & ", " &
                            CDblSQL(NTSCDec(0)) & "," & CDblSQL(NTSCDec(0)) & "," & CDblSQL(NTSCDec(importo)) & "," & CDblSQL(NTSCDec(imposta)) & "," &
                            CStrSQL(NTSCStr(natuden)) & "," & CStrSQL(rifNorm) &
                            " FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = " & idDatiGenerali
                    ' Each group is written by its own Execute. An exception partway through
                    ' leaves the groups already written in place and returns False.
                    Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

                Next
            End If

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one simplified line as a detail row. index becomes NumeroLinea. Quantita and
    ''' PrezzoUnitario are 0 and UnitaMisura is empty. The dates, TipoCessionePrestazione and
    ''' Ritenuta are NULL. RiferimentoNormativo fills the RiferimentoAmministrazione column.
    ''' </summary>
    Public Overridable Function Insert_LineaFSM10(ByVal objLinea As FattElettr_Semplificata_1_0_1.DatiBeniServiziType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String, ByVal index As Integer) As Boolean
        Dim mySQL As String = ""
        Dim campoDataInizioPeriodo As String = "NULL"
        Dim campoDataFinePeriodo As String = "NULL"
        Dim ds As DataTable
        Dim idDettLinee As Integer = 0
        Dim aliquotaIVA As Decimal = 0
        Dim numeroLinea As Integer = 0
        Dim campoNatura As String = "NULL"
        Dim campoRitenuta As String = "NULL"
        Dim campoTipoCessione As String = "NULL"
        Dim Descrizione As String = ""

        Try
            ' The next ID_DettaglioLinee is read first as the maximum plus one within
            ' idDatiGenerali (1 for the first line). If the query returns no row, the method
            ' returns False without inserting.
            mySQL = "SELECT  isnull(max(ID_DettaglioLinee),0) + 1 as id FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = " & idDatiGenerali
            ds = OpenRecordset(mySQL, CLE__APP.DBTIPO.DB_PC, conn)
            If ds.Rows.Count > 0 Then
                idDettLinee = NTSCInt(ds.Rows(0)("id"))
            Else
                Return False
            End If

            Dim prezzoTot As Decimal
            ' Without DatiIVA, aliquotaIVA and prezzoTot stay 0 and Natura stays NULL.
            If Not objLinea.DatiIVA Is Nothing Then
                If objLinea.DatiIVA.Aliquota = 0 Then
                    campoNatura = CStrSQL(NTSCStr(objLinea.Natura))
                End If
                aliquotaIVA = objLinea.DatiIVA.Aliquota
                prezzoTot = objLinea.DatiIVA.Imposta
            End If

            If aliquotaIVA > 100 Then
                aliquotaIVA = 100
            ElseIf aliquotaIVA < 0 Then
                aliquotaIVA = 0
            End If
            ' index is clamped to 0..9999, so 12000 is stored as 9999 and -1 as 0.
            numeroLinea = NTSCInt(index)
            If numeroLinea > 9999 Then
                numeroLinea = 9999
            ElseIf numeroLinea < 0 Then
                numeroLinea = 0
            End If

            'CORREZIONE RITORNO A CAPO
            Descrizione = NTSCStr(objLinea.Descrizione).Replace(System.Environment.NewLine, " ")
            ' PrezzoTotale is stored net of Imposta: Importo 122 with Imposta 22 gives 100.
            Dim prezzoTotale As Decimal = NTSCDec(objLinea.Importo) - prezzoTot

            mySQL = "INSERT INTO LANBERIA_FE_DettLinee(ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, TipoCessionePrestazione, Descrizione, " &
                    " Quantita, UnitaMisura, DataInizioPeriodo, DataFinePeriodo, PrezzoUnitario, PrezzoTotale, AliquotaIVA, Ritenuta, Natura ,RiferimentoAmministrazione) VALUES ( " &
                    idDatiGenerali & ", " & idDettLinee & ", " & numeroLinea & ", " & campoTipoCessione & ", " & CStrSQL(Descrizione) & ", " & CDblSQL(NTSCDec(0)) & ", " & CStrSQL(NTSCStr("")) & ", " &
                    campoDataInizioPeriodo & ", " & campoDataFinePeriodo & ", " & CDblSQL(NTSCDec(0)) & ", " & CDblSQL(NTSCDec(prezzoTotale)) & ", " & CDblSQL(aliquotaIVA) & "," & campoRitenuta & ", " & campoNatura & ", " & CStrSQL(NTSCStr(objLinea.RiferimentoNormativo)) & " )"

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a full-format detail line, then its CodiceArticolo, ScontoMaggiorazione and
    ''' AltriDatiGestionali children in that order, all keyed by the idDettLinee computed here. The
    ''' first failing child stops processing and returns False with that child's msg. Rows already
    ''' inserted are not removed by this method.
    ''' </summary>
    Public Overridable Function Insert_Linea(ByVal objLinea As FattElettr_1_2_1.DettaglioLineeType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim campoDataInizioPeriodo As String = "NULL"
        Dim campoDataFinePeriodo As String = "NULL"
        Dim ds As DataTable
        Dim idDettLinee As Integer = 0
        Dim aliquotaIVA As Decimal = 0
        Dim numeroLinea As Integer = 0
        Dim campoNatura As String = "NULL"
        Dim descLinea As String = ""

        Try
            ' The key is read in a separate query rather than inside the INSERT, because the child
            ' inserts below need the same value.
            mySQL = "SELECT  isnull(max(ID_DettaglioLinee),0) + 1 as id FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = " & idDatiGenerali
            ds = OpenRecordset(mySQL, CLE__APP.DBTIPO.DB_PC, conn)
            If ds.Rows.Count > 0 Then
                idDettLinee = NTSCInt(ds.Rows(0)("id"))
            Else
                Return False
            End If

            ' Natura is stored only for AliquotaIVA 0. It uses the serialized name from
            ' GetDecodifica; it is tested on the raw rate, before clamping.
            If objLinea.AliquotaIVA = 0 Then
                campoNatura = CStrSQL(NTSCStr(GetDecodifica(objLinea.Natura)))
            End If
            ' Comparing a Date with Nothing tests for the default Date value; only other dates are
            ' written, otherwise the column is NULL.
            If objLinea.DataInizioPeriodo <> Nothing Then
                campoDataInizioPeriodo = CDataSQL(objLinea.DataInizioPeriodo)
            End If
            If objLinea.DataFinePeriodo <> Nothing Then
                campoDataFinePeriodo = CDataSQL(objLinea.DataFinePeriodo)
            End If

            aliquotaIVA = objLinea.AliquotaIVA
            If aliquotaIVA > 100 Then
                aliquotaIVA = 100
            ElseIf aliquotaIVA < 0 Then
                aliquotaIVA = 0
            End If
            ' NumeroLinea is clamped to 0..9999, as in the simplified path.
            numeroLinea = NTSCInt(objLinea.NumeroLinea)
            If numeroLinea > 9999 Then
                numeroLinea = 9999
            ElseIf numeroLinea < 0 Then
                numeroLinea = 0
            End If

            'CORREZIONE RITORNO A CAPO
            descLinea = NTSCStr(objLinea.Descrizione).Replace(System.Environment.NewLine, " ")

            ' The optional TipoCessionePrestazione and Ritenuta values are written only when their
            ' …Specified flag is set; otherwise they are SQL NULL.
            mySQL = "INSERT INTO LANBERIA_FE_DettLinee(ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, TipoCessionePrestazione, Descrizione, " &
                    " Quantita, UnitaMisura, DataInizioPeriodo, DataFinePeriodo, PrezzoUnitario, PrezzoTotale, AliquotaIVA, Ritenuta, Natura ,RiferimentoAmministrazione) VALUES ( " &
                    idDatiGenerali & ", " & idDettLinee & ", " & numeroLinea & ", " & If(objLinea.TipoCessionePrestazioneSpecified, CStrSQL(NTSCStr(objLinea.TipoCessionePrestazione)), "NULL") & ", " & CStrSQL(descLinea) & ", " & CDblSQL(NTSCDec(objLinea.Quantita)) & ", " & CStrSQL(NTSCStr(objLinea.UnitaMisura)) & ", " &
                    campoDataInizioPeriodo & ", " & campoDataFinePeriodo & ", " & CDblSQL(NTSCDec(objLinea.PrezzoUnitario)) & ", " & CDblSQL(NTSCDec(objLinea.PrezzoTotale)) & ", " & CDblSQL(aliquotaIVA) & "," & If(objLinea.RitenutaSpecified, CStrSQL(NTSCStr(objLinea.Ritenuta)), "NULL") & ", " & campoNatura & ", " & CStrSQL(NTSCStr(objLinea.RiferimentoAmministrazione)) & " )"

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

            '****************************************************************************
            'GESTIONE CODICE ARTICOLO
            '****************************************************************************
            If objLinea.CodiceArticolo IsNot Nothing Then
                ' Each article code is linked to this line through idDettLinee.
                For nUni As Integer = 0 To objLinea.CodiceArticolo.Length - 1
                    If Insert_Articolo(objLinea.CodiceArticolo(nUni), conn, idDatiGenerali, idDettLinee, msg) = False Then
                        Return False
                    End If
                Next
            End If
            '****************************************************************************
            'GESTIONE SCONTI MAGGIORAZIONE LINEA
            '****************************************************************************
            If objLinea.ScontoMaggiorazione IsNot Nothing Then
                For nUni As Integer = 0 To objLinea.ScontoMaggiorazione.Length - 1
                    If Insert_ScontiMaggiorazioneLinea(objLinea.ScontoMaggiorazione(nUni), conn, idDatiGenerali, idDettLinee, msg) = False Then
                        Return False
                    End If
                Next
            End If
            '****************************************************************************
            'GESTIONE ALTRI DATI GESTIONALI
            '****************************************************************************
            If objLinea.AltriDatiGestionali IsNot Nothing Then
                For nUni As Integer = 0 To objLinea.AltriDatiGestionali.Length - 1
                    If Insert_AltriDatiGest(objLinea.AltriDatiGestionali(nUni), conn, idDatiGenerali, idDettLinee, msg) = False Then
                        Return False
                    End If
                Next
            End If
            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one CodiceArticolo row. ID_CodiceArticolo is numbered from 1 for each
    ''' (ID_DatiGenerali, ID_DettaglioLinee) pair by the max-plus-one SELECT, so codes on different
    ''' lines are numbered independently.
    ''' </summary>
    Public Overridable Function Insert_Articolo(ByVal objCodiceArticolo As FattElettr_1_2_1.CodiceArticoloType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Try
            mySQL = "INSERT INTO LANBERIA_FE_CodiceArticolo(ID_DatiGenerali, ID_DettaglioLinee, ID_CodiceArticolo, CodiceTipo, CodiceValore) SELECT " &
                idDatiGenerali & ", " & idDettaglioLinee & ", isnull(max(ID_CodiceArticolo),0) + 1, " & CStrSQL(objCodiceArticolo.CodiceTipo) & "," & CStrSQL(objCodiceArticolo.CodiceValore) & " FROM LANBERIA_FE_CodiceArticolo WHERE ID_DatiGenerali = " & idDatiGenerali & " and ID_DettaglioLinee = " & idDettaglioLinee

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    Public Overridable Function Insert_ScontiMaggiorazioneLinea(ByVal objScontoMaggiorazione As FattElettr_1_2_1.ScontoMaggiorazioneType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim aliquotaIVA As String = "NULL"
        Try
            ' A Percentuale of 0 writes NULL. Otherwise the value is clamped: 120 becomes the
            ' literal 100, -3 becomes 0, and values in range are formatted by CDblSQL.
            If objScontoMaggiorazione.Percentuale <> 0 Then
                If objScontoMaggiorazione.Percentuale > 100 Then
                    aliquotaIVA = "100"
                ElseIf objScontoMaggiorazione.Percentuale < 0 Then
                    aliquotaIVA = "0"
                Else
                    aliquotaIVA = CDblSQL(objScontoMaggiorazione.Percentuale)
                End If
            End If
            ' ID_ScontoMaggiorazioneRighe restarts at 1 for each detail line, because the SELECT
            ' filters on both parent keys.
            mySQL = "INSERT INTO LANBERIA_FE_ScontoMaggRighe(ID_DatiGenerali,ID_DettaglioLinee,ID_ScontoMaggiorazioneRighe,Tipo,Percentuale,Importo) SELECT " & idDatiGenerali & "," & idDettaglioLinee & ", isnull(max(ID_ScontoMaggiorazioneRighe),0) + 1, " & CStrSQL(NTSCStr(objScontoMaggiorazione.Tipo)) & "," & aliquotaIVA & "," & CDblSQL(NTSCDec(objScontoMaggiorazione.Importo)) & " FROM LANBERIA_FE_ScontoMaggRighe WHERE ID_DatiGenerali = " & idDatiGenerali & " AND ID_DettaglioLinee = " & idDettaglioLinee

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    Public Overridable Function Insert_AltriDatiGest(ByVal objAltriDatiGest As FattElettr_1_2_1.AltriDatiGestionaliType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim riferimentoNumero As String = "NULL", riferimentoData As String = "NULL"
        Dim testo As String = ""
        Dim tipoDato As String = ""

        Try
            ' A RiferimentoNumero of 0 and a default RiferimentoData are both stored as NULL, so a
            ' real zero number cannot be told apart from an absent one.
            If objAltriDatiGest.RiferimentoNumero <> 0 Then
                riferimentoNumero = CDblSQL(objAltriDatiGest.RiferimentoNumero)
            End If

            If objAltriDatiGest.RiferimentoData <> Nothing Then
                riferimentoData = CDataSQL(objAltriDatiGest.RiferimentoData)
            End If
            'CORREZIONE RITORNO A CAPO
            testo = NTSCStr(objAltriDatiGest.RiferimentoTesto).Replace(System.Environment.NewLine, " ")
            ' TipoDato gets the same replacement as RiferimentoTesto: only the Environment.NewLine
            ' sequence becomes a space, and other line-break characters pass through unchanged.
            tipoDato = NTSCStr(objAltriDatiGest.TipoDato).Replace(System.Environment.NewLine, " ")
            ' ID_AltriDatiGestionali is numbered from 1 for each detail line by the max-plus-one
            ' SELECT.
            mySQL = "INSERT INTO LANBERIA_FE_AltriDatiGest(ID_DatiGenerali, ID_DettaglioLinee, ID_AltriDatiGestionali, TipoDato, RiferimentoTesto, RiferimentoNumero, RiferimentoData) SELECT " & idDatiGenerali & "," & idDettaglioLinee & ", isnull(max(ID_AltriDatiGestionali),0) + 1, " & CStrSQL(tipoDato) & "," & CStrSQL(testo) & "," & riferimentoNumero & ", " & riferimentoData & " FROM LANBERIA_FE_AltriDatiGest WHERE ID_DatiGenerali = " & idDatiGenerali & " AND ID_DettaglioLinee = " & idDettaglioLinee

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the Name of the XmlEnum attribute on the enum member, so the stored text is the
    ''' serialized form rather than the member identifier. When the member has no such attribute, or
    ''' reflection throws, it falls back to NTSCStr of the value.
    ''' </summary>
    Private Function GetDecodifica(ByVal _Natura As System.Enum) As String
        Dim natura As String = CLN__STD.NTSCStr(_Natura)
        Try
            ' GetField(ToString()) finds a field only when the value is a single named member. For
            ' any other value it returns Nothing, and the resulting exception is caught below,
            ' giving the fallback.
            Dim attrs() As System.Xml.Serialization.XmlEnumAttribute = DirectCast(_Natura.GetType().GetField(_Natura.ToString()).GetCustomAttributes(GetType(System.Xml.Serialization.XmlEnumAttribute), True), System.Xml.Serialization.XmlEnumAttribute())
            If attrs.Length > 0 Then
                natura = attrs(0).Name
            End If
            Return natura
        Catch ex As Exception
            Return natura
        End Try
    End Function

    ''' <summary>
    ''' Writes one full-format summary row. SpeseAccessorie, Arrotondamento, ImponibileImporto and
    ''' Imposta are copied as given, whereas Insert_DatiRiepilogoFSM10 computes its totals from the
    ''' lines.
    ''' </summary>
    Public Overridable Function Insert_DatiRiepilogo(ByVal objDatiRiepilogo As FattElettr_1_2_1.DatiRiepilogoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim aliquotaIVA As Decimal = 0
        Dim campoNatura As String = "NULL"
        Dim rifNorm As String = ""

        Try
            aliquotaIVA = objDatiRiepilogo.AliquotaIVA
            If aliquotaIVA > 100 Then
                aliquotaIVA = 100
            ElseIf aliquotaIVA < 0 Then
                aliquotaIVA = 0
            End If

            ' The test uses the clamped rate, so a rate of -2 becomes 0 and its Natura is written.
            If aliquotaIVA = 0 Then
                campoNatura = CStrSQL(NTSCStr(GetDecodifica(objDatiRiepilogo.Natura)))
            End If
            'CORREZIONE RITORNO A CAPO
            rifNorm = NTSCStr(objDatiRiepilogo.RiferimentoNormativo).Replace(System.Environment.NewLine, " ")
            ' ID_DatiRiepilogo continues the same per-idDatiGenerali numbering as the simplified
            ' path. EsigibilitaIVA is NULL unless EsigibilitaIVASpecified is set.
            mySQL = "INSERT INTO LANBERIA_FE_DatiRiepilogo(ID_DatiGenerali,ID_DatiRiepilogo,AliquotaIVA,Natura, SpeseAccessorie," &
                "Arrotondamento,ImponibileImporto,Imposta,EsigibilitaIVA,RiferimentoNormativo) SELECT " & idDatiGenerali & ", " &
                "isnull(max(ID_DatiRiepilogo),0) + 1, " & CDblSQL(aliquotaIVA) & "," & campoNatura & ", " &
                CDblSQL(NTSCDec(objDatiRiepilogo.SpeseAccessorie)) & "," & CDblSQL(NTSCDec(objDatiRiepilogo.Arrotondamento)) & "," & CDblSQL(NTSCDec(objDatiRiepilogo.ImponibileImporto)) & "," & CDblSQL(NTSCDec(objDatiRiepilogo.Imposta)) & "," & If(objDatiRiepilogo.EsigibilitaIVASpecified, CStrSQL(NTSCStr(objDatiRiepilogo.EsigibilitaIVA)), "NULL") & "," & CStrSQL(rifNorm) & " FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = " & idDatiGenerali

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)


            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one DatiPagamento header, then each DettaglioPagamento through
    ''' Insert_DettaglioPagamento with the header's idDatiPag. The first failing detail returns
    ''' False.
    ''' </summary>
    Public Overridable Function Insert_DatiPagamento(ByVal objDatiPagamento As FattElettr_1_2_1.DatiPagamentoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim mySQL As String = ""
        Dim idDatiPag As Integer = 0

        Try
            ' The header key is read before the insert so that the details can reuse it. If the
            ' query returns no row, idDatiPag stays 0 and the insert still runs.
            mySQL = "SELECT  isnull(max(ID_DatiPagamento),0) + 1 as id FROM LANBERIA_FE_DatiPagamento WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim ds As DataTable = OpenRecordset(mySQL, CLE__APP.DBTIPO.DB_PC, conn)
            If ds.Rows.Count > 0 Then
                idDatiPag = NTSCInt(ds.Rows(0)("id"))
            End If

            mySQL = "INSERT INTO LANBERIA_FE_DatiPagamento(ID_DatiGenerali,ID_DatiPagamento,CondizioniPagamento) VALUES ( " & idDatiGenerali & ", " & idDatiPag & ", " & CStrSQL(NTSCStr(objDatiPagamento.CondizioniPagamento)) & ")"

            Execute(mySQL, CLE__APP.DBTIPO.DB_PC, conn)


            '********************************************
            '****************GESTIONE PAGAMENTO**********
            '********************************************
            If objDatiPagamento.DettaglioPagamento IsNot Nothing Then
                For nUni As Integer = 0 To objDatiPagamento.DettaglioPagamento.Length - 1
                    ' Detail rows are written in array order. Those inserted before a failure
                    ' remain in place.
                    If Insert_DettaglioPagamento(objDatiPagamento.DettaglioPagamento(nUni), conn, idDatiGenerali, idDatiPag, msg) = False Then
                        Return False
                    End If
                Next
            End If

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
End Class
