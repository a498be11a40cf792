using System;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Cls_Pers_HH_Parametri_Weltario : Cls_Base
    {
        #region Variabili Private

        private int? _Id;
        private int? _CodCategoriaSchedeMatricola;
        private string _NomeCampoBarcodeSchedeMatr;

        #endregion

        #region Proprietà Publiche

        /// <summary>
        /// Proprietà per il campo Id
        /// </summary>   
        public int? Id
        {
            get
            {
                return _Id;
            }
            set
            {
                _Id = value;
            }
        }

        /// <summary>
        /// Proprietà per il campo CodCategoriaSchedeMatricola
        /// </summary>   
        public int? CodCategoriaSchedeMatricola
        {
            get
            {
                return _CodCategoriaSchedeMatricola;
            }
            set
            {
                _CodCategoriaSchedeMatricola = value;
            }
        }        

        /// <summary>
        /// Proprietà per il campo NomeCampoBarcodeSchedeMatr
        /// </summary>   
        public string NomeCampoBarcodeSchedeMatr
        {
            get
            {
                return _NomeCampoBarcodeSchedeMatr;
            }
            set
            {
                _NomeCampoBarcodeSchedeMatr = value;
            }
        }
        #endregion

        #region Metodi Pubblici
        /// <summary>
        /// Returns false only when an exception occurs. If there are no parameter rows, or the
        /// category or barcode field is missing, it returns true with bTrovato false and leaves
        /// codCategoria and nomeCampoCodMatricola unchanged.
        /// </summary>
        public static bool TrovaCodiceCategoriaArchSchedeMatricola(ref bool bTrovato, ref int codCategoria, ref string nomeCampoCodMatricola)
        {
            try
            {
                bTrovato = false;

                //carico dalla tabella dei parametri del weltario hh la categoria da usare per le schede matricola, se non trovo parametri rientor true senza aggiornare il flag bTrovato
                HH_Parametri_Weltario_Collection collParametri = HH_Parametri_Weltario.GetAllCollection();
                // Only the first parameter row is read, and any further rows are ignored.
                if (collParametri == null || collParametri.Count == 0) { return true; }

                //se ho valorizzato la categoria e il nome della colonna con il barcode, aggiorno il flag bTrovato
                if (collParametri[0].CodCategoriaSchedeMatricola.HasValue && !String.IsNullOrEmpty(collParametri[0].NomeCampoBarcodeSchedeMatr))
                {
                    bTrovato = true;
                    codCategoria = collParametri[0].CodCategoriaSchedeMatricola.Value;
                    nomeCampoCodMatricola = collParametri[0].NomeCampoBarcodeSchedeMatr;
                }

                //esco positivamente
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>        
        public Cls_Pers_HH_Parametri_Weltario()
        {
        }

        #endregion
    }
}
