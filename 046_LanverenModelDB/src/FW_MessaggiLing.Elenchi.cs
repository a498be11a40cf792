/*
 * Builds the read queries for translated messages, and each one passes its SQL to
 * GetBySerialization, which wraps it in FOR XML and turns the rows into FW_MessaggiLing objects.
 * Most queries pick a message's text by falling back from the personalised text, to the language's
 * own text, to the base text in FW_Messaggi. Only GetById_Lingua does anything with the result
 * afterwards: it returns a blank entity holding the keys when exactly one row is not found.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public partial class FW_MessaggiLing
    {
        /// <summary>
        /// The always-true join pairs every message with every language, so the result has one row
        /// per message and language, each with its fallback text; codMsg carries the message id as
        /// a string.
        /// </summary>
        public static List<FW_MessaggiLing> GetListaPerApplication()
        {
            var sql = @"SELECT cast(m.IdMessaggio AS VARCHAR(36)) AS codMsg, l.CodLingua,
	                isnull(isnull(ml.TestoPers, ml.Testo), m.Testo) AS Testo
                FROM FW_Messaggi m
                INNER JOIN FW_Lingue l ON 1 = 1
                LEFT OUTER JOIN FW_MessaggiLing ml ON m.IdMessaggio = ml.IdMessaggio
	                AND l.CodLingua = ml.CodLingua";
            return GetBySerialization(sql);
        }

        public static List<FW_MessaggiLing> GetListaPerDataAnnotation(string containerType_FullName)
        {
            var cmd = new SqlCommand(@"select m.Livello1 + '.' + m.Livello2 Livelli1e2, m.Livello3, isnull(isnull(ml.TestoPers, ml.Testo), m.Testo) Testo
                    from FW_Messaggi m
                        left outer join FW_Lingue l on l.Sigla = @Sigla
                        left outer join FW_MessaggiLing ml on m.IdMessaggio = ml.IdMessaggio and l.CodLingua = ml.CodLingua
                where m.Livello1 + '.' + m.Livello2 = @ContainerType ");
            // The language is matched on Sigla against the name of the current thread culture.
            // When no language row matches, the left joins leave ml null, so Testo falls back to
            // the base text.
            cmd.Parameters.AddWithValue("@Sigla", System.Threading.Thread.CurrentThread.CurrentCulture.ToString());
            // A null argument is sent as an empty string. The filter compares this value with
            // Livello1 + '.' + Livello2, so Livello1 'A' with Livello2 'B' matches 'A.B'.
            cmd.Parameters.AddWithValue("@ContainerType", (object)containerType_FullName ?? string.Empty);
            return GetBySerialization(cmd);
        }
        
        public static List<FW_MessaggiLing> GetElencoByLingua(Int16 codiceLingua)
        {
            // Returns only the stored translation rows for one language code, with no fallback to
            // the base text.
            return GetBySerialization(string.Format("SELECT * FROM FW_MessaggiLing where CodLingua = {0}"
                , codiceLingua));
        }

        
        public static FW_MessaggiLing GetById_Lingua(Int16 codiceLingua, Guid idMessaggio)
        {
            var res = GetBySerialization(string.Format("SELECT * FROM FW_MessaggiLing where CodLingua = {0} and IdMessaggio = '{1}'"
                            , codiceLingua, idMessaggio));
            // Zero rows or more than one both give a fresh entity carrying the two keys; the
            // constructor leaves IsNew true, so a later Save inserts rather than updates.
            if (res.Count == 1)
            {
                return res[0];
            }
            else
            {
                return new FW_MessaggiLing { CodLingua = codiceLingua, IdMessaggio = idMessaggio };
            }
        }

        public static List<FW_MessaggiLing> GetMessaggi(Int16 codLingua)
        {
            // Lists every base message with its levels and its base text as TestoIta, plus the
            // chosen language's text falling back to the base text. TestoPers is returned as its
            // own column and takes no part in the fallback. CodLingua comes from FW_Lingue, so it
            // is null if that code has no row there.
            return GetBySerialization(
                string.Format(@"Select FW_Messaggi.IdMessaggio
                                        , FW_Messaggi.Livello1
                                        , FW_Messaggi.Livello2
                                        , FW_Messaggi.Livello3
                                        , FW_Messaggi.Tipo
                                        , FW_Messaggi.NomeProp
                                        , FW_Messaggi.Testo as TestoIta
                                        , FW_Lingue.CodLingua
                                        , isnull(FW_MessaggiLing.Testo, FW_Messaggi.Testo) as Testo
                                        , FW_MessaggiLing.TestoPers
                                    FROM FW_Messaggi
                                    LEFT JOIN FW_MessaggiLing ON FW_Messaggi.IdMessaggio = FW_MessaggiLing.IdMessaggio 
                                        AND FW_MessaggiLing.CodLingua = {0}
                                    LEFT JOIN FW_Lingue ON FW_Lingue.CodLingua = {0}
                                    ORDER BY Livello1
                                        , Livello2
                                        , Livello3
                                        , Tipo
                                        , FW_Messaggi.Testo"
                , codLingua));
        }




    }
}
