/*
 * Holds one link between the field CodCampoTabBase of table CodTabBase for an AziendaBusiness and
 * the field CampoTabellaGestionale of a TabellaGestionale. It maps that link to and from
 * Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale for lookups, lists, Insert, Update and
 * Delete. ValidaDatiMessaggio checks the required values one at a time and fills TabellaGestionale
 * from ClsBUSLinkTabBaseTabGestionale.GetByPK when it is empty. It then confirms that the field
 * exists in that table and compares its type and length with the CampiTabella definition.
 * ValidaDati turns that message into a boolean and logs any failure. The mapping methods copy five
 * values in each direction, leaving out TabellaGestionale, so a loaded object gets its table from
 * the lookup on its first validation.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBUSLinkCampiTabBaseCampiGestionale: Cls_Base
    {
        #region Variabili Private
        private string aziendaBusiness;
        /// <summary>
        /// None of the mapping methods below set this, so it keeps its default of false on loaded
        /// objects.
        /// </summary>
        private bool isNew;
        private int? codTabBase;
        private int? codCampoTabBase;
        private string descrCampoTabBase;
        private string campoTabellaGestionale;
        /// <summary>
        /// This value is not stored with the record. ValidaDatiMessaggio fills it from the
        /// table-level link when it is null or empty, and later calls reuse it.
        /// </summary>
        private string tabellaGestionale;
        private const string NomeClasse = "ClsBUSLinkCampiTabBaseCampiGestionale";
        #endregion
        #region Costruttori
        public ClsBUSLinkCampiTabBaseCampiGestionale(): base()
        {           
        }
        public ClsBUSLinkCampiTabBaseCampiGestionale(Object sender):base(sender)
        {
        }
        #endregion
        #region Metodi Pubblici
        /// <summary>
             /// Controlla che tutti i campi obbligatori dell'oggetto ClsBUSLinkCampiTabBaseCampiGestionale siano stati valorizzati
       /// </summary>
        /// <returns>Stringa vuota se tutti i campi obbligatori dell'oggetto ClsBUSLinkCampiTabBaseCampiGestionale sono stati valorizzati, il messaggio di errore nel caso contrario</returns>
        public string ValidaDatiMessaggio()
        {
            // Each required-value check below returns as soon as it fails, so at most one of those
            // messages comes back. errore is still empty at each of those checks, so += there acts
            // as a plain assignment.
            string errore = string.Empty;
            try
            {
                // The non-short-circuit | evaluates both sides. That does no harm here, because
                // comparing a null string with == does not throw.
                if (aziendaBusiness == null | aziendaBusiness == string.Empty)
                {
                    errore = "Il nome azienda non può essere nullo.";
                    return errore;
                }
                // For a nullable int, == null and !HasValue test the same condition.
                if (codTabBase == null | !codTabBase.HasValue)
                {
                    errore += "La tabella base non può essere nulla.";
                    return errore;
                }
                if (codCampoTabBase == null | !codCampoTabBase.HasValue)
                {
                    errore += "Il campo della tabella base non può essere nullo.";
                    return errore;
                }
                if (DescrCampoTabBase == null | DescrCampoTabBase == string.Empty)
                {
                    errore += "La descrizione del campo   non può essere nullo.";
                    return errore;
                }
                if (campoTabellaGestionale == null | campoTabellaGestionale == string.Empty)
                {
                    errore += "Il campo della tabella del gestionale  non può essere nullo.";
                    return errore;
                }
                // Objects built by the mapping methods never carry TabellaGestionale, so this
                // lookup runs on their first validation. If GetByPK returns null, reading
                // TabellaGestionale from it throws, and the catch below returns the exception
                // text.
                if (TabellaGestionale == string.Empty || TabellaGestionale == null)
                {
                    ClsBUSLinkTabBaseTabGestionale tabella = ClsBUSLinkTabBaseTabGestionale.GetByPK(aziendaBusiness, codTabBase);
                    tabellaGestionale = tabella.TabellaGestionale;
                }
                if (campoTabellaGestionale != string.Empty)
                {
                    // chekSelect is asked whether the field exists in the resolved table. If it
                    // does not, the message names the field and validation stops.
                    if (!Lanveren.Model.DB.filtro.chekSelect(aziendaBusiness, TabellaGestionale, campoTabellaGestionale))
                    {
                        errore = errore + "Il campo " + campoTabellaGestionale + " della tabella del gestionale non è esistente";
                        return errore;
                    }
                }
                // campo describes the column in TabellaGestionale, and camponBusiness is the field
                // definition found by CodTabBase and CodCampoTabBase; the next steps compare the
                // two.
                Lanveren.Model.DB.filtro campo = ClsFiltro.GetTipoColonna(aziendaBusiness, tabellaGestionale, campoTabellaGestionale);
                Lanveren.Model.DB.CampiTabella camponBusiness = Lanveren.Model.DB.CampiTabella.GetByCodiceNumCampo(codTabBase,CodCampoTabBase);
                string descrErrore = "";
                int lunghezzaCampoGestionale = 0;
                // campo.tipo is parsed as the column length. If it is not a whole number, TryParse
                // leaves the length at 0, and that 0 goes into the comparison.
                int.TryParse(campo.tipo, out lunghezzaCampoGestionale);
                // ConfrontaCampi compares camponBusiness.Tipo and Lunghezza with campo.descrizione
                // and the parsed length. When it returns false, it gives its reason in
                // descrErrore.
                if (!BusinessObject.Utilities.Utility.ClsUtilityCompareCampi.ConfrontaCampi(camponBusiness.Tipo, 
                    camponBusiness.Lunghezza, campo.descrizione, lunghezzaCampoGestionale, out descrErrore))
                {
                    // This read is only needed to put the table's Descrizione into the message.
                    Lanveren.Model.DB.Tabelle tabellaBusiness = Lanveren.Model.DB.Tabelle.GetByPk(camponBusiness.CodTabella);

                    // The reason from ConfrontaCampi goes at the end, after the two field names
                    // and the two table names.
                    descrErrore = "Il campo " + campoTabellaGestionale + " della tabella " + tabellaGestionale + " " +
                        "del gestionale è diverso da" +
                        " " + camponBusiness.Nome + " della tabella " + tabellaBusiness.Descrizione + " per la " + descrErrore;
                }
                // When ConfrontaCampi returns true, whatever it wrote to descrErrore is still
                // appended, so the result is empty only if it left that text empty.
                errore += descrErrore; 
                return errore;
            }
            catch (Exception ex)
            {
                // Any exception is returned as its text instead of being thrown, so callers see it
                // as a failed validation.
                return ex.ToString();
            }
        }

        /// <summary>
        /// The data counts as valid only when ValidaDatiMessaggio returns exactly the empty string.
        /// Otherwise the message goes to GestException and the method returns false.
        /// </summary>
        public bool ValidaDati()
        {           
            string errore = ValidaDatiMessaggio();
            if (errore == string.Empty)
                return true;   // Valorizzati correttamente
            else
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(errore,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaDati");
                return false;    // Non Valorizzati correttamente
            }
        }


        #endregion
         
        #region Proprietà
        /// <summary>
        /// Ottiene o imposta il valore della colonna AziendaBusiness.
        /// </summary>
        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
            set { aziendaBusiness = value; }           
        }
        
        /// <summary>
        /// Ottiene o imposta il valore della colonna IsNew.
        /// </summary>
        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna CodTabBase.
        /// </summary>
        public int? CodTabBase
        {
            get { return codTabBase; }
            set { codTabBase = value; }
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna CodCampoTabBase.
        /// </summary>
        public int? CodCampoTabBase
        {
            get { return codCampoTabBase; }
            set { codCampoTabBase = value; }
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna DescrCampoTabBase.
        /// </summary>
        public string DescrCampoTabBase
        {
            get { return descrCampoTabBase; }
            set { descrCampoTabBase = value; }
        }

        /// <summary>
        /// Ottiene o imposta il valore della colonna CampoTabellaGestionale.
        /// </summary>
        public string CampoTabellaGestionale
        {
            get { return campoTabellaGestionale; }
            set { campoTabellaGestionale = value; }
        }

        public string TabellaGestionale
        {
            get { return tabellaGestionale; }
            set { tabellaGestionale = value; }
        }
        #endregion

        #region CampiGestiti
        /// <summary>
        /// Copies the five stored values into a new object, so TabellaGestionale stays null and
        /// IsNew stays false. DescrCampoTabBase is set through its field, which has the same effect
        /// as the property here.
        /// </summary>
        private static ClsBUSLinkCampiTabBaseCampiGestionale GetLinkCampiTabBaseTabGestionaleGestitiByDB(Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale tipoCampo)
        {
            try
            {


                ClsBUSLinkCampiTabBaseCampiGestionale _BUS_LinkCampiTabBaseCampiGestionale = new ClsBUSLinkCampiTabBaseCampiGestionale
                {

                    AziendaBusiness = tipoCampo.AziendaBusiness,
                    CodTabBase = tipoCampo.CodTabBase,
                    CodCampoTabBase = tipoCampo.CodCampoTabBase,
                    descrCampoTabBase = tipoCampo.DescrCampoTabBase,
                    CampoTabellaGestionale = tipoCampo.CampoTabellaGestionale
                };

                return _BUS_LinkCampiTabBaseCampiGestionale;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetLinkCampiTabBaseTabGestionaleGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Builds the database record from the same five values the loader reads; TabellaGestionale
        /// is not written.
        /// </summary>
        private Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale _BUS_LinkCampiTabBaseCampiGestionale = new Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale
                {

                    AziendaBusiness = AziendaBusiness,
                    CodCampoTabBase = CodCampoTabBase,
                    CodTabBase = CodTabBase,
                    DescrCampoTabBase = descrCampoTabBase,
                    CampoTabellaGestionale = CampoTabellaGestionale
                };

                return _BUS_LinkCampiTabBaseCampiGestionale;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB");
                return null;
            }

        }

        /// <summary>
        /// Forwards to the model's UpdateDescrizione for one company and table and returns its
        /// result. ClsBUSLinkTabBaseTabGestionale.LinkCampi calls this before each reload.
        /// </summary>
        public static bool AggiornaDescrizione(string AziendaBusiness, int CodTabBase)
        {
            return Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale.UpdateDescrizione(AziendaBusiness, CodTabBase);
        }

        /// <summary>
        /// Loads the links of one company and table and maps each one. An entry whose mapping
        /// failed is added as null, and the method returns null if the load throws.
        /// </summary>
        public ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(string AziendaBusiness, int CodTabBase)
        {
            try
            {
                
                var tipoCampoGestiti = Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection(AziendaBusiness, CodTabBase);
                
                ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection lista = new ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection();
                foreach (var tipoDB in tipoCampoGestiti)
                {
                    lista.Add(GetLinkCampiTabBaseTabGestionaleGestitiByDB(tipoDB));
                }
                return lista;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Same as the overload above but over every stored link, with no filter.
        /// </summary>
        public ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection()
        {
            try
            {

                var tipoCampoGestiti = Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection();

                ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection lista = new ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection();
                foreach (var tipoDB in tipoCampoGestiti)
                {
                    lista.Add(GetLinkCampiTabBaseTabGestionaleGestitiByDB(tipoDB));
                }
                return lista;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Static lookup by the three key values. Returns null both when no row matches and when
        /// the lookup throws; only the second case is logged.
        /// </summary>
        public static ClsBUSLinkCampiTabBaseCampiGestionale GetByPK(Object par_AziendaBusiness, Object par_CodTabBase, Object par_CodCampoTabBase)
        {
            try
            {
                var tipoCampoGestiti = Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale.GetByPk(par_AziendaBusiness, par_CodTabBase, par_CodCampoTabBase);
                
                if (tipoCampoGestiti != null)
                {
                    return GetLinkCampiTabBaseTabGestionaleGestitiByDB(tipoCampoGestiti);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        /// <summary>
        /// Writes the five mapped values through the model record and does not consult IsNew.
        /// Returns the record's result, or 0 after logging if anything throws.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale tipoCampoContenutoGestitoDB = ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB();
                
                return tipoCampoContenutoGestitoDB.Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Always updates. Returns the record's result, or 0 on any exception.
        /// </summary>
        public Int32 Update()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale tipoCampoContenutoGestitoDB = ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB();
                
                return tipoCampoContenutoGestitoDB.Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Deletes through a record built from the current values and returns its result, or 0 on
        /// any exception. ClsBUSLinkTabBaseTabGestionale.Delete calls this for each of its field
        /// links before removing itself.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale tipoCampoContenutoGestitoDB = ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB();
                
                return tipoCampoContenutoGestitoDB.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }
        #endregion
        #region Class List<ClsBUSLinkCampiTabBaseCampiGestionale>
        /// <summary>
        /// Classe Lista di Oggetti ClsBUSLinkCampiTabBaseCampiGestionale 
        /// </summary>
        [Serializable]
        public class BUS_LinkCampiTabBaseCampiGestionale_Collection : List<ClsBUSLinkCampiTabBaseCampiGestionale>
        {
            #region TotaleRighe
            /// <summary>
            /// This value is kept apart from Count: adding or removing items does not change it, so
            /// whatever code fills the list has to set it.
            /// </summary>
            private int _totaleRighePerPaginazione;
            /// <summary>
            /// Indica il totale delle righe da usare per la paginazione
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }

}
