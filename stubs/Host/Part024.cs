// Stands in for the host ERP members that 024 (FRMQQFEIM, CLEQQFEIM, CLDQQFEIM) calls on the host's classes:
// the lookup narrowing of the data base class and the stock document program (BSVEBOLL) making a new document
// from a received invoice's data.
using System;
using System.Data;

namespace SytaVan
{
    public partial class CLD__BASE
    {
        // The host narrows a lookup query to the agent's own records when the user is an agent with limits;
        // the host stand-in keeps no agents' limits, so the query stays as it is.
        public virtual void ZoomArtiAggWhereAgenteLimiti(string strDitta, ref string strQuery) { }
    }

    public partial class FRMVEBOLL
    {
        // The plug-ins' new document from a received invoice: ctlPar5 is "SOLNONEX_BF_NUOD;<tipork>;<anno>;<conto>;<xml name>;
        // <idSdi>;<aut.pag S/N>;<aut.save S/N>;<posting S/N>;<datdoc>;<dtcomiva>;<datreg>;<datpar>;<alfpar>;<numpar>;<numdocex>;
        // <serie>;<numero>;" and oParam the chosen supplier order lines (MOVORD). The document gets those lines, each linked to
        // its order line; with automatic save it is saved through CLEVEBOLL and the window closes, bPar1 telling the caller.
        // The stand-in posts no journal entry, so bPar2 stays False.
        bool NuovoDaFatturaRicevuta(CLE__CLDP p, out DataTable testa)
        {
            testa = null;
            var s = p.ctlPar5 as string;
            if (s == null || !s.StartsWith("SOLNONEX_BF_NUOD;")) return false;
            var a = s.Split(';');
            string tipork = a[1], serie = string.IsNullOrEmpty(a[16]) ? " " : a[16];
            int anno = CLN__STD.NTSCInt(a[2]), conto = CLN__STD.NTSCInt(a[3]), numero = CLN__STD.NTSCInt(a[17]);
            try
            {
            if (numero == 0) numero = oCleBoll.LegNuma(tipork, serie, anno);
            oCleBoll.ApriDoc(DittaCorrente, false, tipork, anno, serie, numero, ref dsBoll);
            grRighe.DataSource = dsBoll.Tables["CORPO"];
            grvRighe.PopulateColumns();
            testa = dsBoll.Tables["TESTMAG"];
            if (!oCleBoll.bNew)
            {
                oApp.MsgBoxErr("Il documento " + tipork + " " + anno + "/" + serie + "/" + numero + " esiste già.");
                return true;
            }
            var et = NuovaRiga(testa);
            et["codditt"] = DittaCorrente; et["tm_tipork"] = tipork; et["tm_anno"] = anno; et["tm_serie"] = serie; et["tm_numdoc"] = numero;
            et["tm_conto"] = conto; et["tm_datdoc"] = CLN__STD.NTSCDate(a[9]); et["tm_dtcomiva"] = CLN__STD.NTSCDate(a[10]);
            et["tm_datreg"] = CLN__STD.NTSCDate(a[11]); et["tm_datpar"] = CLN__STD.NTSCDate(a[12]); et["tm_alfpar"] = a[13];
            et["tm_numpar"] = CLN__STD.NTSCInt(a[14]);
            et["tm_numdocex"] = Convert.ChangeType(testa.Columns["tm_numdocex"].DataType == typeof(string) ? (object)a[15] : CLN__STD.NTSCInt(a[15]), testa.Columns["tm_numdocex"].DataType);
            var corpo = dsBoll.Tables["CORPO"];
            decimal tot = 0;
            int riga = 0;
            if (p.oParam is DataTable righe)
                foreach (DataRow mo in righe.Rows)
                {
                    var ec = NuovaRiga(corpo);
                    ec["codditt"] = DittaCorrente; ec["ec_tipork"] = tipork; ec["ec_anno"] = anno; ec["ec_serie"] = serie; ec["ec_numdoc"] = numero;
                    ec["ec_riga"] = ++riga;
                    foreach (var c in new[] { "codart", "descr", "quant", "prezzo", "codiva", "magaz", "commeca", "codcena" })
                        if (righe.Columns.Contains("mo_" + c) && corpo.Columns.Contains("ec_" + c)) ec["ec_" + c] = mo["mo_" + c];
                    decimal valore = righe.Columns.Contains("mo_valore") ? CLN__STD.NTSCDec(mo["mo_valore"]) : 0;
                    if (valore == 0) valore = Math.Round(CLN__STD.NTSCDec(mo["mo_quant"]) * CLN__STD.NTSCDec(mo["mo_prezzo"]), 2);
                    ec["ec_valore"] = valore;
                    tot += valore;
                    foreach (var c in new[] { "tipork|ortipo", "anno|oranno", "serie|orserie", "numord|ornum", "riga|orriga" })
                        if (righe.Columns.Contains("mo_" + c.Split('|')[0])) ec["ec_" + c.Split('|')[1]] = mo["mo_" + c.Split('|')[0]];
                    corpo.Rows.Add(ec);
                }
            et["tm_totdoc"] = tot;
            testa.Rows.Add(et);
            oCleBoll.bHasChanges = true;
            if (a[7] == "S" && oCleBoll.Salva(false)) p.bPar1 = true;
            }
            catch (Exception ex) { CLN__STD.GestError(ex, this, "", null, oApp.ErrorLogFile); }
            // Saved, or in batch mode where nobody can act on the window: it closes.
            if (p.bPar1 || oApp.Batch) Shown += (o, e) => BeginInvoke(new Action(Close));
            return true;
        }

        // A new row with the plain value of its type in every column (the tables' NOT NULL columns default so).
        static DataRow NuovaRiga(DataTable t)
        {
            var r = t.NewRow();
            foreach (DataColumn c in t.Columns)
                if (c.DataType == typeof(string)) r[c] = "";
                else if (c.DataType != typeof(DateTime) && c.DataType != typeof(byte[]) && c.DataType != typeof(Guid)) r[c] = Convert.ChangeType(0, c.DataType);
            return r;
        }
    }
}
