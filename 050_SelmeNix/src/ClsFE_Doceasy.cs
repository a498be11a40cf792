/*
 * Reads and writes the DocEasy alignment tables through TnetSql, using parameterised SqlCommands.
 * Every method returns true on success, or false after catching an exception, and reports the
 * error through a ref string. Most methods overwrite that string with the full exception text,
 * while InsertLog and LeggiDocumenti append to it. LeggiIdLog gives the id of a new run, the
 * deletes empty the working copy and the per-document log, and the inserts fill them. The readers
 * return the working copy by date range and look up the console's invoice record either by number
 * and date or by id.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace SelmeNix
{
    /// <summary>
    /// The tables of the DocEasy state alignment (doceasy.DocEasy_AllineamentoRecord): the run log
    /// FE_Allineamento_Elab_Log (one id per run), the working copy of the DocEasy documents
    /// FE_Allineamento_Documenti, the per-document log FE_Allineamento_Log, and the reading of the
    /// invoice data of the console (FE_Consolle). Their DDL is FE_Allineamento.sql beside this file.
    /// </summary>
    public static class ClsFE_Doceasy
    {
        /// <summary>Platform code of the documents read from DocEasy.</summary>
        public const string PIATTAFORMA_DOCEASY = "DE";

        /// <summary>The id of a new run: one more than the highest id logged.</summary>
        public static bool LeggiIdLog(ref int iIdLog, ref string sNote)
        {
            try
            {
                // MAX over an empty table is NULL, and the check accepts it as either DBNull or
                // null; in that case numbering starts at 1. Otherwise the id is one more than the
                // highest, so a highest id of 41 gives 42.
                object max = TnetSql.ExecuteScalar(new SqlCommand("SELECT MAX(IdElaborazione) FROM FE_Allineamento_Elab_Log"));
                iIdLog = (max == null || max == DBNull.Value) ? 1 : Convert.ToInt32(max) + 1;
                return true;
            }
            catch (Exception ex)
            {
                sNote = ex.ToString();
                return false;
            }
        }

        public static bool InsertLog(int iIdLog, string messaggio, DateTime data, ref string err)
        {
            try
            {
                // IdElaborazione takes the id from LeggiIdLog, which all the messages of one run
                // share.
                SqlCommand cmd = new SqlCommand("INSERT INTO FE_Allineamento_Elab_Log (IdElaborazione, DataLog, Messaggio) VALUES (@Id, @Data, @Messaggio)");
                cmd.Parameters.AddWithValue("@Id", iIdLog);
                cmd.Parameters.AddWithValue("@Data", data);
                cmd.Parameters.AddWithValue("@Messaggio", (object)messaggio ?? DBNull.Value);
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                // Appends only the message and a line break, so repeated failures collect line by
                // line.
                err = err + ex.Message + Environment.NewLine;
                return false;
            }
        }

        public static bool DeleteLogDocumenti(ref string sNote)
        {
            // There is no WHERE clause, so every row of the per-document log is deleted.
            return Esegui(new SqlCommand("DELETE FROM FE_Allineamento_Log"), ref sNote);
        }

        public static bool DeleteDocumenti(ref string sNote)
        {
            // Likewise empties the whole working copy of documents.
            return Esegui(new SqlCommand("DELETE FROM FE_Allineamento_Documenti"), ref sNote);
        }

        public static bool InsertDocumenti(int idDocEasy, string numeroDocumento, DateTime dataDocumento, string statoFattura, string ultimoMessaggio, ref string sNote)
        {
            // Piattaforma is always PIATTAFORMA_DOCEASY, and null strings become DBNull so the
            // column is written as NULL. Only the execution, in Esegui, runs inside a try.
            SqlCommand cmd = new SqlCommand("INSERT INTO FE_Allineamento_Documenti (IdDocEasy, NumeroDocumento, DataDocumento, StatoFattura, UltimoMessaggio, Piattaforma) VALUES (@Id, @Numero, @Data, @Stato, @Messaggio, @Piattaforma)");
            cmd.Parameters.AddWithValue("@Id", idDocEasy);
            cmd.Parameters.AddWithValue("@Numero", (object)numeroDocumento ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@Data", dataDocumento);
            cmd.Parameters.AddWithValue("@Stato", (object)statoFattura ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@Messaggio", (object)ultimoMessaggio ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@Piattaforma", PIATTAFORMA_DOCEASY);
            return Esegui(cmd, ref sNote);
        }

        /// <summary>
        /// The DocEasy documents of the working copy dated in the range (an open end is not limited),
        /// ordered by number, date and platform so that repeats of one invoice come together.
        /// </summary>
        public static bool LeggiDocumenti(DateTime? dataInizio, DateTime? dataFine, ref DataTable dati, ref string err)
        {
            try
            {
                SqlCommand cmd = new SqlCommand("SELECT IdDocEasy, NumeroDocumento, DataDocumento, StatoFattura, UltimoMessaggio, Piattaforma FROM FE_Allineamento_Documenti " +
                    "WHERE (@Dal IS NULL OR DataDocumento >= @Dal) AND (@Al IS NULL OR DataDocumento <= @Al) ORDER BY NumeroDocumento, DataDocumento, Piattaforma");
                // Typed explicitly as DateTime because a DBNull value carries no type of its own.
                // A null bound leaves that end of the range open, while a bound that is given is
                // inclusive.
                cmd.Parameters.Add("@Dal", SqlDbType.DateTime).Value = (object)dataInizio ?? DBNull.Value;
                cmd.Parameters.Add("@Al", SqlDbType.DateTime).Value = (object)dataFine ?? DBNull.Value;
                dati = TnetSql.ExecuteReader(cmd);
                return true;
            }
            catch (Exception ex)
            {
                // Appends the full exception text, without a line break.
                err = err + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// The console record of the company's invoice with that number and date: its id, and whether
        /// there is one.
        /// </summary>
        public static bool LeggiFatturaDatiGeneraliBusiness(string codiceDitta, string numeroDocumento, DateTime dataDocumento, ref int idRecord, ref bool bIsDocFE, ref string sNote)
        {
            try
            {
                // The date is matched as a whole day, from its midnight up to the next, so a
                // DocData at any time of that day is found. ORDER BY ID_Record makes the first row
                // the one with the lowest id when several match.
                SqlCommand cmd = new SqlCommand("SELECT ID_Record FROM FE_Consolle WHERE CodiceDitta = @Ditta AND DocNum = @Numero AND DocData >= @Giorno AND DocData < @GiornoDopo ORDER BY ID_Record");
                cmd.Parameters.AddWithValue("@Ditta", (object)codiceDitta ?? DBNull.Value);
                cmd.Parameters.AddWithValue("@Numero", (object)numeroDocumento ?? DBNull.Value);
                cmd.Parameters.AddWithValue("@Giorno", dataDocumento.Date);
                cmd.Parameters.AddWithValue("@GiornoDopo", dataDocumento.Date.AddDays(1));
                DataTable dt = TnetSql.ExecuteReader(cmd);
                // When no row is found, bIsDocFE is false and idRecord is 0; otherwise idRecord is
                // the first row's ID_Record.
                bIsDocFE = dt != null && dt.Rows.Count > 0;
                idRecord = bIsDocFE ? Convert.ToInt32(dt.Rows[0]["ID_Record"]) : 0;
                return true;
            }
            catch (Exception ex)
            {
                sNote = ex.ToString();
                return false;
            }
        }

        /// <summary>Number and date of the console record, and whether it exists.</summary>
        public static bool LeggiFatturaDatiGeneraliBusiness(int idRecord, ref string numeroDocumento, ref DateTime? dataDocumento, ref bool bIsDocFE, ref string sNote)
        {
            try
            {
                SqlCommand cmd = new SqlCommand("SELECT DocNum, DocData FROM FE_Consolle WHERE ID_Record = @Id");
                cmd.Parameters.AddWithValue("@Id", idRecord);
                DataTable dt = TnetSql.ExecuteReader(cmd);
                bIsDocFE = dt != null && dt.Rows.Count > 0;
                if (bIsDocFE)
                {
                    // When no record exists, the ref values stay as the caller passed them. A NULL
                    // DocNum or DocData is returned as null.
                    numeroDocumento = dt.Rows[0].IsNull("DocNum") ? null : Convert.ToString(dt.Rows[0]["DocNum"]);
                    dataDocumento = dt.Rows[0].IsNull("DocData") ? (DateTime?)null : Convert.ToDateTime(dt.Rows[0]["DocData"]);
                }
                return true;
            }
            catch (Exception ex)
            {
                sNote = ex.ToString();
                return false;
            }
        }

        public static bool InsertLogDocumenti(int idBusinessFile, int idDocEasy, string numeroDocumento, DateTime dataDocumento, int codiceCategoria, int chiaveRecordCategoria, string piattaforma, string log, ref string err)
        {
            // Each argument is written as given, with only the strings that may be null mapped to
            // DBNull. Errors reach err through Esegui, which replaces its contents.
            SqlCommand cmd = new SqlCommand("INSERT INTO FE_Allineamento_Log (IdBusinessFile, IdDocEasy, NumeroDocumento, DataDocumento, CodiceCategoria, ChiaveRecordCategoria, Piattaforma, Log) " +
                "VALUES (@IdBF, @IdDE, @Numero, @Data, @Categoria, @Chiave, @Piattaforma, @Log)");
            cmd.Parameters.AddWithValue("@IdBF", idBusinessFile);
            cmd.Parameters.AddWithValue("@IdDE", idDocEasy);
            cmd.Parameters.AddWithValue("@Numero", (object)numeroDocumento ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@Data", dataDocumento);
            cmd.Parameters.AddWithValue("@Categoria", codiceCategoria);
            cmd.Parameters.AddWithValue("@Chiave", chiaveRecordCategoria);
            cmd.Parameters.AddWithValue("@Piattaforma", (object)piattaforma ?? DBNull.Value);
            cmd.Parameters.AddWithValue("@Log", (object)log ?? DBNull.Value);
            return Esegui(cmd, ref err);
        }

        private static bool Esegui(SqlCommand cmd, ref string sNote)
        {
            try
            {
                // Shared by the deletes and inserts. On failure sNote is overwritten with the full
                // exception text, so any earlier note is lost.
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                sNote = ex.ToString();
                return false;
            }
        }
    }
}
