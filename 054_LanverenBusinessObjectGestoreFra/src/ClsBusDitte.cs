/*
 * Converts between Lanveren.Model.DB.BUS_Ditte records and an object that holds three key strings
 * (DittaBed, AziendaBusiness, DittaBusiness) and two description strings. Reads fetch records from
 * the DB layer and pass each one through GetBUS_DitteGestitiByDB. Writes go the other way:
 * ValorizzaRecordBUS_DitteByDB builds a record, then the code calls its Insert, Update or Delete.
 * Each data method catches its own exceptions, reports them through ClsException.GestException and
 * returns null, false or 0 instead of throwing. Only GetByPKAziendaBusiness fills the
 * descriptions, and no write copies them into the DB record.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.Utilities.Utility;




namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBusDitte : Cls_Base
    {

        /// <summary>
        /// NomeClasse --> Riportare il nome della classe
        /// ATTENZIONE --> se si utilizza un framework esistente il nome della classe DEVE essere uguale
        /// </summary>
        private const string NomeClasse = "ClsBusDitte";

        #region Campi/Proprietà


        /// <summary>
        /// The three key fields dittaBed, aziendaBusiness and dittaBusiness are what the conversion
        /// methods copy in both directions, and ValidaDati requires each of them to be non-empty.
        /// </summary>
        private string dittaBed;

        public string DittaBed
        {
            get { return dittaBed; }
            set { dittaBed = value; }
        }

        /// <summary>
        /// Set only by GetByPKAziendaBusiness, from ClsDitte.GetByPK(DittaBed).Descrizione. It is
        /// not copied into the record that Insert, Update and Delete use.
        /// </summary>
        private string descrizioneDittaBed;
        public string DescrizioneDittaBed
        {
            get { return descrizioneDittaBed; }
            set { descrizioneDittaBed = value; }
        }

        private string aziendaBusiness;
        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
            set { aziendaBusiness = value; }
        }


        private string dittaBusiness;
        public string DittaBusiness
        {
            get { return dittaBusiness; }
            set { dittaBusiness = value; }
        }
        /// <summary>
        /// Set only by GetByPKAziendaBusiness, from the tb_azrags1 field of the matching tabanaz
        /// record.
        /// </summary>
        private string descrizioneDittaBusiness;
        public string DescrizioneDittaBusiness
        {
            get { return descrizioneDittaBusiness; }
            set { descrizioneDittaBusiness = value; }
        }


        #endregion


        #region Costruttori

        public ClsBusDitte() { }
        public ClsBusDitte(object sender) : base(sender) {}


        #endregion




        #region Validazione

        /// <summary>
        /// Checks the keys in the order AziendaBusiness, DittaBusiness, DittaBed, reports only the
        /// first one that is null or empty, and returns false. Only Update calls it, so Insert and
        /// Delete run with whatever keys are set.
        /// </summary>
        public bool ValidaDati()
        {
            try
            {

                // The single | evaluates both comparisons, but null == string.Empty is simply
                // false rather than an error, so a null field still takes this branch without
                // throwing.
                if (aziendaBusiness == null | aziendaBusiness == string.Empty)
                {
                    ClsException.GestException("Il nome azienda non può essere nullo.", enumErrorType.ERRORE, "ValidaDati");
                    return false;
                }



                if (dittaBusiness == null | dittaBusiness == string.Empty)
                {
                    ClsException.GestException("La ditta business non può essere nullo.", enumErrorType.ERRORE, "ValidaDati");
                    return false;
                }


                if (dittaBed == null | dittaBed == string.Empty)
                {
                    ClsException.GestException("La ditta non può essere nullo.", enumErrorType.ERRORE, "ValidaDati");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        #endregion


        #region metodi Get

        /// <summary>
        /// Unlike GetAllCollectionSorted, this is an instance method, though it reads no instance
        /// state. The returned objects carry only the three keys, and their descriptions stay null.
        /// If a record fails to convert, the null from GetBUS_DitteGestitiByDB is added as an
        /// element.
        /// </summary>
        public BUS_Ditte_Collection GetAllCollection()
        {
            try
            {
                ClsBusDitte.BUS_Ditte_Collection collectionBUS_Ditte = new ClsBusDitte.BUS_Ditte_Collection();
                Lanveren.Model.DB.BUS_Ditte_Collection itemsTipiBUS_DitteDB = Lanveren.Model.DB.BUS_Ditte.GetAllCollection();
                foreach (Lanveren.Model.DB.BUS_Ditte itemTipiBUS_DitteDB in itemsTipiBUS_DitteDB)
                {
                    collectionBUS_Ditte.Add(GetBUS_DitteGestitiByDB(itemTipiBUS_DitteDB));
                }
                return collectionBUS_Ditte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }

        }
        public static ClsBusDitte.BUS_Ditte_Collection GetAllCollectionSorted()
        {
            try
            {
                ClsBusDitte.BUS_Ditte_Collection collectionBUS_Ditte = new ClsBusDitte.BUS_Ditte_Collection();
                // Passes the column list "AziendaBusiness,DittaBusiness" to the DB layer's ordered
                // query, so AziendaBusiness is the first sort key and DittaBusiness the second.
                Lanveren.Model.DB.BUS_Ditte_Collection itemsTipiBUS_DitteDB = Lanveren.Model.DB.BUS_Ditte.GetAllCollection_Ord("AziendaBusiness,DittaBusiness");
                foreach (Lanveren.Model.DB.BUS_Ditte itemTipiBUS_DitteDB in itemsTipiBUS_DitteDB)
                {
                    collectionBUS_Ditte.Add(GetBUS_DitteGestitiByDB(itemTipiBUS_DitteDB));
                }
                return collectionBUS_Ditte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionSorted");
                return null;
            }

        }





        /// <summary>
        /// Returns the mappings for one AziendaBusiness with both descriptions filled:
        /// DescrizioneDittaBed comes from ClsDitte, and DescrizioneDittaBusiness comes from the
        /// tabanaz record keyed by (DittaBusiness, AziendaBusiness). A record whose tabanaz lookup
        /// returns null is dropped, so three DB records where the second has no tabanaz row yield a
        /// collection of two. A null DB result gives an empty collection, and any exception gives
        /// null.
        /// </summary>
        public static ClsBusDitte.BUS_Ditte_Collection GetByPKAziendaBusiness(object par_AziendaBusiness)
        {
            try
            {
                ClsBusDitte.BUS_Ditte_Collection Result = new BUS_Ditte_Collection();

                Lanveren.Model.DB.BUS_Ditte_Collection risulted = Lanveren.Model.DB.BUS_Ditte.GetByPkAziendaBusiness(par_AziendaBusiness);

                // One ClsDitte instance serves every DittaBed lookup in the loop.
                ClsDitte ditte = new ClsDitte();

                if (risulted != null)
                {
                    foreach (Lanveren.Model.DB.BUS_Ditte item in risulted)
                    {

                        Lanveren.Model.DB.tabanaz itemDitta = Lanveren.Model.DB.tabanaz.GetByPk(item.DittaBusiness, item.AziendaBusiness);

                        ClsBusDitte itemScambio = GetBUS_DitteGestitiByDB(item);
                        // This lookup runs before the tabanaz check, so it happens even for
                        // records that are then dropped. If it throws, the catch below discards
                        // the whole collection.
                        itemScambio.DescrizioneDittaBed = ditte.GetByPK(item.DittaBed).Descrizione;

                        if (itemDitta != null)
                        {
                            itemScambio.DescrizioneDittaBusiness = itemDitta.tb_azrags1;
                            Result.Add(itemScambio);



                        }

                    }
                }

                return Result;
            }
            catch
            {
                // Unlike the other methods, this catch reports the fixed code enumErrore.RE_1331
                // instead of the exception text.
                ClsException.GestException(enumErrore.RE_1331, enumErrorType.ERRORE);
                return null;
            }
        }






        /// <summary>
        /// Looks up one record by its business company and firm. It returns null both when nothing
        /// matches and when the lookup throws, so callers cannot tell the two cases apart from the
        /// return value.
        /// </summary>
        public static ClsBusDitte GetByDittaBusiness(object par_DittaBusiness, object par_AziendaBusiness)
        {
            try
            {
                Lanveren.Model.DB.BUS_Ditte risulted = Lanveren.Model.DB.BUS_Ditte.GetByDittaBusiness(par_DittaBusiness, par_AziendaBusiness);
                if (risulted != null)
                {
                    return GetBUS_DitteGestitiByDB(risulted);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDittaBusiness");
                return null;
            }


        }


        /// <summary>
        /// Same pattern as GetByDittaBusiness, keyed on DittaBed alone.
        /// </summary>
        public static ClsBusDitte GetByDittaBed(object par_DittaBed)
        {
            try
            {
                Lanveren.Model.DB.BUS_Ditte risulted = Lanveren.Model.DB.BUS_Ditte.GetByDittaBed(par_DittaBed);
                if (risulted != null)
                {
                    return GetBUS_DitteGestitiByDB(risulted);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDittaBed");
                return null;
            }

        }


        /// <summary>
        /// Needs all three keys in the order DittaBed, AziendaBusiness, DittaBusiness. This differs
        /// from GetByDittaBusiness, where DittaBusiness comes before AziendaBusiness.
        /// </summary>
        public static ClsBusDitte GetByPK(object par_DittaBed, object par_AziendaBusiness, object par_DittaBusines)
        {
            try
            {
                Lanveren.Model.DB.BUS_Ditte risulted = Lanveren.Model.DB.BUS_Ditte.GetByPk(par_DittaBed, par_AziendaBusiness, par_DittaBusines);
                if (risulted != null)
                {
                    return GetBUS_DitteGestitiByDB(risulted);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }

        }





        #endregion


        #region Metodi di CRUD

        /// <summary>
        /// Writes the three keys without calling ValidaDati. It returns the DB layer's result, or 0
        /// after an exception is reported.
        /// </summary>
        public int Insert()
        {
            try
            {
                return ValorizzaRecordBUS_DitteByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }


        }

        /// <summary>
        /// The record is built before validation, but nothing is written unless ValidaDati passes.
        /// A failed check returns 0, the same value an exception yields.
        /// </summary>
        public int Update()
        {
            try
            {
                Lanveren.Model.DB.BUS_Ditte risulted = ValorizzaRecordBUS_DitteByDB();
                if (ValidaDati())
                    return risulted.Update();
                else
                    return 0;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }


        }

        /// <summary>
        /// Deletes by the three keys currently set, without validation.
        /// </summary>
        public int Delete()
        {
            try
            {
                return ValorizzaRecordBUS_DitteByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }


        }






        #endregion

        #region Metodi di trasformazione

        /// <summary>
        /// Copies only the three keys. AziendaBusiness and DittaBed go through their setters, while
        /// dittaBusiness is assigned to the field directly, with the same effect. A null argument
        /// throws inside the initializer, and the catch turns that into a null result.
        /// </summary>
        private static ClsBusDitte GetBUS_DitteGestitiByDB(Lanveren.Model.DB.BUS_Ditte tipiBUS_DitteDB)
        {
            try
            {
                return
              new ClsBusDitte
              {
                  AziendaBusiness = tipiBUS_DitteDB.AziendaBusiness,
                  dittaBusiness = tipiBUS_DitteDB.DittaBusiness,
                  DittaBed = tipiBUS_DitteDB.DittaBed,

              };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBUS_DitteGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Builds the DB record from the three keys only; the description properties are not part
        /// of it.
        /// </summary>
        private Lanveren.Model.DB.BUS_Ditte ValorizzaRecordBUS_DitteByDB()
        {
            try
            {
                return
              new Lanveren.Model.DB.BUS_Ditte
              {
                  DittaBed = DittaBed,
                  AziendaBusiness = AziendaBusiness,
                  DittaBusiness = DittaBusiness,
              };

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordBUS_DitteByDB");
                return null;
            }
        }

        #endregion

        #region Collection

        /// <summary>
        /// A List of ClsBusDitte with an extra page-count property, marked serializable.
        /// </summary>
        [System.SerializableAttribute()]
        public class BUS_Ditte_Collection : List<ClsBusDitte>
        {
            #region campi
            /// <summary>
            /// Starts at 0, and none of the methods here set it.
            /// </summary>
            private int _totaleRighePerPaginazione = 0;

            #endregion campi

            #region proprietà
            public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
            #endregion proprietà
        }
        #endregion



    }




}
