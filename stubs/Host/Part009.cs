// Stands in for more of the host ERP's journal-entry entity CLECGPRIN, as 009 (mass registration of received
// invoices) drives it: the causale's validation (VAT register, supplier side, preset rows), the VAT register checks of
// the registration date, the entry's numbering and the saving of a new entry (prinot/moviva rows, the linked invoice);
// and of the child form FRM__CHIL.
using System;
using System.Data;
using System.Runtime.InteropServices;

namespace SytaVan
{
    public partial class CLECGPRIN
    {
        // The VAT register of the causale for the registration year: kept as proposed; the date is

        // The tables Apri gives besides PRINOT and MOVIVA: the causale's preset rows (200, as the host's grid keeps
        // them), the entry's notes and its due dates.
        void ApriTabelle(DataSet ds)
        {
            var cs = oApp.oMenu.Query("SELECT * FROM CAUCSET WHERE 1 = 0"); cs.TableName = "CAUCSET";
            for (int i = 0; i < 200; i++) { var r = cs.NewRow(); r["cs_codcauc"] = 0; r["cs_riga"] = 0; cs.Rows.Add(r); }
            var py = oApp.oMenu.Query("SELECT * FROM pnnote WHERE 1 = 0"); py.TableName = "PNNOTE";
            py.Columns["py_datreg"].DataType = typeof(object); // the callers give the date as text (dd/MM/yyyy); Salva sets the entry's date
            var sc = oApp.oMenu.Query("SELECT * FROM scaden WHERE 1 = 0"); sc.TableName = "SCADEN";
            ds.Tables.Add(cs); ds.Tables.Add(py); ds.Tables.Add(sc);
        }

        // The causale of the entry: its row, VAT register type and number, the supplier/customer side (its first
        // preset row) and the preset rows; a new entry takes the next registration number of the year.
        public bool edCausale_Validated(object value, ref string strErr)
        {
            int cau = CLN__STD.NTSCInt(value);
            dttTabcauc = oApp.oMenu.Query("SELECT * FROM tabcauc WHERE codditt = @p0 AND tb_codcauc = @p1", strDittaCorrente, cau);
            if (dttTabcauc.Rows.Count == 0) { strErr = "Causale " + cau + " inesistente"; return false; }
            DataRow c = dttTabcauc.Rows[0];
            bRegistrazIva = CLN__STD.NTSCStr(c["tb_tipreg"]).Trim() != "";
            strTregiva1 = bRegistrazIva ? CLN__STD.NTSCStr(c["tb_tipreg"]) : " ";
            REGIVA1_DOCUMENTO = bRegistrazIva ? CLN__STD.NTSCInt(c["tb_numregi"]) : 0;
            strTregiva2 = " "; REGIVA2_DOCUMENTO = 0;
            var preset = oApp.oMenu.Query("SELECT * FROM CAUCSET WHERE cs_codcauc = @p0 ORDER BY cs_riga", cau);
            strSegnoContoCf = preset.Rows.Count > 0 ? CLN__STD.NTSCStr(preset.Rows[0]["cs_darave"]) : "";
            if (dsShared != null && dsShared.Tables.Contains("CAUCSET"))
            {
                var cs = dsShared.Tables["CAUCSET"];
                for (int i = 0; i < cs.Rows.Count; i++)
                    foreach (DataColumn col in cs.Columns)
                        cs.Rows[i][col.ColumnName] = i < preset.Rows.Count ? preset.Rows[i][col.ColumnName] : (col.ColumnName.StartsWith("cs_") && col.DataType != typeof(string) ? (object)0 : "");
            }
            if (lNumeroReg == 0) lNumeroReg = ocldBase.LegNuma(strDittaCorrente, "PN", " ", CLN__STD.NTSCDate(strDatreg).Year) + 1;
            bNew = true;
            return true;
        }

        public bool Salva(string filler) { return Salva(false); }

        // Every change of the entry's rows marks it changed.
        public override void AfterColUpdate(object sender, DataColumnChangeEventArgs e) { PrinIsChanged = true; }

