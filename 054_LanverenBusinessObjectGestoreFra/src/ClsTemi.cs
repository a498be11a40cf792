/*
 * Exposes UI themes (id, resource name, description, dark flag) read from Model.DB.Temi. It also
 * reads or changes the theme of the user logged in through ClsFramework, looking the user up in
 * Model.DB.Utenti by login. Each reader copies the fields of a theme record into a new ClsTemi.
 * Every method logs exceptions through GestException and returns null or false instead of
 * throwing.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region ClsTemi

    public class ClsTemi : Cls_Base
    {
        private const string NomeClasse = "ClsTemi";

        public static object senderStatico;


        #region Constructors

        public ClsTemi()
            : base()
        {
        }

        public ClsTemi(Object sender)
            : base(sender)
        { }
        #endregion Constructors

        #region Properties
        public int idTema { get; set; }
        public string NomeRisorsa { get; set; }
        public string Descrizione { get; set; }
        public bool IsTemaScuro { get; set; }

        #endregion Properties

        #region Methods


        /// <summary>
        /// Returns null when nobody is logged in, when the user row is missing, or when the user's
        /// theme id has no theme row.
        /// </summary>
        public static ClsTemi GetTemaUtenteCorrente()
        {
            try
            {
                if (!string.IsNullOrEmpty(ClsFramework.Login))
                {
                    var utente = Model.DB.Utenti.GetByPk(ClsFramework.Login);
                    if (utente != null)
                    {
                        var tema = Model.DB.Temi.GetByPk(utente.NN_idTema);
                        if (tema != null)
                        {
                            using (var _tema = new ClsTemi())
                            {
                                _tema.idTema = tema.NN_idTema;
                                _tema.NomeRisorsa = tema.NomeRisorsa;
                                _tema.Descrizione = tema.Descrizione;
                                _tema.IsTemaScuro = tema.NN_IsTemaScuro;

                                return _tema;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
            }

            return null;
        }

        /// <summary>
        /// Builds one ClsTemi per theme row, in the order the model returns them; any exception,
        /// including a foreach over a null collection, is logged and gives null rather than a
        /// partial list.
        /// </summary>
        public static List<ClsTemi> GetTemi()
        {
            try
            {
                var output = new List<ClsTemi>();

                var collTemi = Model.DB.Temi.GetAllCollection();
                foreach (var objDB in collTemi)
                {
                    var _tema = new ClsTemi();
                    _tema.idTema = objDB.NN_idTema;
                    _tema.NomeRisorsa = objDB.NomeRisorsa;
                    _tema.Descrizione = objDB.Descrizione;
                    _tema.IsTemaScuro = objDB.NN_IsTemaScuro;

                    output.Add(_tema);
                }

                return output;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
            }

            return null;
        }

        /// <summary>
        /// A missing row makes the property reads throw, so that case also ends in the catch and
        /// returns null.
        /// </summary>
        public static ClsTemi GetTema(int idTema)
        {
            try
            {
                var _tema = new ClsTemi();

                var tema = Model.DB.Temi.GetByPk(idTema);
                _tema.idTema = tema.NN_idTema;
                _tema.NomeRisorsa = tema.NomeRisorsa;
                _tema.Descrizione = tema.Descrizione;
                _tema.IsTemaScuro = tema.NN_IsTemaScuro;

                return _tema;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
            }

            return null;
        }

        /// <summary>
        /// Writes idTema into the user's row through Save and returns true; false means no login,
        /// no user row, or an exception.
        /// </summary>
        public static bool SaveTemaUtenteCorrente(int idTema)
        {
            try
            {
                if (!string.IsNullOrEmpty(ClsFramework.Login))
                {
                    var utente = Model.DB.Utenti.GetByPk(ClsFramework.Login);
                    if (utente != null)
                    {
                        utente.idTema = idTema;
                        utente.Save();
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
            }

            return false;
        }
        #endregion Methods
    }
    #endregion
}
