// Stands in for the host ERP's own programs that the plug-ins open or drive: the menu's common
// object CLELBMENU (payment schedule), the entities CLE__CLIE (customers/suppliers), CLEVEBOLL /
// CLEVEFDIN (warehouse documents), CLECGPRIN (journal entries), the CRM entities, CLESQCOLL, and the
// forms FRM__CLIE, FRMVEBOLL, FRMORGSOR (a plain record view of the host's table) and NTSXXVMAI.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SytaVan
{
    public class CLELBMENU
    {
        public decimal dTotfat, dTotfatval, dIva, dIvaval, dSpese, dSpeseval, dTotImpon, dTotIva;
        public int nCodpaga;
        public string strDatrif = "";
        public string[] strDatsca = new string[100];
        public decimal[] dImpsca = new decimal[100], dImpscaval = new decimal[100];
        public CLE__APP oApp;

        public class ParamCalcScad
        {
            public int nCodpaga;
            public string strDatrif = "";
            public decimal dTotfat, dTotfatval, dIva, dIvaval, dSpese, dSpeseval;
            public string[] strDatsca = new string[100];
            public decimal[] dImpsca = new decimal[100], dImpscaval = new decimal[100];
        }

        // Document totals handed back by the host's calculations.
        public class OutTestata
        {
            public decimal dTotimpocontr, dTotimporighe, dTotimpon, dTotiva, dTotdoc, dTotmerce, dTotomag;
        }

        // Splits the document total into instalments by the payment terms (tabpaga): number of
        // instalments, days to the first and between them, end of month, VAT on the first one.
        // The arrays are 1-based; returns the number of instalments (0 when the terms are unknown).
        public int CalcolaScad(string ditta, int codpaga, string datrif, decimal totfat, decimal totfatval, decimal iva, decimal ivaval,
            decimal spese, decimal speseval, ref string[] datsca, ref decimal[] impsca, ref decimal[] impscaval, ref int[] tipPaga,
            ref string strLog, int maxRate = 99, int filler = 0)
        {
            var app = oApp ?? CLE__APP.Current;
            var t = app.oMenu.Query("SELECT * FROM tabpaga WHERE codditt = @p0 AND tb_codpaga = @p1", ditta, codpaga);
            if (t.Rows.Count == 0) { strLog += "Codice pagamento " + codpaga + " non trovato" + Environment.NewLine; return 0; }
            var r = t.Rows[0];
            int n = Math.Max(1, Math.Min(maxRate, CLN__STD.NTSCInt(r["tb_numrate"])));
            int first = CLN__STD.NTSCInt(r["tb_ggprima"]), step = CLN__STD.NTSCInt(r["tb_ggrate"]);
            bool eom = CLN__STD.NTSCStr(r["tb_finemese"]) == "S", ivaFirst = CLN__STD.NTSCStr(r["tb_ivaprima"]) == "S";
            int kind = t.Columns.Contains("tb_tippaga") ? CLN__STD.NTSCInt(r["tb_tippaga"]) : 0;
            DateTime start = CLN__STD.NTSCDate(datrif);
            datsca = new string[n + 1]; impsca = new decimal[n + 1]; impscaval = new decimal[n + 1]; tipPaga = new int[n + 1];
            decimal baseAmt = ivaFirst ? totfat - iva : totfat, baseVal = ivaFirst ? totfatval - ivaval : totfatval;
            decimal each = Math.Round(baseAmt / n, 2), eachVal = Math.Round(baseVal / n, 2);
            for (int i = 1; i <= n; i++)
            {
                DateTime d = start.AddDays(first + (i - 1) * step);
                if (eom) d = CLN__STD.FineMese(d);
                datsca[i] = d.ToShortDateString();
                impsca[i] = i < n ? each : baseAmt - each * (n - 1);
                impscaval[i] = i < n ? eachVal : baseVal - eachVal * (n - 1);
                tipPaga[i] = kind;
            }
            if (ivaFirst) { impsca[1] += iva; impscaval[1] += ivaval; }
            return n;
        }

        // Workflow processes are not part of the stand-in host.
        public bool WfCreaIstanzaProcesso(params object[] args) { return false; }
    }

    // Customers and suppliers (table anagra, shared table ANAGRA).
    public class CLE__CLIE : CLE__BASN
    {
        public bool bAmm, bAnagen, bCampiCAEAttivi, bCreaAnagenSenzaChiedere, bGestAlert, bGesttabcont, bIsCRMUser, bModuloAS, bModuloCRM, bNew,
            bNonProporreSiglaRic, bNuovoContoProposto, bRiapriSuSalva, bRiscriviDestdiv;
        public int lCodorgaOperat, lConto, lDestdomf, lDestresan, lLead, nCodcageoperat, nCodpagaInAddNew, nCurRow, nListinoInAddNew;
        public string strAccmod = "", strAccvis = "", strAnagenDtIniz = "", strBloccaavvertifido = "", strBloccainsolu = "", strBloccaRDScadute = "",
            strDefaultUserCrm = "", strGeneraIdPswClienti = "", strOrderBy = "", strPasswbl = "", strRegmod = "", strRegvis = "", strTestSalvaCfPiva = "",
            strTipoConto = "C", strVoceFinClie = "", strVoceFinForn = "";

        public bool CheckInitGlobali() { return true; }
        public bool CaricaColonneUnbound(DataRow row, ref bool bCalcolacod) { return true; }
        // The width of a group's progressive in its account codes: from the digits of the group's accounts, else the
        // layout the plug-ins' comments give (group 1101, progressive 25 -> 110100025).
        public int GetMaxLenNewConto(int nMastro) { return Larghezza(nMastro, UltimoConto(nMastro)); }
        static int Larghezza(int nMastro, int ultimo) { return ultimo > nMastro ? (int)Math.Pow(10, ultimo.ToString().Length - nMastro.ToString().Length) : 100000; }
        int UltimoConto(int nMastro) { return CLN__STD.NTSCInt(oApp.oMenu.Query("SELECT MAX(an_conto) FROM anagra WHERE codditt = @p0 AND an_codmast = @p1", strDittaCorrente, nMastro).Rows[0][0]); }

        public bool LeggiDatiDitta(string ditta, ref bool bGestAnaExt)
        {
            var t = ocldBase.OpenRecordset("SELECT * FROM tabanaz WHERE codditt = " + CLN__STD.CStrSQL(ditta));
            bGestAnaExt = false;
            return t.Rows.Count > 0;
        }

        // The ledger account: its description and kind (C/F) from tabmast, and the next progressive of its accounts.
        public bool TestMastro(int nMastro, ref string descr, string codpcon, ref string tipoConto, ref int nReturn)
        {
            var t = ocldBase.OpenRecordset("SELECT * FROM tabmast WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) + " AND tb_codmast = " + nMastro);
            if (t.Rows.Count == 0) return false;
            descr = CLN__STD.NTSCStr(t.Rows[0]["tb_desmast"]);
            tipoConto = CLN__STD.NTSCStr(t.Rows[0]["tb_tipomast"]);
            int c = UltimoConto(nMastro);
            nReturn = c > 0 ? c - nMastro * Larghezza(nMastro, c) + 1 : 1;
            return true;
        }

        // Opens the account conto (conto -1: an empty table to add one) into ds.Tables("ANAGRA"); a new account (bNuovo)
        // that is not there yet gets its row, with the table's defaults.
        public bool Apri(string ditta, bool bNuovo, int conto, ref string descrEstesa, ref DataSet ds)
        {
            strDittaCorrente = ditta;
            var t = ocldBase.OpenRecordset("SELECT * FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(ditta) + " AND an_conto = " + conto);
            t.TableName = "ANAGRA";
            if (ds == null) ds = new DataSet();
            if (ds.Tables.Contains("ANAGRA")) ds.Tables.Remove("ANAGRA");
            ds.Tables.Add(t);
            dsShared = ds;
            lConto = conto;
            bNew = t.Rows.Count == 0;
            if (!bNew) descrEstesa = CLN__STD.NTSCStr(t.Rows[0]["an_descr1"]);
            else if (bNuovo && conto > 0 && ocldBase.SetTableDefaultValueFromDB("anagra", ref ds)) t.Rows.Add(t.NewRow());
            AttachColumnEvents();
            return true;
        }

        // Fills the new account's row (the caller adds it to ANAGRA).
        public bool NuovoAnagra(int conto, int nMastro, int nAnag, int lead, string descr, DataRow row)
        {
            row["codditt"] = strDittaCorrente;
            row["an_conto"] = conto;
            if (row.Table.Columns.Contains("an_codmast")) row["an_codmast"] = nMastro;
            if (row.Table.Columns.Contains("an_tipo")) row["an_tipo"] = strTipoConto;
            if (row.Table.Columns.Contains("an_descr1")) row["an_descr1"] = descr ?? "";
            if (row.RowState == DataRowState.Detached) row.Table.Rows.Add(row);
            lConto = conto; bNew = true;
            return true;
        }

        public override bool Salva(bool bDelete)
        {
            if (dsShared == null || !dsShared.Tables.Contains("ANAGRA")) return false;
            // A new account is inserted, whatever edits its row went through since it was opened.
            if (bNew) foreach (DataRow r in dsShared.Tables["ANAGRA"].Rows) if (r.RowState != DataRowState.Deleted && r.RowState != DataRowState.Added) { r.AcceptChanges(); r.SetAdded(); }
            HostTables.Save(oApp, dsShared.Tables["ANAGRA"], "anagra", "codditt", "an_conto");
            return base.Salva(bDelete);
        }
    }

    // Warehouse documents (testmag as TESTMAG, movmag as CORPO with the ec_ column names); number 0 opens a new document.
    public class CLEVEBOLL : CLEMGDOCU
    {
        public bool bGestPVR, bNew, bUsaKeyMag, bHasChangesET, bFlag1;
        public DataTable dttET = new DataTable("ET");
        public int lContoCF;
        public string strCallPnfa = "", strAutoNumProt = "";

        public void ResetVar() { bNew = false; bHasChanges = false; bHasChangesET = false; }

        public bool ApriDoc(string ditta, bool bFiller, string tipork, int anno, string serie, int numdoc, ref DataSet ds)
        {
            strDittaCorrente = ditta;
            string where = " WHERE codditt = " + CLN__STD.CStrSQL(ditta) + " AND {0}_tipork = " + CLN__STD.CStrSQL(tipork) + " AND {0}_anno = " + anno +
                " AND {0}_serie = " + CLN__STD.CStrSQL(serie) + " AND {0}_numdoc = " + numdoc;
            var testa = ocldBase.OpenRecordset("SELECT * FROM testmag" + string.Format(where, "tm"));
            var corpo = ocldBase.OpenRecordset("SELECT * FROM movmag" + string.Format(where, "mm") + " ORDER BY mm_riga");
            testa.TableName = "TESTMAG";
            CLN__STD.CambiaPrefissoCampiDatatable(ref corpo, "", "CORPO", "mm_", "ec_");
            ds = new DataSet();
            ds.Tables.Add(testa); ds.Tables.Add(corpo);
            dsShared = ds;
            bNew = testa.Rows.Count == 0;
            AttachColumnEvents();
            return numdoc == 0 || !bNew;
        }

        public bool RipristinaDocumento() { return Ripristina(0, ""); }
        public bool RunQueryBeforePrint(params object[] args) { return true; }
        // The number a new document takes: the last one of its type, series and year + 1.
        public int LegNuma(string tipo, string serie, int anno) { return ocldBase.LegNuma(strDittaCorrente, tipo, serie, anno) + 1; }

        public override bool Salva(bool bDelete)
        {
            if (dsShared == null) return false;
            if (dsShared.Tables.Contains("TESTMAG"))
                HostTables.Save(oApp, dsShared.Tables["TESTMAG"], "testmag", "codditt", "tm_tipork", "tm_anno", "tm_serie", "tm_numdoc");
            if (dsShared.Tables.Contains("CORPO"))
                HostTables.Save(oApp, Renamed(dsShared.Tables["CORPO"], "ec_", "mm_"), "movmag", "codditt", "mm_tipork", "mm_anno", "mm_serie", "mm_numdoc", "mm_riga");
            // A new document takes its number: the numbering moves on to it.
            if (bNew && dsShared.Tables.Contains("TESTMAG"))
                foreach (DataRow r in dsShared.Tables["TESTMAG"].Rows)
                    ocldBase.AggNuma(strDittaCorrente, CLN__STD.NTSCStr(r["tm_tipork"]), CLN__STD.NTSCStr(r["tm_serie"]), CLN__STD.NTSCInt(r["tm_anno"]), CLN__STD.NTSCInt(r["tm_numdoc"]));
            return base.Salva(bDelete);
        }

        static DataTable Renamed(DataTable t, string from, string to)
        {
            var c = t.Copy();
            CLN__STD.CambiaPrefissoCampiDatatable(ref c, "", c.TableName, from, to);
            return c;
        }
    }

    public partial class CLEVEFDIN : CLEVEBOLL { }

    // Journal entries (prinot/moviva as PRINOT/MOVIVA). The document fields are plain values; the
    // edXxx_Validated hooks take the value the plug-in proposes.
    public partial class CLECGPRIN : CLE__BASN
    {
        public string ALFPRO1_DOCUMENTO = "", ALFPRO2_DOCUMENTO = "", DATA_DOCUMENTO = "", DESCRIZIONE_DOCUMENTO = "",
            SERIE_DOCUMENTO = "", SERIE_PARTITA_DOCUMENTO = "", strContoCF = "", strDatreg = "", strSegnoContoCf = "",
            strDtLiquidef = "", strDtcomiva = "", strDtcomplaf = "", strObbndoc = "", strPnint = "", strSerieProt1 = "", strSerieProt2 = "",
            strTregiva1 = "", strTregiva2 = "";
        public int NUMERO_DOCUMENTO, NUMERO_PARTITA_DOCUMENTO, NUMPRO1_DOCUMENTO, NUMPRO2_DOCUMENTO, ANNO_PARTITA_DOCUMENTO, CODCCOS_DOCUMENTO,
            CONTOCF_DOCUMENTO, REGIVA1_DOCUMENTO, REGIVA2_DOCUMENTO, VALUTA_DOCUMENTO, nMaxRiga;
        public decimal TOTALE_DOCUMENTO, TOTALE_DOCUMENTO_VAL, CAMBIO_DOCUMENTO, dTiporelProtNum, dTiporelProtNum2;
        public bool bInApri, bModCI, bNew, bNonValidare, bProponiIvaInded, bRegistrazIva, PrinIsChanged,
            bAutoDoubleIva, bAutoDoubleIvaSTD, bConfnumdoc, bForzaProt1, bForzaProt2;
        public decimal dIvaNoDetr, dIvaNoDetrVal;
        public DataTable dttTabcauc = new DataTable("TABCAUC");
        public DataTable dttDitta = new DataTable("TABANAZ");
        public int gnCrighe, lCurContiva1, lNumeroReg;

        public void ResetVar() { bNew = false; bHasChanges = false; PrinIsChanged = false; }
        // The VAT competence date: the registration date unless one is set.
        public string CalcolaDtcomiva() { if (string.IsNullOrEmpty(strDtcomiva)) strDtcomiva = strDatreg; return strDtcomiva; }

        // Next protocol number of the VAT register (numbering type "P<register type>", series, year).
        public int RitornaNumPro(string tregiva, string serie, int regiva, int n)
        {
            return ocldBase.LegNuma(strDittaCorrente, "P" + tregiva, string.IsNullOrEmpty(serie) ? " " : serie, CLN__STD.NTSCDate(strDatreg).Year) + 1;
        }

        public bool edConto_Validated(string value, ref string strErr, object filler = null, int codPaga = 0, int codBanc = 0) { CONTOCF_DOCUMENTO = CLN__STD.NTSCInt(value); strContoCF = value; return true; }
        public bool edNumdoc_Validated(object value, bool bFiller = false) { NUMERO_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edAlfdoc_Validated(object value, bool bFiller = false, object filler = null) { SERIE_DOCUMENTO = CLN__STD.NTSCStr(value); return true; }

        // Opens the journal entry (date, number) into ds: tables PRINOT and MOVIVA.
        public bool Apri(string strDatreg, int numreg, bool bFiller, long moduli, long moduliExt, string escomp, ref DataSet ds, params object[] rest)
        {
            this.strDatreg = strDatreg; lNumeroReg = numreg;
            string where = " WHERE codditt = " + CLN__STD.CStrSQL(strDittaCorrente) + " AND {0}_datreg = " + CLN__STD.CDataSQL(strDatreg) + " AND {0}_numreg = " + numreg;
            var pn = ocldBase.OpenRecordset("SELECT * FROM prinot" + string.Format(where, "pn") + " ORDER BY pn_riga"); pn.TableName = "PRINOT";
            var mi = ocldBase.OpenRecordset("SELECT * FROM moviva" + string.Format(where, "mi") + " ORDER BY mi_riga"); mi.TableName = "MOVIVA";
            ds = new DataSet(); ds.Tables.Add(pn); ds.Tables.Add(mi); ApriTabelle(ds);
            dsShared = ds; bNew = pn.Rows.Count == 0;
            AttachColumnEvents();
            return true;
        }
        public bool edNumpro1_Validated(object value, bool bFiller = false) { NUMPRO1_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edNumpro2_Validated(object value, bool bFiller = false) { NUMPRO2_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edAlfpro1_Validated(object value, bool bFiller = false) { ALFPRO1_DOCUMENTO = CLN__STD.NTSCStr(value); return true; }
        public bool edAlfpro2_Validated(object value, bool bFiller = false) { ALFPRO2_DOCUMENTO = CLN__STD.NTSCStr(value); return true; }
        public bool edAlfapar_Validated(object value, bool bFiller = false) { SERIE_PARTITA_DOCUMENTO = CLN__STD.NTSCStr(value); return true; }
        public bool edNumpar_Validated(object value, bool bFiller = false) { NUMERO_PARTITA_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edAnnpar_Validated(object value, bool bFiller = false) { ANNO_PARTITA_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edDatdoc_Validated(object value, bool bFiller = false) { DATA_DOCUMENTO = CLN__STD.NTSCStr(value); return true; }
        public bool edCausale_Validated(object value, bool bFiller = false) { return true; }
        public bool edRegiva1_Validated(object value, bool bFiller = false) { REGIVA1_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edRegiva2_Validated(object value, bool bFiller = false) { REGIVA2_DOCUMENTO = CLN__STD.NTSCInt(value); return true; }
        public bool edTotdoc_Validated(object value, bool bFiller = false) { TOTALE_DOCUMENTO = CLN__STD.NTSCDec(value); return true; }

        public bool LeggiDatiDitta(string ditta, ref DataTable dttOut)
        {
            dttOut = ocldBase.OpenRecordset("SELECT * FROM tabanaz WHERE codditt = " + CLN__STD.CStrSQL(ditta));
            dttDitta = dttOut;
            dttTabcauc = ocldBase.OpenRecordset("SELECT * FROM tabcauc WHERE codditt = " + CLN__STD.CStrSQL(ditta));
            return dttOut.Rows.Count > 0;
        }

        // VAT totals of the entry: the MOVIVA rows' taxable amount and tax.
        public decimal dTotImponib, dTotImposta;
        public bool CalcolaTotGriIVA(DataSet ds) { return CalcolaTotGriIVA(ds, ref dTotImponib, ref dTotImposta); }
        public bool CalcolaTotGriIVA(DataSet ds, ref decimal dImponib, ref decimal dImposta)
        {
            dImponib = 0; dImposta = 0;
            if (ds == null || !ds.Tables.Contains("MOVIVA")) return false;
            foreach (DataRow r in ds.Tables["MOVIVA"].Rows)
            {
                if (r.RowState == DataRowState.Deleted) continue;
                dImponib += CLN__STD.NTSCDec(r["mi_imponib"]);
                dImposta += CLN__STD.NTSCDec(r["mi_importo"]);
            }
            return true;
        }

        public bool TestPreSalva(string filler) { return TestPreSalva(); }

        public override bool Salva(bool bDelete)
        {
            if (dsShared == null) return false;
            if (bNew && lNumeroReg > 0) CompletaNuova();
            if (dsShared.Tables.Contains("PRINOT")) HostTables.Save(oApp, dsShared.Tables["PRINOT"], "prinot", "codditt", "pn_datreg", "pn_numreg", "pn_riga");
            if (dsShared.Tables.Contains("MOVIVA")) HostTables.Save(oApp, dsShared.Tables["MOVIVA"], "moviva", "codditt", "mi_datreg", "mi_numreg", "mi_riga");
            return base.Salva(bDelete);
        }
    }

    public class CLECRLEAD : CLE__BASN { public bool bNew; }
    public class CLECROPPO : CLE__BASN { public bool bNew; }
    public class CLECRCRAC : CLE__BASN { }
    // Host programs whose data the plug-ins read when they are integrated into them.
    public class CLEORGSOR : CLE__BASN { public bool bNew; public bool RunQueryBeforePrint(params object[] args) { return true; } }
    public class CLERAGRDA : CLE__BASN { }
    public class CLECGSCAD : CLE__BASN { }

    // Host class utilities: the editing mode of an entity.
    public class CLU__CLIE
    {
        public enum Enum_ModoClasse { Browse, Edit, Add, EditAddGrid }
    }
    public class CLERAGSRO : CLE__BASN { public DataSet dsTestrdoShared; }
    public class CLECSGCHI : CLE__BASN { }
    public class CLECSGSCO : CLE__BASN { }
    public class CLESQVAFO : CLE__BASN { }
    public class CLECEANCE : CLE__BASN { }
    // The host's consultation of e-invoices (BNFECONS): its selected document in dsShared.
    public class CLEFECONS : CLE__BASN { public bool bNew; }
    public class CLEMGSCHC : CLE__BASN { public DataSet dsSelect; public string strTipo = ""; }
    public class CLEMGDOCU : CLE__BASN
    {
        public bool bModuloCRM, bIsCRMUser;
        public string strContrFidoInsolinInsDoc = "";
        public virtual bool InitExt() { return true; }
    }
    public class CLEMGARTI : CLE__BASN { public bool bNew; }
    public class CLEMGANLO : CLE__BASN { }
    public class CLECGSTPN : CLE__BASN { public DataSet dsSharedPers; }
    public class CLECGPART : CLE__BASN { public DataSet dsSharedPers; }
    public class CLEVEFADI : CLEVEBOLL { public string strNoteFatture = ""; }
    public class CLECSAMAT : CLE__BASN { public bool bNew; }
    public class CLEXXWMAI : CLE__BASN { }
    public class CLEXXCMAI : CLE__BASN { }
    public class CLESQRAPP : CLE__BASN { }
    public class CLEPRCAGE : CLE__BASN { }
    public class CLEDBDIBA : CLE__BASN { }
    public class CLECICOMM : CLE__BASN { }
    public class CLEGROUPBY : CLE__BASN
    {
        public bool NTSGroupBy(DataTable dtIn, ref DataTable dtOut, string select, string filter, string groupBy) { return GroupBy.Run(dtIn, ref dtOut, select, filter, groupBy); }
    }
    public class CLECRGLEA : CLE__BASN { }
    public class CLECRGSOF : CLE__BASN
    {
        public bool bNew, bRistampato;
        public DataSet dsTestrdoShared;
        public bool RunQueryBeforePrint(params object[] args) { return true; }
    }
    public class CLE__ANAG : CLE__CLIE { }

    // Quality control: phase and lot of an item are not kept by the stand-in host.
    public class CLESQCOLL : CLE__BASN
    {
        public string RitornaFase(params object[] args) { return ""; }
        public string RitornaLotto(params object[] args) { return ""; }
    }

    // Writes a DataTable's added/changed/deleted rows to a host table (parameterised SQL).
    static class HostTables
    {
        internal static void Save(CLE__APP app, DataTable t, string table, params string[] keys)
        {
            var cols = new HashSet<string>(app.oMenu.Query("SELECT * FROM " + table + " WHERE 1 = 0").Columns.Cast<DataColumn>().Select(c => c.ColumnName), StringComparer.OrdinalIgnoreCase);
            var mine = t.Columns.Cast<DataColumn>().Where(c => cols.Contains(c.ColumnName)).ToList();
            using (var c = app.OpenConnection())
                foreach (DataRow r in t.Rows)
                {
                    if (r.RowState == DataRowState.Unchanged) continue;
                    var cmd = new SqlCommand { Connection = c };
                    var ver = r.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Current;
                    string where = string.Join(" AND ", keys.Select((k, i) => { cmd.Parameters.AddWithValue("@k" + i, r[k, r.RowState == DataRowState.Added ? DataRowVersion.Current : DataRowVersion.Original]); return k + " = @k" + i; }));
                    if (r.RowState == DataRowState.Deleted) cmd.CommandText = "DELETE FROM " + table + " WHERE " + where;
                    else
                    {
                        for (int i = 0; i < mine.Count; i++) cmd.Parameters.AddWithValue("@v" + i, r[mine[i], ver] ?? DBNull.Value);
                        cmd.CommandText = r.RowState == DataRowState.Added
                            ? "INSERT INTO " + table + " (" + string.Join(", ", mine.Select(m => m.ColumnName)) + ") VALUES (" + string.Join(", ", mine.Select((m, i) => "@v" + i)) + ")"
                            : "UPDATE " + table + " SET " + string.Join(", ", mine.Select((m, i) => m.ColumnName + " = @v" + i)) + " WHERE " + where;
                    }
                    cmd.ExecuteNonQuery();
                }
        }
    }

    // The host's record windows, opened by the plug-ins with RunChild: the record of the host table
    // named by the command ("APRI;C;<conto>") or by the parameters, editable, saved on request.
    public class HostRecordForm : FRM__CHIL
    {
        protected DataTable Record;
        protected readonly DataGridView Grid = new DataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false };
        protected string Table = "";
        protected string[] Keys = new string[0];
        public CLE__CLDP oParam;

        public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, string Ditta = "", CLE__EVNT SharedControls = null)
        {
            oMenu = Menu; oApp = Menu.App; oParam = Param;
            DittaCorrente = string.IsNullOrEmpty(Ditta) ? oApp.Ditta : Ditta;
            Size = new Size(700, 500);
            var save = new Button { Text = "Salva", Dock = DockStyle.Bottom };
            save.Click += (s, e) => { Grid.EndEdit(); SalvaRecord(); Record.AcceptChanges(); };
            Controls.Add(Grid); Controls.Add(save);
            Load += (s, e) => { Record = Query(); Grid.DataSource = Record; Text = Table + " " + strComando; };
            return true;
        }

        protected virtual DataTable Query() { return new DataTable(); }
        protected virtual void SalvaRecord() { HostTables.Save(oApp, Record, Table, Keys); }
    }

    public class FRM__CLIE : HostRecordForm
    {
        public FRM__CLIE() { Table = "anagra"; Keys = new[] { "codditt", "an_conto" }; }
        protected override DataTable Query()
        {
            var p = (strComando ?? "").Split(';');
            int conto = p.Length > 2 ? CLN__STD.NTSCInt(p[2]) : oParam?.lContoCF ?? 0;
            return oMenu.Query("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1", DittaCorrente, conto);
        }
    }

    // The document window: its head as a record, its lines (CORPO) in grvRighe, the entity oCleBoll.
    public partial class FRMVEBOLL : HostRecordForm
    {
        public CLEVEBOLL oCleBoll = new CLEVEBOLL();
        public DataSet dsBoll;
        public NTSGrid grRighe = new NTSGrid { Dock = DockStyle.Bottom, Height = 200 };
        public NTSGridView grvRighe = new NTSGridView();
        public NTSBarManager NtsBarManager1 = new NTSBarManager();
        public NTSBar tlbMain = new NTSBar { BarName = "tlbMain", Text = "tlbMain" };

        public FRMVEBOLL()
        {
            Table = "testmag"; Keys = new[] { "codditt", "tm_tipork", "tm_anno", "tm_serie", "tm_numdoc" };
            grRighe.MainView = grvRighe;
            Controls.Add(grRighe);
            NtsBarManager1.Bars.Add(tlbMain);
            NtsBarManager1.Form = this;
            Shown += (s, e) => NtsBarManager1.EndInit();
        }

        protected override DataTable Query()
        {
            var p = oParam ?? new CLE__CLDP();
            CLE__APP app = oApp; INT__SCRIPT scr = oScript; object comm = oMenu.oCleComm;
            oCleBoll.Init(ref app, ref scr, ref comm, "", false, "", "");
            if (NuovoDaFatturaRicevuta(p, out var testa)) return testa;
            oCleBoll.ApriDoc(DittaCorrente, false, p.strTipo, p.nAnno, p.strAlfpar, p.nNumero, ref dsBoll);
            grRighe.DataSource = dsBoll.Tables["CORPO"];
            grvRighe.PopulateColumns();
            return oMenu.Query("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                DittaCorrente, p.strTipo, p.nAnno, p.strAlfpar, p.nNumero);
        }

        // A document made here (its head is the entity's TESTMAG) is saved by the entity: head and lines.
        protected override void SalvaRecord()
        {
            if (dsBoll == null || Record != dsBoll.Tables["TESTMAG"]) { base.SalvaRecord(); return; }
            oCleBoll.bHasChanges = true;
            oCleBoll.Salva(false);
        }
    }

    public class FRMORGSOR : HostRecordForm
    {
        public FRMORGSOR() { Table = "testord"; Keys = new[] { "codditt", "td_tipork", "td_anno", "td_serie", "td_numord" }; }
        protected override DataTable Query()
        {
            var p = oParam ?? new CLE__CLDP();
            return oMenu.Query("SELECT * FROM testord WHERE codditt = @p0 AND td_tipork = @p1 AND td_anno = @p2 AND td_serie = @p3 AND td_numord = @p4",
                DittaCorrente, p.strTipo, p.nAnno, p.strAlfpar, p.nNumero);
        }
    }

    // The host's mail viewer: its messages (EMAILS, EMAILDES) and the attachments panel.
    public class NTSXXVMAI : FRM__CHIL
    {
        public DataSet dsVmai = new DataSet();
        public Panel pnAllegati = new Panel { Dock = DockStyle.Bottom, Height = 60 };
        public NTSXXVMAI() { Controls.Add(pnAllegati); }
    }

    // Key of a host document (company, type, year, series, number).
    public class NTSDoc
    {
        public NTSDoc(string ditta, string tipork, int anno, string serie, int numdoc) { strDitta = ditta; strTipork = tipork; nAnno = anno; strSerie = serie; lNumdoc = numdoc; }
        public string strDitta, strTipork, strSerie;
        public int nAnno, lNumdoc;
    }

    public class CLE__BCON : CLE__BASN
    {
        public enum TIPO_ACQUISIZIONE { nessuna }
    }

    public class NTSFolderBrowserDialog : System.ComponentModel.Component
    {
        readonly FolderBrowserDialog d = new FolderBrowserDialog();
        public string SelectedPath { get { return d.SelectedPath; } set { d.SelectedPath = value; } }
        public string Description { get { return d.Description; } set { d.Description = value; } }
        public bool ShowNewFolderButton { get { return d.ShowNewFolderButton; } set { d.ShowNewFolderButton = value; } }
        public DialogResult ShowDialog() { return d.ShowDialog(); }
    }
}
