// Stands in for the host ERP's deferred invoice entity CLEVEFDIN (BEVEFDIN) as 007 (FRMQQFDIN) drives it: a received
// deferred invoice (type K) made from the supplier's received delivery notes (type M) with their lines, and the
// received e-invoice's data the form shows beside it (LANBERIA_FEPA_Fatture and the LANBERIA_FE_* tables).
using System;
using System.Data;
using System.Linq;

namespace SytaVan
{
    public partial class CLEVEFDIN
    {
        public object ocleBusf;
        public bool QQContabilizza, bModifCastScad, bCollegamentoAutomaticoDDT, bORTO_ChiamaBsjoboll;
        public string strForm_Datreg = "", strNumdocex = "", NomeFattElettrPassiva_qq = "", IdSdiFattElettrPassiva_qq = "";
        public string NEWNUMDOC_BY_NUMDOCBUSY = "NEWNUMDOC_BY_NUMDOCBUSY";
        public DataTable dttETC, dttTabAnaz = new DataTable("TABANAZ"), dttXml_DDT_T, dttXml_DDT_R, dttXml_DDT_Totali, dttXml_DatiConsolle,
            dttXml_DatiDoc, dttXml_CastIvaFatt, dttXml_TotIvaFatt, dttXml_Scaden;
        DataTable dttDdt;

