/*
 * Holds one log entry as plain properties and writes it to the BUS_BF00_Log table. Callers set the
 * properties and then call Insert, which copies them into a new BUS_BF00_Log record and calls that
 * record's own Insert. Any error along the way is reported through ClsException and comes back as
 * a 0 result. A nested list type groups these objects together with a separately kept row total.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBus_BF00_Log : Cls_Base
    {
        #region variabili

        private string _AziendaBusiness;
        private string _DittaBusiness;
        private string _UtenteBusiness;
        private string _OperazOggetto;
        private string _Operaz;
        private DateTime? _DtInserimento;
        private string _Note;
        /// <summary>
        /// Has no counterpart in the database record, so it lives only on this object and is never
        /// written by Insert.
        /// </summary>
        private bool _IsNew;
        #endregion

        #region Costruttori

        public ClsBus_BF00_Log()
            : base()
        {
        }

        public ClsBus_BF00_Log(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Proprietà
        
        public string AziendaBusiness { get => _AziendaBusiness; set => _AziendaBusiness = value; }
        public string DittaBusiness { get => _DittaBusiness; set => _DittaBusiness = value; }
        public string UtenteBusiness { get => _UtenteBusiness; set => _UtenteBusiness = value; }
        public string OperazOggetto { get => _OperazOggetto; set => _OperazOggetto = value; }
        public string Operaz { get => _Operaz; set => _Operaz = value; }
        public DateTime? DtInserimento { get => _DtInserimento; set => _DtInserimento = value; }
        public string Note { get => _Note; set => _Note = value; }
        public bool IsNew { get => _IsNew; set => _IsNew = value; }

        #endregion

        #region Metodi

        /// <summary>
        /// Funzione di validazione dati per classe ClsBus_BF00_Log
        /// </summary>
        public bool ValidaDati()
        {
            try
            {
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }


        /// <summary>
        ///  Funzione di Inserimento record sulla tabella BUS_BF00_Log
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            try
            {
                // Builds the record and inserts it in one expression; if the mapping step returned
                // null, the dereference throws and the catch below turns that into 0.
                return ValorizzaRecordsBus_BF00_LogByDB().Insert();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                // 0 is the failure value; on success the caller gets whatever BUS_BF00_Log.Insert
                // returns.
                return 0;
            }
        }
               

        /// <summary>
        /// Funzione di Valorizzazione dei campi di BUS_BF00_Log
        /// </summary>
        /// <returns></returns>
        private BUS_BF00_Log ValorizzaRecordsBus_BF00_LogByDB()
        {

            try
            {
                // Copies the seven data properties one to one; IsNew is left out because the
                // record has no such field.
                BUS_BF00_Log Bus_BF00_Log = new BUS_BF00_Log
                {
                    AziendaBusiness = AziendaBusiness,
                    DittaBusiness = DittaBusiness,
                    UtenteBusiness = UtenteBusiness,
                    OperazOggetto = OperazOggetto,
                    Operaz = Operaz,
                    DtInserimento = DtInserimento,
                    Note = Note,
                };


                return Bus_BF00_Log;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordsBus_BF00_LogByDB");
                // A null here makes Insert fail on the dereference, so the error ends up reported
                // twice, once here and once in Insert.
                return null;
            }


        }
        #endregion

        #region Collections

        /// <summary>
        /// Only adds a row total to a plain List; the total is independent of Count.
        /// </summary>
        [Serializable]
        public class Bus_BF00_Log_Collection : List<ClsBus_BF00_Log>
        {
            private int _totaleRighePerPaginazione;

            /// <summary>
            /// Nothing in the list updates this from Count, so it keeps whatever value a caller
            /// last assigned, and 0 on a new collection.
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            public Bus_BF00_Log_Collection() { }


        }
        #endregion



    }

}
