using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Testi dei messaggi identificati da enumErrore. Il numero del membro è FW_Messaggi.IdProgr; il
    /// testo è quello della lingua dell'utente (personalizzato, tradotto o base, in quest'ordine).
    /// Gli argomenti sostituiscono i segnaposto {0}, {1}... del testo.
    /// </summary>
    public static class clsErrori
    {
        private static Dictionary<int, string> _testi;
        private static short _linguaCaricata = -1;
        private static readonly object _lock = new object();

        public static string GetErrorDescription(enumErrore codice, params object[] args)
        {
            string testo = GetTesto((int)codice);
            if (testo == null)
            {
                // Without a stored text the member name is shown, followed by the arguments.
                testo = codice.ToString();
                if (args != null && args.Length > 0)
                    testo += " " + string.Join(" ", Array.ConvertAll(args, a => Convert.ToString(a)));
                return testo;
            }
            if (args == null || args.Length == 0)
                return testo;
            try
            {
                return string.Format(testo, args);
            }
            catch (FormatException)
            {
                return testo + " " + string.Join(" ", Array.ConvertAll(args, a => Convert.ToString(a)));
            }
        }

        public static string GetErrorDescription(int codice, params object[] args)
        {
            return GetErrorDescription((enumErrore)codice, args);
        }

        /// <summary>
        /// Svuota i testi letti, che vengono riletti alla prossima richiesta.
        /// </summary>
        public static void Reset()
        {
            lock (_lock)
            {
                _testi = null;
            }
        }

        private static string GetTesto(int idProgr)
        {
            lock (_lock)
            {
                if (_testi == null || _linguaCaricata != ClsFramework.CodiceLingua)
                {
                    Dictionary<int, string> letti = CaricaTesti(ClsFramework.CodiceLingua);
                    if (letti == null)
                        return null;
                    _testi = letti;
                    _linguaCaricata = ClsFramework.CodiceLingua;
                }
                string testo;
                return _testi.TryGetValue(idProgr, out testo) ? testo : null;
            }
        }

        private static Dictionary<int, string> CaricaTesti(short codLingua)
        {
            Dictionary<int, string> testi = new Dictionary<int, string>();
            try
            {
                SqlCommand cmd = new SqlCommand(@"SELECT m.IdProgr, isnull(isnull(ml.TestoPers, ml.Testo), m.Testo) AS Testo
                    FROM FW_Messaggi m
                    LEFT OUTER JOIN FW_MessaggiLing ml ON m.IdMessaggio = ml.IdMessaggio AND ml.CodLingua = @CodLingua
                    WHERE m.IdProgr IS NOT NULL");
                cmd.Parameters.AddWithValue("@CodLingua", codLingua);
                DataTable dt = TnetSql.ExecuteReader(cmd);
                if (dt == null)
                    return null;
                {
                    foreach (DataRow r in dt.Rows)
                    {
                        if (r["IdProgr"] != DBNull.Value && r["Testo"] != DBNull.Value)
                            testi[Convert.ToInt32(r["IdProgr"])] = r["Testo"].ToString();
                    }
                }
            }
            catch
            {
                // No database yet (for example before the connection is set): the names are used
                // and the texts are read again at the next request.
                return null;
            }
            return testi;
        }
    }
}