        public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bFiller1, string strFiller1, string strFiller2)
        {
            if (!base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bFiller1, strFiller1, strFiller2)) return false;
            // The archive link (004's CLEHHBUSF), as the host's documents hold it.
            object o = null; string err = "";
            if (!CLN__STD.NTSIstanziaDll(App.ServerDir, App.NetDir, "***", "BEHHBUSF", ref o, ref err)) return false;
            var args = new object[] { App, oScriptEngine, oCleLbmenu, "", false, "", "" };
            if (!(bool)o.GetType().GetMethods().First(m => m.Name == "Init" && m.GetParameters().Length == 7).Invoke(o, args)) return false;
            o.GetType().GetProperty("Entity")?.SetValue(o, this);
            ocleBusf = o;
            return true;
        }

        // The document in dsShared: TESTMAG (one row, the new document), TESTMAGC, TABELLE (the form's options), ELENCODDT
        // (the chosen delivery notes) and CORPO (their lines); dttTabAnaz the company.
        public bool Apri(string ditta, ref DataSet ds)
        {
            strDittaCorrente = ditta;
            dttTabAnaz = ocldBase.OpenRecordset("SELECT * FROM tabanaz WHERE codditt = " + CLN__STD.CStrSQL(ditta));
            var testa = ocldBase.OpenRecordset("SELECT * FROM testmag WHERE 1 = 0"); testa.TableName = "TESTMAG";
            var corpo = ocldBase.OpenRecordset("SELECT * FROM movmag WHERE 1 = 0"); corpo.TableName = "CORPO";
            dttETC = new DataTable("TESTMAGC"); dttETC.Columns.Add("codditt"); dttETC.Columns.Add("tm_numdocex");
            var tabelle = new DataTable("TABELLE");
            foreach (var c in new[] { "op_fl_data_reg", "op_fl_data_cpiv", "op_fl_escompt" }) tabelle.Columns.Add(c);
            tabelle.Rows.Add("0", "0", "0");
            var elenco = new DataTable("ELENCODDT");
            foreach (var c in new[] { "tm_tipork", "tm_anno", "tm_serie", "tm_numdoc" }) elenco.Columns.Add(c);
            ds = new DataSet();
            ds.Tables.AddRange(new[] { testa, dttETC, tabelle, elenco, corpo });
            testa.Rows.Add(Nuova(testa)); dttETC.Rows.Add(ditta, "");
            dttET = testa;
            dsShared = ds;
            ds.AcceptChanges();
            AttachColumnEvents();
            bHasChanges = false;
            return true;
        }

        static DataRow Nuova(DataTable t)
        {
            var r = t.NewRow();
            foreach (DataColumn c in t.Columns)
                if (c.DataType == typeof(string)) r[c] = "";
                else if (c.DataType != typeof(DateTime)) r[c] = Convert.ChangeType(0, c.DataType);
            return r;
        }

        public bool ControlloFiltriIniziali(int escomp, DateTime datreg, int conto, int numero, string serie)
        {
            string err = "";
            if (conto == 0 || ocldBase.OpenRecordset("SELECT an_conto FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) + " AND an_conto = " + conto).Rows.Count == 0)
                err = "Fornitore non valido.";
            else if (numero <= 0) err = "Numero documento non valido.";
            else if (ocldBase.OpenRecordset("SELECT tm_numdoc FROM testmag WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) + " AND tm_tipork = 'K' AND tm_anno = " +
                datreg.Year + " AND tm_serie = " + CLN__STD.CStrSQL(string.IsNullOrEmpty(serie) ? " " : serie) + " AND tm_numdoc = " + numero).Rows.Count > 0)
                err = "Il documento numero " + numero + " esiste già.";
            if (err != "") { var e = new NTSEventArgs("", err); ThrowRemoteEvent(ref e); return false; }
            lContoCF = conto;
            return true;
        }

        public bool InizializzaDocumento(int conto, DateTime datdoc, string serie, int numero)
        {
            var r = dttET.Rows[0];
            r["codditt"] = strDittaCorrente; r["tm_tipork"] = "K"; r["tm_anno"] = datdoc.Year; r["tm_serie"] = string.IsNullOrEmpty(serie) ? " " : serie;
            r["tm_numdoc"] = numero; r["tm_conto"] = conto; r["tm_datdoc"] = datdoc; lContoCF = conto;
            bNew = true;
            return true;
        }

        // The supplier's received delivery notes (M) not yet invoiced, with their taxable total; xx_sel picks them.
        public DataTable CaricaListaDDT()
        {
            dttDdt = ocldBase.OpenRecordset("SELECT codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_numdocex, tm_datdoc, tm_datpar, tm_numpar, tm_alfpar, tm_annpar, " +
                "tm_riferim, tm_totdoc, tm_scorpo, tm_valuta, (SELECT SUM(mm_valore) FROM movmag WHERE movmag.codditt = testmag.codditt AND mm_tipork = tm_tipork AND " +
                "mm_anno = tm_anno AND mm_serie = tm_serie AND mm_numdoc = tm_numdoc) AS xx_TotImponibileDdt FROM testmag WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) +
                " AND tm_tipork = 'M' AND tm_conto = " + lContoCF + " AND tm_numfat = 0 ORDER BY tm_datdoc, tm_numdoc");
            dttDdt.Columns.Add("xx_sel"); dttDdt.Columns.Add("xx_DdtId", typeof(int)); dttDdt.Columns.Add("xx_XmlJoinLevel", typeof(int));
            dttDdt.Columns.Add("xx_XmlDdtId", typeof(int)); dttDdt.Columns.Add("xx_codvalu");
            int i = 0;
            foreach (DataRow r in dttDdt.Rows) { r["xx_sel"] = "N"; r["xx_DdtId"] = ++i; r["xx_XmlJoinLevel"] = 0; r["xx_XmlDdtId"] = 0; r["xx_codvalu"] = ""; r["xx_TotImponibileDdt"] = CLN__STD.NTSCDec(r["xx_TotImponibileDdt"]); }
            dttDdt.AcceptChanges();
            dttDdt.ColumnChanged += (s, e) => { if (e.Column.ColumnName == "xx_sel") { ElencoDdt(); bHasChanges = true; } };
            return dttDdt;
        }

        // ELENCODDT and CORPO follow the chosen delivery notes.
        void ElencoDdt()
        {
            var elenco = dsShared.Tables["ELENCODDT"]; var corpo = dsShared.Tables["CORPO"];
            elenco.Clear(); corpo.Clear();
            foreach (DataRow d in dttDdt.Rows)
            {
                if (CLN__STD.NTSCStr(d["xx_sel"]) != "S") continue;
                elenco.Rows.Add(d["tm_tipork"], d["tm_anno"], d["tm_serie"], d["tm_numdoc"]);
                foreach (DataRow m in ocldBase.OpenRecordset("SELECT * FROM movmag WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) + " AND mm_tipork = 'M' AND mm_anno = " +
                    d["tm_anno"] + " AND mm_serie = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(d["tm_serie"])) + " AND mm_numdoc = " + d["tm_numdoc"] + " ORDER BY mm_riga").Rows)
                    corpo.ImportRow(m);
            }
            CalcolaTotali(true);
        }

        public bool CalcolaTotali(bool b) { var o = new CLELBMENU.OutTestata(); return CalcolaTotali(b, ref o); }

        // Taxable amount of the lines and VAT by their VAT codes (tabciva); the document total in TESTMAG.
        public bool CalcolaTotali(bool b, ref CLELBMENU.OutTestata o)
        {
            if (o == null) o = new CLELBMENU.OutTestata();
            decimal impon = 0, iva = 0;
            foreach (DataRow m in dsShared.Tables["CORPO"].Rows)
            {
                decimal v = CLN__STD.NTSCDec(m["mm_valore"]);
                var a = ocldBase.OpenRecordset("SELECT tb_aliq FROM tabciva WHERE tb_codciva = " + CLN__STD.NTSCInt(m["mm_codiva"]));
                impon += v; iva += Math.Round(v * (a.Rows.Count > 0 ? CLN__STD.NTSCDec(a.Rows[0][0]) : 0) / 100, 2);
            }
            o.dTotimpon = impon; o.dTotimporighe = impon; o.dTotimpocontr = impon; o.dTotmerce = impon; o.dTotiva = iva; o.dTotdoc = impon + iva;
            dttET.Rows[0]["tm_totdoc"] = o.dTotdoc;
            return true;
        }

        public string GeneraTestoMemoCastelletti() { return ""; }

        // Saves the invoice (testmag K with the chosen notes' lines, its header as typed: the form's pending edit committed)
        // and marks those notes as invoiced by it.
        public bool SalvaDocumento(string strFiller)
        {
            var testa = dttET.Rows[0];
            testa.EndEdit();
            if (dsShared.Tables["ELENCODDT"].Rows.Count == 0) { var e = new NTSEventArgs("", "Selezionare almeno un DDT."); ThrowRemoteEvent(ref e); return false; }
            testa["tm_numdocex"] = Convert.ChangeType(dttET.Columns["tm_numdocex"].DataType == typeof(string) ? (object)strNumdocex : CLN__STD.NTSCInt(strNumdocex), dttET.Columns["tm_numdocex"].DataType);
            var righe = dsShared.Tables["CORPO"].Copy();
            int riga = 0;
            foreach (DataRow m in righe.Rows)
            {
                m["mm_ortipo"] = m["mm_tipork"]; m["mm_oranno"] = m["mm_anno"]; m["mm_orserie"] = m["mm_serie"]; m["mm_ornum"] = m["mm_numdoc"]; m["mm_orriga"] = m["mm_riga"];
                m["mm_tipork"] = testa["tm_tipork"]; m["mm_anno"] = testa["tm_anno"]; m["mm_serie"] = testa["tm_serie"]; m["mm_numdoc"] = testa["tm_numdoc"]; m["mm_riga"] = ++riga;
            }
            righe.AcceptChanges();
            foreach (DataRow m in righe.Rows) m.SetAdded();
            var nuova = dttET.Copy(); nuova.AcceptChanges(); nuova.Rows[0].SetAdded();
            HostTables.Save(oApp, nuova, "testmag", "codditt", "tm_tipork", "tm_anno", "tm_serie", "tm_numdoc");
            HostTables.Save(oApp, righe, "movmag", "codditt", "mm_tipork", "mm_anno", "mm_serie", "mm_numdoc", "mm_riga");
            foreach (DataRow d in dsShared.Tables["ELENCODDT"].Rows)
                ocldBase.Execute("UPDATE testmag SET tm_tiporkfat = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(testa["tm_tipork"])) + ", tm_annfat = " + testa["tm_anno"] +
                    ", tm_alffat = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(testa["tm_serie"])) + ", tm_numfat = " + testa["tm_numdoc"] + " WHERE codditt = " +
                    CLN__STD.CStrSQL(strDittaCorrente) + " AND tm_tipork = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(d["tm_tipork"])) + " AND tm_anno = " + d["tm_anno"] +
                    " AND tm_serie = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(d["tm_serie"])) + " AND tm_numdoc = " + d["tm_numdoc"]);
            ocldBase.AggNuma(strDittaCorrente, "K", CLN__STD.NTSCStr(testa["tm_serie"]), CLN__STD.NTSCInt(testa["tm_anno"]), CLN__STD.NTSCInt(testa["tm_numdoc"]));
            dsShared.AcceptChanges();
            bHasChanges = false;
            return true;
        }

        // The received e-invoice now names the document made from it.
        public bool AggiornaLinkDocSuConsolleFE()
        {
            var t = dttET.Rows[0];
            return ocldBase.Execute("UPDATE LANBERIA_FEPA_Fatture SET ie_tiporkDocMag = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(t["tm_tipork"])) + ", ie_annoDocMag = " + t["tm_anno"] +
                ", ie_serieDocMag = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(t["tm_serie"])) + ", ie_numDocDocMag = " + t["tm_numdoc"] + " WHERE ie_nome_fattura = " +
                CLN__STD.CStrSQL(NomeFattElettrPassiva_qq) + " AND ie_id_sdi = " + CLN__STD.CStrSQL(IdSdiFattElettrPassiva_qq)) > 0;
        }

        // ---- the received e-invoice ----
        public bool GetXmlIfo_DDT_NumDDTFatt(string nome, string idSdi, ref int n, ref string err)
        {
            n = CLN__STD.NTSCInt(ocldBase.OpenRecordset("SELECT COUNT(1) FROM LANBERIA_FEPA_Fatture FEPA INNER JOIN LANBERIA_FE_DatiDDT DDT ON FEPA.ie_Id_DatiGenerali = DDT.ID_DatiGenerali " +
                "WHERE FEPA.ie_nome_fattura = " + CLN__STD.CStrSQL(nome.Trim()) + " AND FEPA.ie_id_sdi = " + CLN__STD.CStrSQL(idSdi.Trim())).Rows[0][0]);
            return true;
        }

        public bool LoadXmlInfo_Fatt(string nome, string idSdi, ref int idDg, ref string numDoc, ref string err)
        {
            idDg = 0; err = "";
            dttXml_DatiConsolle = ocldBase.OpenRecordset("SELECT FEPA.*, LTRIM(ISNULL(TipiDoc.TipoDocumento, '') + ' ' + ISNULL(TipiDoc.Descrizione, '')) AS XmlFattTipoDoc, '' AS schemadesc " +
                "FROM LANBERIA_FEPA_Fatture FEPA LEFT JOIN LANBERIA_FE_Map_D_TipiDocumento TipiDoc ON FEPA.ie_tipoDoc = TipiDoc.TipoDocumento WHERE ie_nome_fattura = " +
                CLN__STD.CStrSQL(nome.Trim()) + " AND ie_id_sdi = " + CLN__STD.CStrSQL(idSdi.Trim()));
            if (dttXml_DatiConsolle.Rows.Count != 1) { err = "Anomalia : Rintracciati nella consolle FE " + dttXml_DatiConsolle.Rows.Count + " riferimenti alla fattura " + nome; return false; }
            idDg = CLN__STD.NTSCInt(dttXml_DatiConsolle.Rows[0]["ie_Id_DatiGenerali"]);
            numDoc = CLN__STD.NTSCStr(dttXml_DatiConsolle.Rows[0]["ie_numDoc"]);
            dttXml_DatiDoc = ocldBase.OpenRecordset("SELECT * FROM LANBERIA_FE_DatiGenerali WHERE ID_DatiGenerali = " + idDg);
            dttXml_CastIvaFatt = ocldBase.OpenRecordset("SELECT ID_DatiRiepilogo AS XmlFattCastIvaId, AliquotaIVA AS XmlFattCastIvaAliq, LTRIM(ISNULL(DR.Natura, '') + '-' + " +
                "ISNULL(NAT.Descrizione, '')) AS XmlFattCastIvaNatura, ImponibileImporto AS XmlFattCastIvaImponibile, Imposta AS XmlFattCastIvaImposta, RiferimentoNormativo AS XmlFattCastIvaRifNor " +
                "FROM LANBERIA_FE_DatiRiepilogo DR LEFT JOIN LANBERIA_FE_Map_D_Natura NAT ON DR.Natura = NAT.Natura WHERE ID_DatiGenerali = " + idDg + " ORDER BY ID_DatiRiepilogo");
            dttXml_TotIvaFatt = ocldBase.OpenRecordset("SELECT SUM(ImponibileImporto) AS XmlFattTotIvaImponibile, SUM(Imposta) AS XmlFattTotIvaImposta FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = " + idDg);
            dttXml_Scaden = ocldBase.OpenRecordset("SELECT DP.ID_DatiPagamento AS XmlFattScadId, DP.ModalitaPagamento AS XmlFattScadModPag, DP.CodicePagamento AS XmlFattScadCodPag, " +
                "DP.DataScadenzaPagamento AS XmlFattScadDataScad, DP.ImportoPagamento AS XmlFattScadImporto, DP.IBAN AS XmlFattScadIBAN FROM LANBERIA_FE_DettPagamento DP WHERE DP.ID_DatiGenerali = " + idDg);
            // The delivery notes the invoice names, each with the total of its lines.
            dttXml_DDT_T = ocldBase.OpenRecordset("SELECT ID_DatiDDT AS XmlDdtId, NumeroDDT AS XmlDdtElenco_NumDoc, DataDDT AS XmlDdtElenco_DatDoc, " +
                "(SELECT ISNULL(SUM(DL.PrezzoTotale), 0) FROM LANBERIA_FE_DatiDDT_Dett DD INNER JOIN LANBERIA_FE_DettLinee DL ON DL.ID_DatiGenerali = DD.ID_DatiGenerali " +
                "AND DL.NumeroLinea = DD.RiferimentoNumeroLinea WHERE DD.ID_DatiGenerali = DDT.ID_DatiGenerali AND DD.ID_DatiDDT = DDT.ID_DatiDDT) AS XmlDdtElenco_TotDoc, " +
                "0 AS xx_xml_joinlivel_bf FROM LANBERIA_FE_DatiDDT DDT WHERE ID_DatiGenerali = " + idDg + " ORDER BY ID_DatiDDT");
            foreach (DataColumn c in dttXml_DDT_T.Columns) c.ReadOnly = false;
            return true;
        }

        // The lines of one delivery note of the invoice and their VAT summary.
        public bool LoadXmlInfo_DDTRighe(string nome, string idSdi, int idDg, int idDdt, ref string err)
        {
            string from = " FROM LANBERIA_FE_DatiDDT_Dett DD INNER JOIN LANBERIA_FE_DettLinee DL ON DL.ID_DatiGenerali = DD.ID_DatiGenerali AND DL.NumeroLinea = DD.RiferimentoNumeroLinea " +
                "WHERE DD.ID_DatiGenerali = " + idDg + " AND DD.ID_DatiDDT = " + idDdt;
            dttXml_DDT_R = ocldBase.OpenRecordset("SELECT DL.NumeroLinea AS XmlDdtRNumLinea, '' AS XmlDdtRArtCod, DL.Descrizione AS XmlDdtRArtDes, DL.Quantita AS XmlDdtRQta, " +
                "DL.UnitaMisura AS XmlDdtRUnMis, DL.PrezzoUnitario AS XmlDdtRPrezzo, DL.PrezzoTotale AS XmlDdtRValRiga, DL.AliquotaIVA AS XmlDdtRAliqIva, DL.Natura AS XmlDdtRNaturaEse" + from + " ORDER BY DL.NumeroLinea");
            dttXml_DDT_Totali = ocldBase.OpenRecordset("SELECT DL.AliquotaIVA AS XmlDdtCastIvaAliq, DL.Natura AS XmlDdtCastIvaNatura, SUM(DL.PrezzoTotale) AS XmlDdtCastIvaImponibile" + from +
                " GROUP BY DL.AliquotaIVA, DL.Natura");
            return true;
        }
    }
}
