/*
 * Pairs an entered value with the body category it belongs to, and validates that value through
 * CorpoCategoria.ValidaValore.
 */
using Lanveren.BusinessObject.GestoreFramework;


namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ValoriCorpoDocumento : Cls_Base
    {
        #region Attributi
        private string valore;
        private CorpoCategoria corpoCat;
        #endregion
        public ValoriCorpoDocumento(object senderPerGestore):base(senderPerGestore)
        {
            this.senderPerGestore=senderPerGestore;
        }
        #region Proprietà

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }
        public CorpoCategoria CorpoCat
        {
            get { return corpoCat; }
            set { corpoCat = value; }
        }
        #endregion

        /// <summary>
        /// Controlla che il valore inserito sia del giusto tipo e abbia le caratteristiche richieste nell'adeguato campo
        /// </summary>
        public bool ValidaTipoDato(out string valRet, bool ControlliObbligatorieta)
        {
            valRet = string.Empty;
            // Copies this object's sender to CorpoCat before delegating. CorpoCat must be set, or
            // this line throws a NullReferenceException.
            CorpoCat.senderPerGestore = this.senderPerGestore;
            // A null value skips validation and counts as valid, leaving valRet empty. Otherwise
            // valRet holds whatever ValidaValore returns.
            if (valore != null)
            {
                if (corpoCat.ValidaValore(valore, out valRet, ControlliObbligatorieta))
                {
                    return true;
                }
            }
            else
            {
                return true;
            }
            return false;
        }

    }
}
