/*
 * Represents one field of a category's structure (category code, name, description, type) loaded
 * from Model.DB.StrutturaProspettive records. GetDB copies a record into a new object, and
 * GetByCodiceNumCampo uses it to look up one field by category code and field number.
 * GetCategorieAssociateA_TabelleBase turns the records the model returns for a table code into
 * distinct categories, each described through ClsCategoria. Exceptions are logged through
 * GestException and become null results.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsStrutturaProspettive : Cls_Base
    {
        private const string NomeClasse = "ClsStrutturaProspettive";

        public static object senderStatico; 

        int _codScheda;
        string descrizione;
        string nome;

        public ClsStrutturaProspettive()
            : base()
        {
        }

        public ClsStrutturaProspettive(Object sender)
            : base(sender)
        { }


        public int CodScheda { get => _codScheda; set => _codScheda = value; }
        public string Descrizione { get => descrizione; set => descrizione = value; }
        public string Nome { get => nome; set => nome = value; }
        public string Tipo { get; set; }
        [Serializable]
        public class StrutturaProspettive_Collection : List<ClsStrutturaProspettive>
        {
            private int _totaleRighePerPaginazione;
            public StrutturaProspettive_Collection() : base() { }
            public int TotaleRighePerPaginazione
            {
                get => _totaleRighePerPaginazione;
                set => _totaleRighePerPaginazione = value;
            }
        }

        /// <summary>
        /// Reads CodScheda.Value without a check, so a record with a null code throws inside the
        /// try and the method returns null after logging.
        /// </summary>
        private static ClsStrutturaProspettive GetDB(Model.DB.StrutturaProspettive t)
        {
            try
            {
                return new ClsStrutturaProspettive()
                {
                    CodScheda = t.CodScheda.Value,
                    Descrizione = t.Descrizione,
                    nome = t.Nome,
                    Tipo = t.Tipo
             
                };
       
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Returns null both when the model finds no record and after a logged exception.
        /// </summary>
        public static ClsStrutturaProspettive GetByCodiceNumCampo(int CodScheda, int numCampo)
        {
            try
            {
                Model.DB.StrutturaProspettive t = Model.DB.StrutturaProspettive.GetByCodiceNumCampo(CodScheda, numCampo);
                if (t != null)
                {
                    return GetDB(t);
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }
        /// <summary>
        /// Keeps one entry per CodScheda, so a code already in result is dropped, e.g. codes 3, 5,
        /// 3 give two entries. Only CodScheda and the description from ClsCategoria are filled;
        /// Nome and Tipo stay null.
        /// </summary>
        public StrutturaProspettive_Collection GetCategorieAssociateA_TabelleBase(int codTabella)
        {
            try
            {
                Model.DB.StrutturaProspettive_Collection o = Model.DB.StrutturaProspettive.GetByCodiceTabella(codTabella);
                StrutturaProspettive_Collection result = new StrutturaProspettive_Collection();
                if (o != null)
                {
                    foreach (var t in o)
                    {
                        ClsStrutturaProspettive temp = new ClsStrutturaProspettive();
                        temp.CodScheda = t.CodScheda.Value;

                        temp.descrizione  = ClsCategoria.TrovaNomeCategoria(t.CodScheda.Value);

                        if (result.Find(x => x.CodScheda==t.CodScheda.Value) ==null)
                            result.Add(temp);
                    }
                }
                return result;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }
    }
}
