/*
 * Reads and writes rows of Fascicoli_Corpo, each of which links one document (a category code plus
 * a record key) to a fascicolo for a ditta. Every finder builds a parameterized SqlCommand from
 * the shared SELECT column list and hands it to Leggi, which turns the returned DataTable into a
 * CorpoFascicoli_Collection. Insert and Delete act on one row at once. The collection's Aggiorna
 * instead queues a delete of all the document's links followed by one insert per item, reusing
 * GetInsertCommand. Null property values and arguments are always sent as DBNull.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Collegamento di un documento (categoria + chiave del record) a un fascicolo: una riga della
    /// tabella Fascicoli_Corpo.
    /// </summary>
    public class CorpoFascicolo : Cls_Base
    {
        /// <summary>
        /// Every finder appends its WHERE clause to this text, so the trailing space is required.
        /// Leggi reads these five columns by name.
        /// </summary>
        private const string SELECT = "SELECT CodFascicolo, CodiceDitta, CodProspettiva, ChiaveProspettiva, DaFascicolazioneAutomatica FROM Fascicoli_Corpo ";

        public CorpoFascicolo(object senderPerGestore = null) : base(senderPerGestore)
        {
        }

        public int? CodFascicolo { get; set; }
        public string CodiceDitta { get; set; }

        /// <summary>
        /// Codice della categoria del documento (colonna CodProspettiva).
        /// </summary>
        public int? CodCategoria { get; set; }

        /// <summary>
        /// Chiave del documento nella categoria (IdCampo).
        /// </summary>
        public int? ChiaveProspettiva { get; set; }

        /// <summary>
        /// "S" se il collegamento è stato creato dalla fascicolazione automatica.
        /// </summary>
        public string DaFascicolazioneAutomatica { get; set; }

        /// <summary>
        /// I fascicoli a cui è collegato il documento.
        /// </summary>
        public static CorpoFascicoli_Collection GetByDocumento(int? codCategoria, int? idDocumento)
        {
            SqlCommand cmd = new SqlCommand(SELECT + "WHERE CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva ORDER BY CodFascicolo");
            // With SQL Server's default ANSI_NULLS setting, a comparison with NULL is never true.
            // A null category or key therefore returns an empty collection rather than the links
            // with missing values.
            cmd.Parameters.AddWithValue("@CodProspettiva", (object)codCategoria ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@ChiaveProspettiva", (object)idDocumento ?? DBNull.Value);
            return Leggi(cmd);
        }

        /// <summary>
        /// I documenti del fascicolo per la ditta.
        /// </summary>
        public static CorpoFascicoli_Collection GetByCodice(int? codFascicolo, string codiceDitta)
        {
            // Sorting by category and then key keeps a document's position in the fascicolo stable
            // between reads.
            SqlCommand cmd = new SqlCommand(SELECT + "WHERE CodFascicolo = @CodFascicolo AND CodiceDitta = @CodiceDitta ORDER BY CodProspettiva, ChiaveProspettiva");
            cmd.Parameters.AddWithValue("@CodFascicolo", (object)codFascicolo ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@CodiceDitta", (object)codiceDitta ?? DBNull.Value);
            return Leggi(cmd);
        }

        /// <summary>
        /// Il collegamento del documento al fascicolo, o null se non c'è.
        /// </summary>
        public static CorpoFascicolo GetByPkFascicolo(int codFascicolo, int? codCategoria, int? idDocumento)
        {
            SqlCommand cmd = new SqlCommand(SELECT + "WHERE CodFascicolo = @CodFascicolo AND CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva");
            cmd.Parameters.AddWithValue("@CodFascicolo", codFascicolo);
            cmd.Parameters.AddWithValue("@CodProspettiva", (object)codCategoria ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@ChiaveProspettiva", (object)idDocumento ?? DBNull.Value);
            CorpoFascicoli_Collection c = Leggi(cmd);
            // Only the first matching row is returned. No match gives null rather than an empty
            // object.
            return c.Count > 0 ? c[0] : null;
        }

        /// <summary>
        /// Come GetByPkFascicolo, ma senza collegamento restituisce un oggetto vuoto (CodFascicolo null).
        /// </summary>
        public static CorpoFascicolo GetByPk(int codFascicolo, int codCategoria, int idDocumento)
        {
            // The int arguments widen to int?. With no link, the fallback object has every
            // property null, so callers test CodFascicolo instead of testing for null.
            return GetByPkFascicolo(codFascicolo, codCategoria, idDocumento) ?? new CorpoFascicolo();
        }

        /// <summary>
        /// I collegamenti del fascicolo creati dalla fascicolazione automatica.
        /// </summary>
        public static CorpoFascicoli_Collection GetAutomaticiByCodiceFascicolo(int codFascicolo)
        {
            SqlCommand cmd = new SqlCommand(SELECT + "WHERE CodFascicolo = @CodFascicolo AND DaFascicolazioneAutomatica = 'S' ORDER BY CodProspettiva, ChiaveProspettiva");
            cmd.Parameters.AddWithValue("@CodFascicolo", codFascicolo);
            return Leggi(cmd);
        }

        /// <summary>
        /// I collegamenti automatici del fascicolo i cui documenti sono archiviati sulla registrazione
        /// di prima nota data (data e numero, ditta e azienda business in BUS_SalvataggioDoc).
        /// </summary>
        public static CorpoFascicoli_Collection GetAutomaticiDaPrimaNotaByCodiceFascicolo(int codFascicolo, string dataReg, string numReg, string codditt, string aziendaBusiness)
        {
            // EXISTS keeps an automatic link only when at least one BUS_SalvataggioDoc row matches
            // its category, key, ditta, business company, registration date and number. Several
            // matching rows still yield the link once.
            SqlCommand cmd = new SqlCommand(SELECT + "WHERE CodFascicolo = @CodFascicolo AND DaFascicolazioneAutomatica = 'S' AND EXISTS (SELECT 1 FROM BUS_SalvataggioDoc b"
                + " WHERE b.CodiceCategoria = Fascicoli_Corpo.CodProspettiva AND b.ChiaveRecordCategoria = Fascicoli_Corpo.ChiaveProspettiva"
                + " AND b.codditt = @codditt AND b.AziendaBusiness = @AziendaBusiness AND b.pn_datreg = @pn_datreg AND b.pn_numreg = @pn_numreg)"
                + " ORDER BY CodProspettiva, ChiaveProspettiva");
            DateTime data;
            int numero;
            cmd.Parameters.AddWithValue("@CodFascicolo", codFascicolo);
            cmd.Parameters.AddWithValue("@codditt", (object)codditt ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@AziendaBusiness", (object)aziendaBusiness ?? DBNull.Value);
            // DateTime.TryParse uses the current culture. Text it cannot parse becomes DBNull, and
            // then no row matches.
            cmd.Parameters.AddWithValue("@pn_datreg", DateTime.TryParse(dataReg, out data) ? (object)data : DBNull.Value);
            // For example, "42" is sent as 42, while "42a" or null is sent as DBNull and the query
            // returns nothing.
            cmd.Parameters.AddWithValue("@pn_numreg", int.TryParse(numReg, out numero) ? (object)numero : DBNull.Value);
            return Leggi(cmd);
        }

        public void Insert()
        {
            // The row is written at once and outside any batch. Aggiorna uses GetInsertCommand
            // instead so its inserts can be queued behind the delete.
            TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public void Delete()
        {
            // The filter leaves out CodiceDitta. Every row with this fascicolo, category and key
            // is removed, whatever ditta it carries.
            SqlCommand cmd = new SqlCommand("DELETE FROM Fascicoli_Corpo WHERE CodFascicolo = @CodFascicolo AND CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva");
            cmd.Parameters.AddWithValue("@CodFascicolo", (object)CodFascicolo ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@CodProspettiva", (object)CodCategoria ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@ChiaveProspettiva", (object)ChiaveProspettiva ?? DBNull.Value);
            TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// This only builds the command and does not execute it. That lets Aggiorna add it to a
        /// command collection.
        /// </summary>
        internal SqlCommand GetInsertCommand()
        {
            SqlCommand cmd = new SqlCommand("INSERT INTO Fascicoli_Corpo (CodFascicolo, CodiceDitta, CodProspettiva, ChiaveProspettiva, DaFascicolazioneAutomatica) VALUES (@CodFascicolo, @CodiceDitta, @CodProspettiva, @ChiaveProspettiva, @DaFascicolazioneAutomatica)");
            cmd.Parameters.AddWithValue("@CodFascicolo", (object)CodFascicolo ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@CodiceDitta", (object)CodiceDitta ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@CodProspettiva", (object)CodCategoria ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@ChiaveProspettiva", (object)ChiaveProspettiva ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@DaFascicolazioneAutomatica", (object)DaFascicolazioneAutomatica ?? DBNull.Value);
            return cmd;
        }

        private static CorpoFascicoli_Collection Leggi(SqlCommand cmd)
        {
            CorpoFascicoli_Collection c = new CorpoFascicoli_Collection();
            DataTable dt = TnetSql.ExecuteReader(cmd);
            // A null table from TnetSql.ExecuteReader yields an empty collection, so callers can
            // count or iterate without a null check.
            if (dt == null)
                return c;
            foreach (DataRow r in dt.Rows)
            {
                // The object initializer runs the default constructor, so the sender is null. The
                // CodProspettiva column is loaded into CodCategoria.
                c.Add(new CorpoFascicolo
                {
                    CodFascicolo = r["CodFascicolo"] == DBNull.Value ? (int?)null : Convert.ToInt32(r["CodFascicolo"]),
                    CodiceDitta = r["CodiceDitta"] == DBNull.Value ? null : r["CodiceDitta"].ToString(),
                    CodCategoria = r["CodProspettiva"] == DBNull.Value ? (int?)null : Convert.ToInt32(r["CodProspettiva"]),
                    ChiaveProspettiva = r["ChiaveProspettiva"] == DBNull.Value ? (int?)null : Convert.ToInt32(r["ChiaveProspettiva"]),
                    DaFascicolazioneAutomatica = r["DaFascicolazioneAutomatica"] == DBNull.Value ? null : r["DaFascicolazioneAutomatica"].ToString(),
                });
            }
            return c;
        }
    }

    /// <summary>
    /// I fascicoli di un documento.
    /// </summary>
    public class CorpoFascicoli_Collection : List<CorpoFascicolo>
    {
        /// <summary>
        /// Riscrive i collegamenti del documento ai fascicoli con quelli della lista, in una sola
        /// transazione (i collegamenti che non sono più nella lista vengono tolti).
        /// </summary>
        public bool Aggiorna(int idCategoria, int idDocumento)
        {
            try
            {
                TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                // This removes the document's links to every fascicolo and every ditta. It is
                // queued first so the inserts that follow are not deleted and existing links are
                // not duplicated.
                SqlCommand del = new SqlCommand("DELETE FROM Fascicoli_Corpo WHERE CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva");
                del.Parameters.AddWithValue("@CodProspettiva", idCategoria);
                del.Parameters.AddWithValue("@ChiaveProspettiva", idDocumento);
                coll.AddCommand(del);
                // With an empty list only the delete runs, so the document ends up with no links
                // at all.
                foreach (CorpoFascicolo f in this)
                {
                    // The caller's objects are overwritten in place. An item with CodCategoria 5,
                    // saved with idCategoria 7, comes back holding 7.
                    f.CodCategoria = idCategoria;
                    f.ChiaveProspettiva = idDocumento;
                    // A null or empty ditta is filled from ClsFramework.CodiceDitta before the
                    // insert is built, and that value stays on the item.
                    if (string.IsNullOrEmpty(f.CodiceDitta))
                        f.CodiceDitta = ClsFramework.CodiceDitta;
                    coll.AddCommand(f.GetInsertCommand());
                }
                // The delete and every insert go to ExecuteTransaction together as one queued
                // collection.
                TnetSql.ExecuteTransaction(coll);
                return true;
            }
            catch (Exception ex)
            {
                // The exception text is passed to ClsException.GestException and not rethrown. The
                // caller learns of the failure only through the false result.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Aggiorna");
                return false;
            }
        }
    }
}
