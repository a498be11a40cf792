using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Dati di un messaggio di posta da archiviare. Le proprietà pubbliche di tipo testo o data
    /// sono i campi che la mappatura (Outlook_Mappatura_Dettaglio.CampoOutlook) collega ai campi
    /// della categoria, per nome.
    /// </summary>
    public class ClsOutlook
    {
        public string IdMsgOutlook { get; set; }
        public DateTime Data { get; set; }
        public string Mittente { get; set; }
        public string Destinatario { get; set; }
        public string Oggetto { get; set; }
        public string Testo { get; set; }

        /// <summary>
        /// "INGRESSO" o "USCITA".
        /// </summary>
        public string Tipo { get; set; }

        /// <summary>
        /// Tipo di ricevuta PEC (intestazione X-Ricevuta), vuoto per un messaggio normale.
        /// </summary>
        public string X_Ricevuta { get; set; }

        /// <summary>
        /// Message-ID del messaggio a cui la ricevuta si riferisce (intestazione X-Riferimento-Message-ID).
        /// </summary>
        public string X_Riferimento_Message_ID { get; set; }

        private static IEnumerable<PropertyInfo> Proprieta()
        {
            return typeof(ClsOutlook).GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.PropertyType == typeof(string) || p.PropertyType == typeof(DateTime));
        }

        private static PropertyInfo Trova(string nome)
        {
            return Proprieta().FirstOrDefault(p => string.Equals(p.Name, (nome ?? "").Trim(), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// I nomi dei campi del messaggio che si possono mappare.
        /// </summary>
        public List<string> GetProperties()
        {
            return Proprieta().Select(p => p.Name).ToList();
        }

        /// <summary>
        /// Il valore del campo come testo (le date come data e ora correnti della cultura), vuoto
        /// se il campo non esiste o non è valorizzato.
        /// </summary>
        public string GetPropertyValue(string nomeProprieta)
        {
            PropertyInfo p = Trova(nomeProprieta);
            if (p == null)
                return string.Empty;
            object v = p.GetValue(this, null);
            if (v == null)
                return string.Empty;
            if (v is DateTime)
                return ((DateTime)v).ToString(CultureInfo.CurrentCulture);
            return v.ToString();
        }

        /// <summary>
        /// true se il campo è una data.
        /// </summary>
        public bool IsPropertyDataType(string nomeProprieta)
        {
            PropertyInfo p = Trova(nomeProprieta);
            return p != null && p.PropertyType == typeof(DateTime);
        }
    }
}
