/*
 * Holds one module's registry data as plain settable properties: a string code, an enum id, a
 * description, a row count for it and two flags. It implements the dispose pattern, but disposal
 * only sets a flag and releases nothing.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAnagModulo : IDisposable
    {
        #region CAMPI

        private string codModulo;
        private ClsStrutture.enumModuli idModulo;
        private string descrizione;
        private int numRigheDes;
        /// <summary>
        /// Both flags start true, so a new instance counts as visible and activatable until a
        /// caller sets otherwise.
        /// </summary>
        private bool bVisibile = true;
        private bool bAttivazionePc = true;


        #endregion

        #region		costruttori e distruttori      

        public ClsAnagModulo() {}

        #region	properties

        public string CodModulo
        {
            get { return codModulo; }
            set { codModulo = value; }
        }
        public ClsStrutture.enumModuli IdModulo
        {
            get { return idModulo; }
            set { idModulo = value; }
        }
        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }
        public int NumRigheDes
        {
            get { return numRigheDes; }
            set { numRigheDes = value; }
        }

        public bool Visibile
        {
            get { return bVisibile; }
            set { bVisibile = value; }
        }

        public bool AttivazionePc
        {
            get { return bAttivazionePc; }
            set { bAttivazionePc = value; }
        }

        #endregion




        #region IDisposable Support

        // IDisposable
        protected virtual void Dispose(bool disposing)
        {
            // The flag makes every call after the first a no-op, whether it comes from Dispose or
            // the finalizer.
            if (!disposedValue)
            {
             
                disposedValue = true;
            }
        }
        private bool disposedValue = false; // Rilevamento chiamate ridondanti

        ~ClsAnagModulo()
        {
            Dispose(false);
        }

        /// <summary>
        /// This is an explicit implementation, so it is reachable only through an IDisposable
        /// reference or a using block. Suppressing finalization afterwards skips the finalizer
        /// call.
        /// </summary>
        void IDisposable.Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        #endregion
    }
}
