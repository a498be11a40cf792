/*
 * Loads code and description pairs from one of two FE decoding tables into ClsFE_Decodifica items.
 * GetEnum maps a table name to FE_TabellaDecodifica, and GetAllCollection reads the chosen table's
 * DataTable and turns each row into an item.
 */
using System;

using System.Xml.Serialization;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Questa classe rappresenta i singoli record contenuti nelle tabelle di decodifica FE
    /// </summary>
    public class ClsFE_Decodifica : Cls_Base
    {
        #region "Variabili locali"

        private string _Codice;
        private string _Descrizione;

        public static object senderStatico = null;
        private const string NomeClasse = "ClsFE_Decodifica";
        #endregion
        #region "Proprieta"

        public string Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        #endregion
        #region "Costruttori"

        public ClsFE_Decodifica()
        {
        }

        public ClsFE_Decodifica(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        public static FE_TabellaDecodifica GetEnum(string tipo)
        {
            // Trims before matching, and matching is case sensitive. Any other name falls back to
            // FE_TipoDocumento, and a null tipo throws.
            switch (tipo.Trim())
            {
                case "FE_TipoDocumento":
                    return FE_TabellaDecodifica.FE_TipoDocumento;
                case "FE_RegimeFiscale":
                    return FE_TabellaDecodifica.FE_RegimeFiscale;
                default: return FE_TabellaDecodifica.FE_TipoDocumento;
            }
        }
        /// <summary>
        /// Carica tutta la tabella
        /// </summary>
        public static ClsFE_Decodifica_Collection GetAllCollection(FE_TabellaDecodifica tipo)
        {
            try
            {
                DataTable dts = null;

                // Any other enum value leaves dts null and gives an empty list.
                switch (tipo)
                {
                    case FE_TabellaDecodifica.FE_TipoDocumento:
                        dts = Model.DB.FE_DEC_TipoDocumento.GetAllDatatable();
                        break;
                    case FE_TabellaDecodifica.FE_RegimeFiscale:
                        dts = Model.DB.FE_DEC_RegimeFiscale.GetAllDatatable();
                        break;
                }

                ClsFE_Decodifica_Collection lst = new ClsFE_Decodifica_Collection();
                if (dts != null && dts.Rows.Count > 0)
                {
                    foreach (DataRow dr in dts.Rows)
                    {
                        ClsFE_Decodifica x = new ClsFE_Decodifica();

                        x.Codice = dr["Codice"].ToString();
                        // The code is put in front of the description: code "A1" with description
                        // "Alpha" gives "A1 - Alpha", while Codice stays "A1".
                        x.Descrizione = dr["Codice"].ToString() + " - " + dr["Descrizione"].ToString();

                        lst.Add(x);
                    }
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                // Null means the failure was already reported through GestException; an empty
                // table gives an empty list instead.
                return null;
            }
        }


    }
}
