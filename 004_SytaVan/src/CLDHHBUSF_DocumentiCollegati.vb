' Stores data from an electronic invoice, read as FattElettr_1_2_1 types, in LANBERIA_FE_* tables
' keyed by idDatiGenerali, and also records or deletes a manually imported document. Each method
' builds one SQL statement as text, runs it through the inherited Execute or OpenRecordset, and
' returns True, or False with the exception text in msg. Most Insert_ methods take the caller's
' DbConnection, so a caller can group them on one connection. Per-invoice row numbers come from
' max+1 over rows with the same ID_DatiGenerali. Insert_DocumentiCollegati and Insert_DatiDDT
' first write a parent row and then pass its new number to a child inserter for each line
' reference.
Imports System.Data.Common
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports Lanveren.BusinessFile.Utility
Imports BNQQBFUT.FUNZIONI_NOTISYS_NET

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE


    ''' <summary>
    ''' Adds one row to LANBERIA_FE_TestMag for a document entered by hand. It runs Execute without
    ''' a connection argument, unlike the Insert_ methods that take conn.
    ''' </summary>
    Public Overridable Function ImportManualeDocumento(idDatiGenerali As Integer, idBusinessFile As Integer, codditt As String, tipork As String, dataDoc As Date, _
                                          codFiscale As String, partitaIva As String, ragSociale As String, numero As String, serie As String, numDoc As Integer, _
                                          importoDoc As Decimal, conto As Integer, esito As String, ByRef msg As String) As Boolean

        ' The result starts as True, so only the catch block can make the function return False.
        ImportManualeDocumento = True
        Try
            ' Placeholders {0} to {18} follow the argument order. tipork, serie, numDoc and
            ' dataDoc each fill two columns (hh_tipork/hh_tipoDoc, hh_serie/hh_seriexml,
            ' hh_numdoc/hh_numdocxml, hh_xxdatdoc/hh_xxdatdocxml). hh_anno is dataDoc.Year.
            ' ragSociale goes into hh_xxconto_des, numero into hh_num_fatt_manuale and esito into
            ' hh_note.
            Dim sSql As String = String.Format("INSERT INTO LANBERIA_FE_TestMag (
                        hh_Id_DatiGenerali
                        ,hh_Id_BusinessFile
                        ,codditt
                        ,hh_tipork
                        ,hh_serie
                        ,hh_numdoc
                        ,hh_anno
                        ,hh_xxdatdoc
                        ,hh_xxcodfis
                        ,hh_xxpiva
                        ,hh_xxconto_des
                        ,hh_num_fatt_manuale
                        ,hh_xxconto
                        ,hh_note
                        ,hh_xxtotdoc
                        ,hh_tipoDoc
                        ,hh_seriexml
                        ,hh_numdocxml
                        ,hh_xxdatdocxml)
                    VALUES (
                    {0}, 
                    {1}, 
                    {2},
                    {3},
                    {4},
                    {5},
                    {6},
                    {7},
                    {8},
                    {9},
                    {10}, 
                    {11}, 
                    {12},
                    {13},
                    {14},
                    {15},
                    {16},
                    {17},
                    {18}
                    )", idDatiGenerali, idBusinessFile, CStrSQL(codditt), CStrSQL(tipork), CStrSQL(serie), NTSCInt(numDoc), dataDoc.Year, CDataSQL(dataDoc), CStrSQL(codFiscale),
                                               CStrSQL(partitaIva), CStrSQL(ragSociale), CStrSQL(numero), NTSCInt(conto), CStrSQL(esito), CDblSQL(importoDoc), CStrSQL(tipork), CStrSQL(serie), NTSCInt(numDoc), CDataSQL(dataDoc))

            Execute(sSql)
        Catch ex As Exception
            ' msg is written only on failure, so on success it keeps whatever the caller passed
            ' in.
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Passes idDatiGenerali to the stored procedure SP_LANBERIA_FE_fcancella. What is deleted is
    ''' decided inside the procedure, not here.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim cmd As String = ""

        CancellazioneFatturaInBusiness = True
        Try
            ' The integer is concatenated straight after the procedure name as its single
            ' positional argument.
            cmd = "EXEC dbo.SP_LANBERIA_FE_fcancella " & idDatiGenerali

            Execute(cmd)
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    Public Overridable Function Insert_DatiCassaPrevedenziale(objDatiCassapRev As FattElettr_1_2_1.DatiCassaPrevidenzialeType, conn As DbConnection, idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSql As String = ""
        Dim percAlCassa_cassa As Decimal = 0
        Dim percAliquotaIVA As Decimal = 0
        ' nat and strRitenuta hold the literal SQL text NULL until a non-zero value replaces them,
        ' so a zero Natura or Ritenuta is stored as NULL rather than as text.
        Dim nat As String = "NULL"
        Dim strRitenuta As String = "NULL"

        Try
            'Blocco le percentuali a 100 perchè sulla tabella c'è un vincolo.
            If objDatiCassapRev.AlCassa > 100 Then
                percAlCassa_cassa = 100
            Else
                percAlCassa_cassa = objDatiCassapRev.AlCassa
            End If
            ' Only the upper bound is enforced. A negative AlCassa or AliquotaIVA passes through
            ' unchanged.
            If objDatiCassapRev.AliquotaIVA > 100 Then
                percAliquotaIVA = 100
            Else
                percAliquotaIVA = objDatiCassapRev.AliquotaIVA
            End If

            ' Natura and Ritenuta are compared with 0 and then written as their ToString text, not
            ' as numbers.
            If objDatiCassapRev.Natura <> 0 Then
                nat = CStrSQL(objDatiCassapRev.Natura.ToString())
            End If
            If objDatiCassapRev.Ritenuta <> 0 Then
                strRitenuta = CStrSQL(objDatiCassapRev.Ritenuta.ToString())
            End If
            ' INSERT ... SELECT max()+1 computes the new ID_DatiCassaPrevidenziale inside the
            ' insert itself. An aggregate without GROUP BY returns one row even when nothing
            ' matches, so exactly one row is inserted. With no earlier rows for the invoice,
            ' isnull turns the NULL max into 0 and the id is 1. With ids 1 and 2 already present,
            ' it is 3.
            sSql = "INSERT INTO LANBERIA_FE_DatiCassaPrev( " & _
                "     ID_DatiGenerali," & _
                "     ID_DatiCassaPrevidenziale," & _
                "     TipoCassa," & _
                "     AlCassa," & _
                "     ImportoContributoCassa," & _
                "     ImponibileCassa," & _
                "     AliquotaIVA," & _
                "     Ritenuta," & _
                "     Natura," & _
                "     RiferimentoAmministrazione " & _
                ") SELECT " & _
                     idDatiGenerali & ", " & _
                     "isnull(max([ID_DatiCassaPrevidenziale]),0) + 1, " & _
                     CStrSQL(NTSCStr(objDatiCassapRev.TipoCassa)) & "," & _
                     CDblSQL(percAlCassa_cassa) & "," & _
                     CDblSQL(NTSCDec(objDatiCassapRev.ImportoContributoCassa)) & "," & _
                     CDblSQL(NTSCDec(objDatiCassapRev.ImponibileCassa)) & "," & _
                     CDblSQL(percAliquotaIVA) & "," & _
                     strRitenuta & "," & _
                     nat & "," & _
                     CStrSQL(NTSCStr(objDatiCassapRev.RiferimentoAmministrazione)) & " " & _
                    "FROM LANBERIA_FE_DatiCassaPrev WHERE ID_DatiGenerali = " & idDatiGenerali

            ' The empty second argument leaves that Execute parameter at its default while conn
            ' selects the caller's connection.
            Execute(sSql, , conn)

            Insert_DatiCassaPrevedenziale = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DatiCassaPrevedenziale = False
        End Try
    End Function

    ''' <summary>
    ''' Adds one header-level discount or surcharge row for the invoice, numbered per invoice in the
    ''' same way as the pension fund rows.
    ''' </summary>
    Public Overridable Function Insert_ScontiMaggiorazioneTesta(objScontoMaggiorazione As FattElettr_1_2_1.ScontoMaggiorazioneType, conn As DbConnection, _
                                                       idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSql As String = ""
        Dim percentuale As Decimal = 0

        Try


            ' Percentuale is capped at 100 like the pension fund percentages, with no lower bound.
            ' For example, 150 is stored as 100.
            If objScontoMaggiorazione.Percentuale > 100 Then
                percentuale = 100
            Else
                percentuale = objScontoMaggiorazione.Percentuale
            End If


            ' Tipo is written as the text NTSCStr gives for it, and Importo goes through NTSCDec
            ' and CDblSQL.
            sSql = "INSERT INTO LANBERIA_FE_ScontoMaggTesta " & _
                  "(ID_DatiGenerali," & _
                  "ID_ScontoMaggiorazioneTesta," & _
                  "Tipo," & _
                  "Percentuale," & _
                  "Importo" & _
                  ") SELECT " & _
                       idDatiGenerali & ", " & _
                       "isnull(max([ID_ScontoMaggiorazioneTesta]),0) + 1, " & _
                       CStrSQL(NTSCStr(objScontoMaggiorazione.Tipo)) & "," & _
                       CDblSQL(percentuale) & "," & _
                       CDblSQL(NTSCDec(objScontoMaggiorazione.Importo)) & " " & _
                      "FROM LANBERIA_FE_ScontoMaggTesta WHERE ID_DatiGenerali = " & idDatiGenerali

            Execute(sSql, , conn)

            Insert_ScontiMaggiorazioneTesta = True
        Catch ex As Exception
            msg = ex.Message
            Insert_ScontiMaggiorazioneTesta = False
        End Try
    End Function

    ''' <summary>
    ''' Adds one reason text per call as the next ID_Causali for the invoice. A null, empty or
    ''' all-blank causale inserts nothing and still returns True.
    ''' </summary>
    Public Overridable Function Insert_Causale(causale As String, conn As DbConnection, _
                                  idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSql As String = ""

        Try

            If Not String.IsNullOrEmpty(causale) AndAlso causale.Trim() <> "" Then

                ' Only the Environment.NewLine sequence is replaced, so each line break of that
                ' exact form becomes one space. A bare line feed on its own is kept.
                causale = causale.Replace(Environment.NewLine, " ")

                sSql = "INSERT INTO LANBERIA_FE_Causali(ID_DatiGenerali, ID_Causali, Causale) SELECT " & _
                            idDatiGenerali & ", " & _
                            "isnull(max([ID_Causali]),0) + 1, " & _
                            CStrSQL(NTSCStr(causale)) & " " & _
                            "FROM LANBERIA_FE_Causali WHERE ID_DatiGenerali = " & idDatiGenerali

                Execute(sSql, , conn)

            End If
            Insert_Causale = True
        Catch ex As Exception
            msg = ex.Message
            Insert_Causale = False
        End Try
    End Function


    ''' <summary>
    ''' Writes one related-document reference (contract, agreement, linked invoice, purchase order
    ''' or receipt) to the table chosen by tabella, then its line references to the matching line
    ''' table.
    ''' </summary>
    Public Overridable Function Insert_DocumentiCollegati(objDocumentiCollegati As FattElettr_1_2_1.DatiDocumentiCorrelatiType, conn As DbConnection, _
                                                          idDatiGenerali As Integer, tabella As NomiTabelle, ByRef msg As String) As Boolean
        Dim sSql As String = ""
        Dim data As String = "NULL"
        Dim nomeTabellaLinea As String = ""
        Dim nomeTabella As String = ""
        Dim chiaveTabella As String = ""
        Dim chiaveTabellaLinea As String = ""
        Dim idTabella As Integer = 0

        Try
            ' Each case sets four names: the parent table, its key column, the line table and the
            ' line key. The line table repeats the parent key column so lines can be tied to their
            ' parent. If tabella matches no case, the names stay empty, the SQL below is
            ' malformed, and the catch returns False.
            Select Case tabella
                Case NomiTabelle.Contratti
                    nomeTabella = "LANBERIA_FE_DatiContratto"
                    chiaveTabella = "ID_DatiContratto"
                    nomeTabellaLinea = "LANBERIA_FE_RifNuLinContr"
                    chiaveTabellaLinea = "ID_RifNumeroLineaContr"
                Case NomiTabelle.Convenzioni
                    nomeTabella = "LANBERIA_FE_DatiConvenzione"
                    chiaveTabella = "ID_DatiConvenzione"
                    nomeTabellaLinea = "LANBERIA_FE_RifNuLinConv"
                    chiaveTabellaLinea = "ID_RifNumeroLineaConv"
                Case NomiTabelle.FattureCollegate
                    nomeTabella = "LANBERIA_FE_DatiFattureColl"
                    chiaveTabella = "ID_DatiFattureCollegate"
                    nomeTabellaLinea = "LANBERIA_FE_RifNuLinDtFtCol"
                    chiaveTabellaLinea = "ID_RifNumeroLineaDatiFtCol"
                Case NomiTabelle.Ordini
                    nomeTabella = "LANBERIA_FE_DatiOrdineAcq"
                    chiaveTabella = "ID_DatiOrdineAcquisto"
                    nomeTabellaLinea = "LANBERIA_FE_RifNuLinOrdAcq"
                    chiaveTabellaLinea = "ID_RifNumeroLineaOrdAcq"
                Case NomiTabelle.Ricezione
                    nomeTabella = "LANBERIA_FE_DatiRicezione"
                    chiaveTabella = "ID_DatiRicezione"
                    nomeTabellaLinea = "LANBERIA_FE_RifNuLinDatiRic"
                    chiaveTabellaLinea = "ID_RifNumeroLineaDatiRic"
            End Select

            ' The new id is read with a separate SELECT, not inside the INSERT, because the same
            ' value must be passed on to every line row below. For example, with rows 1 and 2 for
            ' this invoice, idTabella becomes 3.
            sSql = "SELECT  isnull(max(" & chiaveTabella & "),0) + 1 as id FROM " & nomeTabella & " WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim dt As DataTable = Me.OpenRecordset(sSql, , conn)
            ' The aggregate query returns one row, so idTabella normally comes from it. The
            ' row-count check leaves it at 0 only if no row comes back.
            If dt.Rows.Count > 0 Then
                idTabella = NTSCInt(dt.Rows(0)("id"))
            End If

            ' Comparing with Nothing checks for the type's default value. When Data holds that
            ' default, the column gets NULL instead of a converted date.
            If objDocumentiCollegati.Data <> Nothing Then
                data = CDataSQL(objDocumentiCollegati.Data)
            End If

            ' The date variable is concatenated without CStrSQL because it already holds either
            ' the CDataSQL result or the literal NULL.
            sSql = "INSERT INTO " & nomeTabella & "(ID_DatiGenerali, " & chiaveTabella & ", IdDocumento, Data, NumItem, CodiceCommessaConvenzione, CodiceCUP, CodiceCIG) VALUES " & _
                                           "(" & _
                                                   idDatiGenerali & ", " & _
                                                   idTabella & "," & _
                                                   CStrSQL(NTSCStr(objDocumentiCollegati.IdDocumento)) & "," & _
                                                   data & "," & _
                                                   CStrSQL(NTSCStr(objDocumentiCollegati.NumItem)) & "," & _
                                                   CStrSQL(NTSCStr(objDocumentiCollegati.CodiceCommessaConvenzione)) & "," & _
                                                   CStrSQL(NTSCStr(objDocumentiCollegati.CodiceCUP)) & "," & _
                                                   CStrSQL(NTSCStr(objDocumentiCollegati.CodiceCIG)) & _
                                           ")"
            Execute(sSql, , conn)

            'Inserimento Riferimento Numero Linea 
            If Not objDocumentiCollegati.RiferimentoNumeroLinea Is Nothing Then
                ' Each line reference is inserted in array order. The first failure stops the loop
                ' and returns False, with msg already set by the child call. Rows written before
                ' the failure are not undone here.
                For i As Integer = 0 To objDocumentiCollegati.RiferimentoNumeroLinea.Length - 1
                    If Not Insert_DocumentiCollegati_RifLinea(objDocumentiCollegati.RiferimentoNumeroLinea(i), conn, idDatiGenerali, idTabella, chiaveTabella, nomeTabellaLinea, chiaveTabellaLinea, msg) Then
                        Insert_DocumentiCollegati = False
                        Exit Function
                    End If
                Next
            End If


            Insert_DocumentiCollegati = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DocumentiCollegati = False
        End Try
    End Function


    Public Overridable Function Insert_DocumentiCollegati_RifLinea(RiferimentoNumeroLinea As String, conn As DbConnection, idDatiGenerali As Integer, idTabella As Integer, _
                                  chiaveTabella As String, nomeTabellaLinea As String, chiaveTabellaLinea As String, ByRef msg As String) As Boolean

        Dim sSql As String = ""

        Try
            ' Table and column names come from the caller as text. They must be the matching set
            ' chosen in Insert_DocumentiCollegati, or the statement targets the wrong table or
            ' fails.
            sSql = "INSERT INTO " & nomeTabellaLinea & "(ID_DatiGenerali," & chiaveTabella & "," & chiaveTabellaLinea & ",RiferimentoNumeroLinea)" & _
                    " SELECT " & _
                     idDatiGenerali & "," & idTabella & ", " & _
                     "isnull(max(" & chiaveTabellaLinea & "),0) + 1, " & _
                     CStrSQL(NTSCStr(RiferimentoNumeroLinea)) & " " & _
                    "FROM " & nomeTabellaLinea & " WHERE ID_DatiGenerali = " & idDatiGenerali & " AND " & chiaveTabella & " = " & idTabella

            Execute(sSql, , conn)

            Insert_DocumentiCollegati_RifLinea = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DocumentiCollegati_RifLinea = False
        End Try
    End Function


    ''' <summary>
    ''' Adds one progress-stage row for the invoice with the next ID_DatiSal.
    ''' </summary>
    Public Overridable Function Insert_DatiSAL(objDatiSAL As FattElettr_1_2_1.DatiSALType, conn As DbConnection,
                                               idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSql As String = ""
        Dim riferimentoFase As Integer = 0
        Try
            ' RiferimentoFase is converted with NTSCInt and then limited to the range 0 to 999.
            ' For example, 1500 is stored as 999 and -4 as 0.
            riferimentoFase = NTSCInt(objDatiSAL.RiferimentoFase)
            If riferimentoFase > 999 Then
                riferimentoFase = 999
            ElseIf riferimentoFase < 0 Then
                riferimentoFase = 0
            End If

            sSql = "INSERT INTO LANBERIA_FE_DatiSAL(ID_DatiGenerali, ID_DatiSal, RiferimentoFase)" & _
                    " SELECT " & _
                    idDatiGenerali & ", " & _
                    "isnull(max(ID_DatiSal),0) + 1, " & _
                    riferimentoFase & " " & _
                    "FROM LANBERIA_FE_DatiSAL WHERE ID_DatiGenerali = " & idDatiGenerali

            Execute(sSql, , conn)

            Insert_DatiSAL = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DatiSAL = False
        End Try
    End Function


    ''' <summary>
    ''' Inserts one transport-document row, then one detail row for each distinct line reference it
    ''' lists.
    ''' </summary>
    Public Overridable Function Insert_DatiDDT(objDatiDTT As FattElettr_1_2_1.DatiDDTType, conn As DbConnection,
                                              idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim sSql As String = ""
        Dim idDatiDTT As Integer = 0

        Try

            ' As in Insert_DocumentiCollegati, the id is fetched first because the detail rows
            ' need it too. For example, if the invoice already has DDT 1, the new one is 2.
            sSql = "SELECT  isnull(max(ID_DatiDDT),0) + 1 as id FROM LANBERIA_FE_DatiDDT WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim dt As DataTable = Me.OpenRecordset(sSql, , conn)
            If dt.Rows.Count > 0 Then
                idDatiDTT = NTSCInt(dt.Rows(0)("id"))
            End If

            sSql = "INSERT INTO LANBERIA_FE_DatiDDT(ID_DatiGenerali, ID_DatiDDT, NumeroDDT, DataDDT)" & _
                " VALUES ( " & _
                    idDatiGenerali & ", " & _
                    idDatiDTT & ", " &
                    CStrSQL(NTSCStr(objDatiDTT.NumeroDDT)) & ", " & _
                    CDataSQL(NTSCDate(objDatiDTT.DataDDT)) & ")"
            Execute(sSql, , conn)

            If Not objDatiDTT.RiferimentoNumeroLinea Is Nothing Then

                ' Distinct removes repeated reference strings before inserting. For example,
                ' references 1, 2, 1 produce detail rows for 1 and 2 only. Matching is by exact
                ' string, done before conversion to a number.
                Dim arrayDatiBeniServizi As String() = objDatiDTT.RiferimentoNumeroLinea.Distinct().ToArray()

                ' The first detail that fails ends the loop with False, and msg comes from
                ' Insert_DatiDDTDett.
                For i As Integer = 0 To arrayDatiBeniServizi.Length - 1
                    If Not Insert_DatiDDTDett(arrayDatiBeniServizi(i), conn, idDatiGenerali, idDatiDTT, msg) Then
                        Insert_DatiDDT = False
                        Exit Function
                    End If
                Next
            End If

            Insert_DatiDDT = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DatiDDT = False
        End Try

    End Function


    ''' <summary>
    ''' Adds one line reference under a transport document. It uses a plain VALUES insert, so no
    ''' number is computed here.
    ''' </summary>
    Public Overridable Function Insert_DatiDDTDett(RiferimentoNumeroLinea As String, conn As DbConnection,
                                              idDatiGenerali As Integer, idDatiDtt As Integer, ByRef msg As String) As Boolean

        Dim sSql As String = ""
        Dim riferimentoNumeroLinea_int As Integer = 0
        Try

            ' The reference is converted with NTSCInt and limited to 0 to 9999. For example, 12000
            ' is stored as 9999.
            riferimentoNumeroLinea_int = NTSCInt(RiferimentoNumeroLinea)
            If riferimentoNumeroLinea_int > 9999 Then
                riferimentoNumeroLinea_int = 9999
            ElseIf riferimentoNumeroLinea_int < 0 Then
                riferimentoNumeroLinea_int = 0
            End If

            ' ID_DatiDDT_Dett receives idDatiDtt, the parent's number. All details of one DDT
            ' share that value and differ only in RiferimentoNumeroLinea.
            sSql = "INSERT INTO LANBERIA_FE_DatiDDT_Dett(ID_DatiGenerali, ID_DatiDDT_Dett, RiferimentoNumeroLinea)" & _
                " VALUES ( " & _
                    idDatiGenerali & ", " & _
                    idDatiDtt & ", " &
                    riferimentoNumeroLinea_int & ")"
            Execute(sSql, , conn)

            Insert_DatiDDTDett = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DatiDDTDett = False
        End Try
    End Function

    ''' <summary>
    ''' Writes one transport-data row for the invoice, flattening the optional carrier data and
    ''' delivery address into columns of that row, with ID_DatiTrasporto numbered by max+1.
    ''' </summary>
    Public Overridable Function Insert_DatiTrasporto(objDatiTrasporto As FattElettr_1_2_1.DatiTrasportoType, conn As DbConnection,
                                              idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSql As String = ""
        ' The three dates start as the literal NULL. The carrier and address strings start as
        ' empty strings and keep those values when their section is absent.
        Dim dataOraRitiro As String = "NULL"
        Dim dataInizioTrasposto As String = "NULL"
        Dim dataOraConsegna As String = "NULL"
        Dim IdPaese As String = ""
        Dim IdCodice As String = ""
        Dim Denominazione As String = ""
        Dim Nome As String = ""
        Dim Cognome As String = ""
        Dim Titolo As String = ""
        Dim CodEORI As String = ""
        Dim CodiceFiscale As String = ""
        Dim NumeroLicenzaGuida As String = ""
        Dim Indirizzo As String = ""
        Dim NumeroCivico As String = ""
        Dim CAP As String = ""
        Dim Comune As String = ""
        Dim Provincia As String = ""
        Dim Nazione As String = ""
        Dim numerocolli As String = "NULL"
        Try



            'DATE
            If objDatiTrasporto.DataOraRitiro <> Nothing Then
                dataOraRitiro = CDataSQL(objDatiTrasporto.DataOraRitiro)
            End If
            If objDatiTrasporto.DataInizioTrasporto <> Nothing Then
                dataInizioTrasposto = CDataSQL(objDatiTrasporto.DataInizioTrasporto)
            End If
            If objDatiTrasporto.DataOraConsegna <> Nothing Then
                dataOraConsegna = CDataSQL(objDatiTrasporto.DataOraConsegna)
            End If

            ' Carrier fields are read only when DatiAnagraficiVettore is present. IdPaese and
            ' IdCodice also need IdFiscaleIVA to be present.
            If Not objDatiTrasporto.DatiAnagraficiVettore Is Nothing Then
                If Not objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA Is Nothing Then
                    IdPaese = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese)
                    IdCodice = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice)
                End If
                CodiceFiscale = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.CodiceFiscale)
                ' ItemsElementName and Items are parallel arrays, as in XmlSerializer choice
                ' elements. The entry at index i in the name array says whether Items(i) is
                ' Denominazione, Nome or Cognome. Any other entry is skipped.
                Dim tipi As FattElettr_1_2_1.ItemsChoiceType3() = objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName
                For i As Integer = 0 To tipi.Length - 1
                    If tipi(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                        Denominazione = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(i))
                    ElseIf tipi(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                        Nome = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(i))
                    ElseIf tipi(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                        Cognome = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(i))
                    End If
                Next
                Titolo = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo)
                CodEORI = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI)
                NumeroLicenzaGuida = NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida)
            End If
            ' The delivery address columns are filled only when IndirizzoResa is present.
            If Not objDatiTrasporto.IndirizzoResa Is Nothing Then
                Indirizzo = NTSCStr(objDatiTrasporto.IndirizzoResa.Indirizzo)
                NumeroCivico = NTSCStr(objDatiTrasporto.IndirizzoResa.NumeroCivico)
                CAP = NTSCStr(objDatiTrasporto.IndirizzoResa.CAP)
                Comune = NTSCStr(objDatiTrasporto.IndirizzoResa.Comune)
                Provincia = NTSCStr(objDatiTrasporto.IndirizzoResa.Provincia)
                Nazione = NTSCStr(objDatiTrasporto.IndirizzoResa.Nazione)
            End If


            ' NumeroColli stays NULL when it equals Nothing. Otherwise its NTSCInt value is
            ' limited to 0 to 9999 and kept as text ready for the SQL, so 15000 becomes 9999.
            If objDatiTrasporto.NumeroColli <> Nothing Then
                If NTSCInt(objDatiTrasporto.NumeroColli) > 9999 Then
                    numerocolli = "9999"
                ElseIf NTSCInt(objDatiTrasporto.NumeroColli) < 0 Then
                    numerocolli = "0"
                Else
                    numerocolli = NTSCInt(objDatiTrasporto.NumeroColli).ToString()
                End If
            End If

            ' The 28 listed columns are filled in the same order in the SELECT list. Any column
            ' added or removed has to be changed in both places.
            sSql = "INSERT INTO LANBERIA_FE_DatiTrasporto (ID_DatiGenerali, ID_DatiTrasporto, MezzoTrasporto, CausaleTrasporto, NumeroColli, " & _
             "Descrizione, UnitaMisuraPeso, PesoLordo, PesoNetto, DataOraRitiro, DataInizioTrasporto, TipoResa, DataOraConsegna, " & _
             "IdPaese, IdCodice, Denominazione,  Nome, Cognome, Titolo, CodEORI, CodiceFiscale, NumeroLicenzaGuida, Indirizzo, NumeroCivico, " & _
             "CAP, Comune, Provincia, Nazione) " & _
             "SELECT " & _
                  idDatiGenerali & ", " & _
                  "isnull(max(ID_DatiTrasporto),0) + 1, " & _
                  CStrSQL(NTSCStr(objDatiTrasporto.MezzoTrasporto)) & ", " & _
                  CStrSQL(NTSCStr(objDatiTrasporto.CausaleTrasporto)) & "," & _
                  numerocolli & ", " & _
                  CStrSQL(NTSCStr(objDatiTrasporto.Descrizione)) & ", " & _
                  CStrSQL(NTSCStr(objDatiTrasporto.UnitaMisuraPeso)) & ", " & _
                  CDblSQL(NTSCDec(objDatiTrasporto.PesoLordo)) & ", " & _
                  CDblSQL(NTSCDec(objDatiTrasporto.PesoNetto)) & ", " & _
                  dataOraRitiro & ", " & _
                  dataInizioTrasposto & "," & _
                  CStrSQL(NTSCStr(objDatiTrasporto.TipoResa)) & "," & _
                  dataOraConsegna & ", " & _
                  CStrSQL(IdPaese) & ", " & _
                  CStrSQL(IdCodice) & ", " & _
                  CStrSQL(Denominazione) & ", " & _
                  CStrSQL(Nome) & ", " & _
                  CStrSQL(Cognome) & ", " & _
                  CStrSQL(Titolo) & ", " & _
                  CStrSQL(CodEORI) & ", " & _
                  CStrSQL(CodiceFiscale) & ", " & _
                  CStrSQL(NumeroLicenzaGuida) & ", " & _
                  CStrSQL(Indirizzo) & ", " & _
                  CStrSQL(NumeroCivico) & ", " & _
                  CStrSQL(CAP) & ", " & _
                  CStrSQL(Comune) & ", " & _
                  CStrSQL(Provincia) & ", " & _
                  CStrSQL(Nazione) & " " & _
                 "FROM LANBERIA_FE_DatiTrasporto WHERE ID_DatiGenerali = " & idDatiGenerali


            ' The statement runs on the caller's connection. Any failure, including a malformed
            ' value, is reported through msg with a False result.
            Execute(sSql, , conn)

            Insert_DatiTrasporto = True
        Catch ex As Exception
            msg = ex.Message
            Insert_DatiTrasporto = False
        End Try
    End Function


End Class
