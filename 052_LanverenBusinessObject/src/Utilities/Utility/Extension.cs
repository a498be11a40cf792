using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class Extension
    {

        /// <summary>
        /// Restituisce l'eventuale descrizione di errore, se presente, con CrLF
        /// </summary>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static string GetDescrizioneErrore(this List<ClsErrore> errore)
        {
            // A null or empty list gives an empty string. Each description ends with a newline, so
            // two errors "A" and "B" give "A\r\nB\r\n" on Windows.
            string sDescrizione = "";
            if (errore != null)
            {
                foreach (ClsErrore err in errore)
                {
                    sDescrizione = sDescrizione + err.Descrizione + System.Environment.NewLine;
                }
            }

            return sDescrizione;
        }

        /// <summary>
        /// Data nel formato di TnetConvert.ToDataString (vuota se null).
        /// </summary>
        public static string ToDataString(this System.DateTime? data)
        {
            return TnetConvert.ToDataString(data);
        }

        /// <summary>
        /// Testo convertito in data con TnetConvert.ToDatetimeOrNull (null se non è una data).
        /// </summary>
        public static System.DateTime? ToDatetimeOrNull(this string data)
        {
            return TnetConvert.ToDatetimeOrNull(data);
        }

        /// <summary>
        /// Testo dell'attributo Description del valore (il nome del valore se non ne ha).
        /// </summary>
        public static string GetDescription(this System.Enum valore)
        {
            System.Reflection.FieldInfo campo = valore.GetType().GetField(valore.ToString());
            System.ComponentModel.DescriptionAttribute attr = campo == null ? null
                : (System.ComponentModel.DescriptionAttribute)System.Attribute.GetCustomAttribute(campo, typeof(System.ComponentModel.DescriptionAttribute));
            return attr == null ? valore.ToString() : attr.Description;
        }

    }
}