        // A new entry as the caller filled it (counter-account rows in PRINOT, VAT rows in MOVIVA): the
        // supplier/customer row with the document total goes first, every row gets the entry's keys, the numbers are
        // taken and the e-invoice named on the rows is linked to the entry.
        void CompletaNuova()
        {
            DataTable pn = dsShared.Tables["PRINOT"], mi = dsShared.Tables["MOVIVA"];
            DateTime dreg = CLN__STD.NTSCDate(strDatreg);
            string segno = strSegnoContoCf == "D" ? "D" : "A";
            var cf = pn.NewRow();
            cf["pn_conto"] = CONTOCF_DOCUMENTO; cf["pn_darave"] = segno;
            cf["pn_dare"] = segno == "D" ? TOTALE_DOCUMENTO : 0; cf["pn_avere"] = segno == "A" ? TOTALE_DOCUMENTO : 0;
            pn.Rows.InsertAt(cf, 0);
            string nome = "", idSdi = "";
            int riga = 0;
            foreach (DataRow r in pn.Rows)
            {
                if (pn.Columns.Contains("xx_nomeFattElettrPass") && CLN__STD.NTSCStr(r["xx_nomeFattElettrPass"]) != "") { nome = CLN__STD.NTSCStr(r["xx_nomeFattElettrPass"]); idSdi = CLN__STD.NTSCStr(r["xx_idSdiFattElettrPass"]); }
                Chiavi(r, "pn_", ++riga, dreg);
                r["pn_causale"] = CLN__STD.NTSCInt(dttTabcauc.Rows[0]["tb_codcauc"]);
                r["pn_contocf"] = CONTOCF_DOCUMENTO;
                r["pn_nregiva"] = REGIVA1_DOCUMENTO; r["pn_numpro"] = NUMPRO1_DOCUMENTO;
                r["pn_datdocu"] = CLN__STD.NTSCDate(DATA_DOCUMENTO); r["pn_numdoc"] = NUMERO_DOCUMENTO;
            }
            riga = 0;
            foreach (DataRow r in mi.Rows)
            {
                Chiavi(r, "mi_", ++riga, dreg);
                r["mi_causale"] = CLN__STD.NTSCInt(dttTabcauc.Rows[0]["tb_codcauc"]);
                r["mi_nregiva"] = REGIVA1_DOCUMENTO; r["mi_numpro"] = NUMPRO1_DOCUMENTO; r["mi_alfpro"] = ALFPRO1_DOCUMENTO;
                r["mi_dtcomiva"] = CLN__STD.NTSCDate(CalcolaDtcomiva());
            }
            foreach (DataRow r in dsShared.Tables["PNNOTE"].Rows) { r["py_datreg"] = dreg; r["py_numreg"] = lNumeroReg; Predefiniti(r); Nuova(r); }
            ocldBase.AggNuma(strDittaCorrente, "PN", " ", dreg.Year, lNumeroReg);
            if (bRegistrazIva) ocldBase.AggNuma(strDittaCorrente, "P" + strTregiva1, string.IsNullOrEmpty(strSerieProt1) ? " " : strSerieProt1, dreg.Year, NUMPRO1_DOCUMENTO);
            if (nome != "")
                oApp.oMenu.Exec("UPDATE LANBERIA_FEPA_Fatture SET ie_numreg = @p0, ie_datreg = @p1, ie_tregiva = @p2, ie_nregiva = @p3, ie_numpro = @p4, ie_alfpro = @p5, ie_escomp = @p6, ie_dtcomiva = @p7 " +
                    "WHERE codditt = @p8 AND ie_nome_fattura = @p9 AND ie_id_sdi = @p10", lNumeroReg, dreg, strTregiva1, REGIVA1_DOCUMENTO, NUMPRO1_DOCUMENTO, ALFPRO1_DOCUMENTO, dreg.Year,
                    CLN__STD.NTSCDate(CalcolaDtcomiva()), strDittaCorrente, nome, idSdi);
            if (dsShared.Tables["PNNOTE"].Rows.Count > 0) HostTables.Save(oApp, dsShared.Tables["PNNOTE"], "pnnote", "codditt", "py_datreg", "py_numreg");
            bNew = false;
        }

        void Chiavi(DataRow r, string p, int riga, DateTime dreg)
        {
            r["codditt"] = strDittaCorrente; r[p + "datreg"] = dreg; r[p + "numreg"] = lNumeroReg; r[p + "riga"] = riga; r[p + "escomp"] = dreg.Year;
            Predefiniti(r);
            Nuova(r);
        }

        // A row the caller filled and accepted is a new row of the table.
        static void Nuova(DataRow r) { if (r.RowState != DataRowState.Added) { r.AcceptChanges(); r.SetAdded(); } }

        // Columns left empty take the host table's defaults (blank, zero).
        static void Predefiniti(DataRow r)
        {
            foreach (DataColumn c in r.Table.Columns)
                if (r[c] == DBNull.Value && c.DataType != typeof(DateTime)) r[c] = c.DataType == typeof(string) ? (object)"" : Convert.ChangeType(0, c.DataType);
        }

        // accepted (no register closed at that date in the stand-in) and no plafond is in use.
        public bool edRegiva1_Validated(object value, int anno, [Optional] object filler, ref bool bDataRegNonCorretta, ref bool bPlafond)
        {
            REGIVA1_DOCUMENTO = CLN__STD.NTSCInt(value);
            bDataRegNonCorretta = false;
            bPlafond = false;
            return true;
        }

        public bool edRegiva2_Validated(object value, int anno, [Optional] object filler, ref bool bDataRegNonCorretta, ref bool bPlafond)
        {
            REGIVA2_DOCUMENTO = CLN__STD.NTSCInt(value);
            bDataRegNonCorretta = false;
            bPlafond = false;
            return true;
        }
    }

    public partial class FRM__CHIL
    {
        // Whether the entity event being handled is meant for this form: a form is subscribed only to
        // its own entity's events, so every event it gets is its own.
        public bool IsMyThrowRemoteEvent() { return true; }
    }
}
