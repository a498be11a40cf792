/*
 * Reads warehouse document data from the business company's database for a document keyed by
 * company, type, year, series and number, plus two lookups keyed by test number and by ledger
 * registration. Each public method first resolves the business company through AziendaBusiness and
 * stops with that error when none is set. It then queries either through Leggi with parameterised
 * SQL or through the model helpers movmag and testmag.GetByPk. Every method answers with a bool
 * and fills its results and msgErrore through ref or out parameters. The methods share no instance
 * fields, so calls can come in any order.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Testate dei documenti di magazzino del gestionale (tabella testmag dell'azienda business della ditta),
    /// lette con la chiave letta da barcode (ditta, tipo, anno, serie, numero).
    /// </summary>
    public class ClsTestmag : Cls_Base
    {
        /// <summary>
        /// Shared failure text for every lookup that comes back empty. The caller sees the same
        /// message whether the row, one of its columns or the whole table is absent.
        /// </summary>
        private const string MSG_NON_TROVATO = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";

        public ClsTestmag() { }
        public ClsTestmag(object sender) : base(sender) { }

        /// <summary>
        /// Returns false when ClsFramework.AziendaBusiness is null or empty, with a message naming
        /// ClsFramework.CodiceDitta. msgErrore is cleared first, so a success never carries text
        /// left from an earlier call.
        /// </summary>
        private static bool AziendaBusiness(out string aziendaBusiness, out string msgErrore)
        {
            msgErrore = string.Empty;
            aziendaBusiness = ClsFramework.AziendaBusiness;
            if (string.IsNullOrEmpty(aziendaBusiness))
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            return true;
        }

        private static DataTable Leggi(string aziendaBusiness, string sql, params object[] nomiValori)
        {
            SqlCommand cmd = new SqlCommand(sql);
            for (int i = 0; i + 1 < nomiValori.Length; i += 2)
                cmd.Parameters.AddWithValue((string)nomiValori[i], nomiValori[i + 1] ?? DBNull.Value);
            return TnetSql.ExecuteReaderBus(cmd, aziendaBusiness);
        }

        /// <summary>Data e numero della registrazione di prima nota del documento (tm_datregef, tm_numregef).</summary>
        public bool DocMag_RiferimentiPN(string codditt, string tipork, int anno, string serie, int numero, ref int numeroReg, ref DateTime dataReg, ref string msgErrore)
        {
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            DataTable dt = Leggi(aziendaBusiness, "SELECT tm_numregef, tm_datregef FROM testmag WHERE codditt = @codditt AND tm_tipork = @tipork AND tm_anno = @anno AND tm_serie = @serie AND tm_numdoc = @numero",
                "@codditt", codditt, "@tipork", tipork, "@anno", anno, "@serie", serie, "@numero", numero);
            // Both registration columns must hold a value. A document whose header exists but
            // whose ledger fields are null is reported as not found, and numeroReg and dataReg
            // keep whatever the caller passed in.
            if (dt == null || dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value || dt.Rows[0][1] == DBNull.Value)
            {
                msgErrore = MSG_NON_TROVATO;
                return false;
            }
            numeroReg = Convert.ToInt32(dt.Rows[0][0]);
            dataReg = Convert.ToDateTime(dt.Rows[0][1]);
            return true;
        }

        /// <summary>Articoli (distinct) delle righe del documento.</summary>
        public bool DocMag_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dt, ref string msgErrore)
        {
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            // The movmag helper does the distinct read, and Righe turns its result into the bool
            // answer.
            return Righe(Lanveren.Model.DB.movmag.GetDistinctArticoli(codditt, tipork, anno, serie, numero, aziendaBusiness), ref dt, ref msgErrore);
        }

        /// <summary>Commesse (distinct) delle righe del documento.</summary>
        public bool DocMag_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dt, ref string msgErrore)
        {
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            return Righe(Lanveren.Model.DB.movmag.GetDistinctCommesse(codditt, tipork, anno, serie, numero, aziendaBusiness), ref dt, ref msgErrore);
        }

        /// <summary>Centri di costo (distinct) delle righe del documento.</summary>
        public bool DocMag_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dt, ref string msgErrore)
        {
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            return Righe(Lanveren.Model.DB.movmag.GetDistinctCentri(codditt, tipork, anno, serie, numero, aziendaBusiness), ref dt, ref msgErrore);
        }

        /// <summary>
        /// Shared tail of the three distinct lookups. A null table fails with MSG_NON_TROVATO and
        /// leaves the caller's dt untouched. Any non-null table replaces dt and returns true, even
        /// one with zero rows.
        /// </summary>
        private static bool Righe(DataTable letta, ref DataTable dt, ref string msgErrore)
        {
            if (letta == null)
            {
                msgErrore = MSG_NON_TROVATO;
                return false;
            }
            dt = letta;
            return true;
        }

        /// <summary>Conto cliente/fornitore del documento (tm_conto).</summary>
        public bool DocMag_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int conto, out string msgErrore)
        {
            // conto is zeroed first, so it holds a defined value on every return path as an out
            // parameter requires.
            conto = 0;
            Lanveren.Model.DB.testmag testata = Testata(codditt, tipork, anno, serie, numero, out msgErrore);
            if (testata == null) return false;
            // A header without an account counts as not found, rather than handing back 0 as a
            // valid account.
            if (testata.tm_conto == null)
            {
                msgErrore = MSG_NON_TROVATO;
                return false;
            }
            conto = (int)testata.tm_conto;
            return true;
        }

        /// <summary>Destinazione diversa del documento (tm_coddest, 0 se non indicata).</summary>
        public bool DocMag_Destinazione(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int codDest, out string msgErrore)
        {
            codDest = 0;
            Lanveren.Model.DB.testmag testata = Testata(codditt, tipork, anno, serie, numero, out msgErrore);
            if (testata == null) return false;
            // Unlike the account, a missing destination is a success: null becomes 0.
            codDest = testata.tm_coddest ?? 0;
            return true;
        }

        /// <summary>
        /// Shared header load for the two single-field lookups. It returns null in two cases, no
        /// business company (message from AziendaBusiness) or no header for the key
        /// (MSG_NON_TROVATO). Callers therefore only have to test for null.
        /// </summary>
        private static Lanveren.Model.DB.testmag Testata(string codditt, string tipork, int anno, string serie, int numero, out string msgErrore)
        {
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return null;
            Lanveren.Model.DB.testmag testata = Lanveren.Model.DB.testmag.GetByPk(codditt, tipork, anno, serie, numero, aziendaBusiness);
            if (testata == null)
                msgErrore = MSG_NON_TROVATO;
            return testata;
        }

        /// <summary>Il collaudo (tabella collaudi) dato anno e progressivo.</summary>
        public bool DocMag_Collaudi(string codditt, int annoColl, int numeroColl, out DataTable dt, out string msgErrore)
        {
            // dt starts as an empty table, so the caller receives a usable object even on the
            // failure paths.
            dt = new DataTable();
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            DataTable letta = Leggi(aziendaBusiness, "SELECT * FROM collaudi WHERE codditt = @codditt AND ce_annocoll = @anno AND ce_progrcoll = @numero",
                "@codditt", codditt, "@anno", annoColl, "@numero", numeroColl);
            // Here zero rows is a failure, unlike the distinct lookups, where an empty table
            // counts as success.
            if (letta == null || letta.Rows.Count == 0)
            {
                msgErrore = MSG_NON_TROVATO;
                return false;
            }
            dt = letta;
            return true;
        }

        /// <summary>I documenti di magazzino (tipo, anno, serie, numero) contabilizzati nella registrazione di prima nota data.</summary>
        public bool PrimaNota_GetDocumentiDiMagazzino(string codditt, DateTime dataReg, int numReg, out DataTable dtDocMag, out string msgErrore)
        {
            // A registration that no document points to yields an empty table and true; only a
            // null result is an error.
            dtDocMag = new DataTable();
            string aziendaBusiness;
            if (!AziendaBusiness(out aziendaBusiness, out msgErrore)) return false;
            DataTable letta = Leggi(aziendaBusiness, "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc FROM testmag WHERE codditt = @codditt AND tm_datregef = @datreg AND tm_numregef = @numreg",
                "@codditt", codditt, "@datreg", dataReg, "@numreg", numReg);
            if (letta == null)
            {
                msgErrore = MSG_NON_TROVATO;
                return false;
            }
            dtDocMag = letta;
            return true;
        }
    }
}
