/*
 * Holds one error record: a DateTime and two strings, each exposed through a get/set property over
 * a private field with no checks, so nulls and the default DateTime pass through unchanged.
 */
using System;


namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class ClsErrore
    {
        private DateTime data;

        public DateTime Data
        {
            get { return data; }
            set { data = value; }
        }
        private string descrizione;

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        private string chiamante;

        public string Chiamante
        {
            get { return chiamante; }
            set { chiamante = value; }
        }
    }
}
