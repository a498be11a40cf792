/*
 * Mirrors the single-row HH_Parametri_GetDoc table that drives the DDT export. The properties copy
 * its columns, and ValorizzaRecord and ValorizzaClasseByDB copy every field between an instance
 * and a record. The public static helpers skip those copies and work on the table records
 * directly. GetPathLavoro, GetGiorni and SetPathLavoro accept the configuration only when the
 * table holds exactly one row. Otherwise, or on any exception, the getters return a default (an
 * empty path or 1 day) and SetPathLavoro does nothing.
 */
using System;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Instances only hold values; Elabora in the export reads HH_Parametri_GetDoc records directly
    /// rather than through this class.
    /// </summary>
    public class Cls_Pers_HH_Parametri_GetDoc : Cls_Base
    {

        #region Variabili Private

        private int? _Id;
        /// <summary>
        /// In Elabora this value appears only in the error message shown when the category cannot
        /// be loaded.
        /// </summary>
        private string _NomeTabDDTEmessi;
        /// <summary>
        /// These fields hold column names, not values: Elabora uses the customer-code and date
        /// columns as filter names, and the year, series and number columns to label missing
        /// documents in the log.
        /// </summary>
        private string _CampoCodClienteDDTEm;
        private string _CampoDataDDTEm;
        private string _CampoAnnoDDTEm;
        private string _CampoSerieDDTEm;
        private string _CampoNumeroDDTEm;
        /// <summary>
        /// GetPathLavoro and SetPathLavoro read and write this setting through the table record,
        /// not through this field.
        /// </summary>
        private string _CartellaBaseLavoro;
        /// <summary>
        /// Elabora refuses to run when this is null on the record, since it names the category to
        /// query.
        /// </summary>
        private int? _CodiceCategoria;
        /// <summary>
        /// GetGiorni returns 1 when this value is null.
        /// </summary>
        private int? _GiorniEstrazioneDocumenti;
        /// <summary>
        /// When this is non-empty, Elabora adds a filter that excludes rows where this column
        /// equals 0.
        /// </summary>
        private string _CampoNonNulloDDTEm;
        private const string NomeClasse = "Cls_Pers_HH_Parametri_GetDoc";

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
        /// Proprietà per il campo NomeTabDDTEmessi
        /// </summary>   
        public string NomeTabDDTEmessi
        {
            get
            {
                return _NomeTabDDTEmessi;
            }
            set
            {
                _NomeTabDDTEmessi = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CampoCodClienteDDTEm
        /// </summary>   
        public string CampoCodClienteDDTEm
        {
            get
            {
                return _CampoCodClienteDDTEm;
            }
            set
            {
                _CampoCodClienteDDTEm = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CampoDataDDTEm
        /// </summary>   
        public string CampoDataDDTEm
        {
            get
            {
                return _CampoDataDDTEm;
            }
            set
            {
                _CampoDataDDTEm = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CampoAnnoDDTEm
        /// </summary>   
        public string CampoAnnoDDTEm
        {
            get
            {
                return _CampoAnnoDDTEm;
            }
            set
            {
                _CampoAnnoDDTEm = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CampoSerieDDTEm
        /// </summary>   
        public string CampoSerieDDTEm
        {
            get
            {
                return _CampoSerieDDTEm;
            }
            set
            {
                _CampoSerieDDTEm = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CampoNumeroDDTEm
        /// </summary>   
        public string CampoNumeroDDTEm
        {
            get
            {
                return _CampoNumeroDDTEm;
            }
            set
            {
                _CampoNumeroDDTEm = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CartellaBaseLavoro
        /// </summary>   
        public string CartellaBaseLavoro
        {
            get
            {
                return _CartellaBaseLavoro;
            }
            set
            {
                _CartellaBaseLavoro = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo CodiceCategoria
        /// </summary>   
        public int? CodiceCategoria
        {
            get
            {
                return _CodiceCategoria;
            }
            set
            {
                _CodiceCategoria = value;
            }
        }
        /// <summary>
        /// Proprietà per il campo GiorniEstrazioneDocumenti
        /// </summary>   
        public int? GiorniEstrazioneDocumenti
        {
            get
            {
                return _GiorniEstrazioneDocumenti;
            }
            set
            {
                _GiorniEstrazioneDocumenti = value;
            }
        }
        /// <summary>
        /// Proprietà per i parametri del modulo di integrazione HH
        /// </summary>   
        public string CampoNonNulloDDTEm
        {
            get
            {
                return _CampoNonNulloDDTEm;
            }
            set
            {
                _CampoNonNulloDDTEm = value;
            }
        }

        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>        
        public Cls_Pers_HH_Parametri_GetDoc()
        {
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="senderPerGestore">parametro passato alla classe base</param>
        public Cls_Pers_HH_Parametri_GetDoc(object senderPerGestore)
            : base(senderPerGestore)
        {

        }

        #endregion

        #region Metodi privati

        /// <summary>
        /// Metodo che valorizza un record dalla classe corrente
        /// </summary>        
        /// <returns>Record valorizzato</returns>        
        private HH_Parametri_GetDoc ValorizzaRecord()
        {

            //istanzio il record
            HH_Parametri_GetDoc r = new HH_Parametri_GetDoc
            {
                Id = this.Id,
                NomeTabDDTEmessi = this.NomeTabDDTEmessi,
                CampoCodClienteDDTEm = this.CampoCodClienteDDTEm,
                CampoDataDDTEm = this.CampoDataDDTEm,
                CampoAnnoDDTEm = this.CampoAnnoDDTEm,
                CampoSerieDDTEm = this.CampoSerieDDTEm,
                CampoNumeroDDTEm = this.CampoNumeroDDTEm,
                CartellaBaseLavoro = this.CartellaBaseLavoro,
                CodiceCategoria = this.CodiceCategoria,
                GiorniEstrazioneDocumenti = this.GiorniEstrazioneDocumenti,
                CampoNonNulloDDTEm = this.CampoNonNulloDDTEm
            };

            //restituisco il record
            return r;

        }

        /// <summary>
        /// Metodo per valorizzare una classe partendo da un record
        /// </summary>
        /// <param name="objDb">Record del quale leggere i valori</param>
        /// <returns>Classe valorizzata</returns>
        private static Cls_Pers_HH_Parametri_GetDoc ValorizzaClasseByDB(HH_Parametri_GetDoc objDb)
        {

            //istanzio la classe
            Cls_Pers_HH_Parametri_GetDoc obj = new Cls_Pers_HH_Parametri_GetDoc
            {
                Id = objDb.Id,
                NomeTabDDTEmessi = objDb.NomeTabDDTEmessi,
                CampoCodClienteDDTEm = objDb.CampoCodClienteDDTEm,
                CampoDataDDTEm = objDb.CampoDataDDTEm,
                CampoAnnoDDTEm = objDb.CampoAnnoDDTEm,
                CampoSerieDDTEm = objDb.CampoSerieDDTEm,
                CampoNumeroDDTEm = objDb.CampoNumeroDDTEm,
                CartellaBaseLavoro = objDb.CartellaBaseLavoro,
                CodiceCategoria = objDb.CodiceCategoria,
                GiorniEstrazioneDocumenti = objDb.GiorniEstrazioneDocumenti,              
                CampoNonNulloDDTEm = objDb.CampoNonNulloDDTEm
            };

            //restituisco l'oggetto
            return obj;

        }
        /// <summary>
        /// Returns the configured working folder, or an empty string when the table is empty, holds
        /// several rows, or reading fails; a null column value is returned as null.
        /// </summary>
        public static string GetPathLavoro()
        {
            try
            {
                //recupero i record di parametri
                var parametri = HH_Parametri_GetDoc.GetAllCollection();
                if (parametri == null || parametri.Count == 0) return "";
                if (parametri.Count != 1) return "";
                return parametri[0].CartellaBaseLavoro;
            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Returns the number of days set for document extraction, or 1 whenever the value cannot
        /// be read from exactly one row.
        /// </summary>
        public static int GetGiorni()
        {
            try
            {
                //recupero i record di parametri
                var parametri = HH_Parametri_GetDoc.GetAllCollection();
                if ((object)parametri == null || parametri.Count == 0) return 1;
                if (parametri.Count != 1) return 1;
                // A null column also yields 1, so the cast below never receives a null.
                if (parametri[0].GiorniEstrazioneDocumenti == null) return 1;
                return (int)parametri[0].GiorniEstrazioneDocumenti;
            }
            catch (Exception)
            {
                // Any exception while reading the table also gives the default of 1 day.
                return 1;
            }
        }
        /// <summary>
        /// Stores PathBase in the single parameter row and saves it with Update; with zero or
        /// several rows, or on any exception, nothing is saved and the caller gets no indication.
        /// </summary>
        public static void SetPathLavoro(string PathBase)
        {
            try
            {
                //recupero i record di parametri
                var parametri = HH_Parametri_GetDoc.GetAllCollection();
                if ((object)parametri == null || parametri.Count == 0) return;
                if (parametri.Count != 1) return;
                // Only the working-folder column changes; the other columns keep the values just
                // read.
                parametri[0].CartellaBaseLavoro = PathBase;
                parametri[0].Update();
            }
            catch (Exception)
            {
                
            }
        }
        #endregion

    }
}
