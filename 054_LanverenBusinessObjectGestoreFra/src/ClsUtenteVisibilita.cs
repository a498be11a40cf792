/*
 * Maps visibility rules between business objects and Lanveren.Model.DB.UtenteVisibilita records,
 * and works out the logged-in user's permission on a category. A rule holds a category, a field, a
 * user or group, an operator with one or two attribute values, and read, write and copy-file
 * flags. Static loaders read rows from the data layer and turn each one into an instance through
 * GetByDB, filling in the current company and the requested category.
 * SalvaUtentiVisibilitaCategoria goes the other way: it clears a category's rows and inserts each
 * item that passes ValidaDati, after converting it with GetUtenteVisibilitaDB. The loaders,
 * permission checks and save read session values (login, company code, administrator flag) from
 * ClsFramework, so that state must be set first.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// An instance holds one visibility rule in business-layer form. Booleans here match
    /// single-letter flag strings in the database record, and on load the company code comes from
    /// the session rather than from the row.
    /// </summary>
    public class ClsUtenteVisibilita : Cls_Base
    {
        private const string NomeClasse = "ClsUtenteVisibilita";

        #region Variabili

        /// <summary>
        /// Static, so one value is shared by every instance instead of belonging to a single rule.
        /// </summary>
        public static object senderStatico;
        
        private int? codCategoria;
        private int? codCampo;
        private string codUtente;
        private string valoreAttributo;
        private string codDitta;
        /// <summary>
        /// Nullable. The operation-aware ValidaDati passes it to Convert.ToInt32, where null
        /// becomes 0 and passes that check.
        /// </summary>
        private int? progessivo;
        private bool lettura;
        private bool scrittura;
        private bool copiafile;
        /// <summary>
        /// These three start as an empty group, the operator "=" and an empty second value, so a
        /// rule built in code without them still saves an operator. The first ValidaDati treats an
        /// empty group as missing and type-checks the second value only when it is non-empty.
        /// </summary>
        private string codGruppo = "";
        private string operatore = "=";
        private string valoreAttributo2 = "";
        /// <summary>
        /// The first ValidaDati overload checks it through Convert.ToInt32, where a null value
        /// becomes 0 and raises no error.
        /// </summary>
        private short? ordinamento;
        /// <summary>
        /// Neither GetByDB nor GetUtenteVisibilitaDB copies this flag, so it exists only on the
        /// in-memory object.
        /// </summary>
        private bool copiato;
        #endregion

        #region Costruttori
        public ClsUtenteVisibilita() : base()
        {

        }

        public ClsUtenteVisibilita(object sender)
            : base(sender)
        { }
        #endregion

        #region Proprietà

        public int? CodCategoria
        {
            get { return codCategoria; }
            set { codCategoria = value; }
        }

        public int? CodCampo
        {
            get { return codCampo; }
            set { codCampo = value; }
        }

        public string CodUtente
        {
            get { return codUtente; }
            set { codUtente = value; }
        }

        public string ValoreAttributo
        {
            get { return valoreAttributo; }
            set { valoreAttributo = value; }
        }

        public string CodDitta
        {
            get { return codDitta; }
            set { codDitta = value; }
        }
        public int? Progessivo
        {
            get { return progessivo; }
            set { progessivo = value; }
        }
        public bool Lettura
        {
            get { return lettura; }
            set { lettura = value; }
        }
        public bool Scrittura
        {
            get { return scrittura; }
            set { scrittura = value; }
        }

        public bool CopiaFile
        {
            get { return copiafile; }  
            set { copiafile = value; }
        }
        public string CodGruppo
        {
            get { return codGruppo; }
            set { codGruppo = value; }
        }

        public string Operatore
        {
            get { return operatore; }
            set { operatore = value; }
        }

        public string ValoreAttributo2
        {
            get { return valoreAttributo2; }
            set { valoreAttributo2 = value; }
        }

        public short? Ordinamento
        {
            get { return ordinamento; }
            set { ordinamento = value; }
        }

        public bool Copiato
        {
            get { return copiato; }
            set { copiato = value; }
        }


        #endregion

        /// <summary>
        /// Returns true when the data layer's category query for the current login, called with
        /// this category, returns a row for exactly that category. The row scan stops at the first
        /// match, and false covers both no match and any failure.
        /// </summary>
        public static bool GetCategoriaConPermessiEstesiCopiaUtenteDitta(int codCategoria)
        {
            bool retValue = false;
            DataTable dtRis;
            try
            {
                dtRis = Lanveren.Model.DB.UtenteVisibilita.GetCategoriaByUtenteDitta(ClsFramework.Login, false, codCategoria, true);
                if (dtRis != null && dtRis.Rows.Count > 0)
                {
                    foreach(DataRow r in dtRis.Rows)
                    {
                        // The direct cast needs the column to hold a boxed Int32. Any other stored
                        // type throws InvalidCastException, which the catch below turns into
                        // false.
                        if((Int32)r["CodCategoria"] == codCategoria)
                        {
                            retValue = true;
                            break;
                        }
                    }
                }
            }
            catch(Exception)
            {
                // The exception is not logged, so callers cannot tell a failed query from a
                // category that has no matching row.
                retValue = false;
            }
            return retValue;
        }

        /// <summary>
        /// Finds the current user's permission level on a category by trying levels from highest to
        /// lowest and returning the first that applies. The order is: administrator session,
        /// categories linked to the user with the flag true, the same query with the flag false,
        /// then an extended-visibility row. If none applies, the result is Nessuno.
        /// </summary>
        public static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi GetPermessoUtenteCategoria(int idCategoria)
        {
            Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi permessoReturn = Utilities.Utility.ClsStrutture.enumPermessi.Nessuno;
            try
            {

                // Returns before any database query, so administrators never reach the lookups
                // below.
                if (ClsFramework.IsAmministratore)
                    return Utilities.Utility.ClsStrutture.enumPermessi.AMMINISTRATORE;

                // A non-empty list from this first query already grants AMMINISTRATORE, so the
                // later queries run only when it is null or empty. For example, an empty list here
                // and two ids from the next query give Base.
                List<int> listCateg = Lanveren.Model.DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, idCategoria, true);
                if (listCateg != null && listCateg.Count > 0)
                    permessoReturn = Utilities.Utility.ClsStrutture.enumPermessi.AMMINISTRATORE;
                else
                {
                    listCateg = Lanveren.Model.DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, idCategoria, false);
                    if (listCateg != null && listCateg.Count > 0)
                        permessoReturn = Utilities.Utility.ClsStrutture.enumPermessi.Base;
                    else
                    {
                        // Reached only when both category queries came back null or empty. A false
                        // result leaves permessoReturn at its initial Nessuno.
                        bool estesa = Lanveren.Model.DB.UtenteVisibilita.GetByCategoriaUtenteDitta(idCategoria, ClsFramework.Login, false);

                        if (estesa)
                            permessoReturn = Utilities.Utility.ClsStrutture.enumPermessi.Esteso;

                    }

                }
            }
            catch (Exception ex)
            {
                // Any exception is logged through ClsException and mapped to Nessuno, so a failed
                // lookup gives the lowest level instead of propagating.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetPermessoUtenteCategoria");
                return Utilities.Utility.ClsStrutture.enumPermessi.Nessuno;
            }
            return permessoReturn;
        }


        /// <summary>
        /// Questa funzione verifica se il record è valido
        /// </summary>
        /// <param name="errore">Messaggio di errore</param>
        /// <returns>True/False</returns>
        public bool ValidaDati (out string errore)
        {
            // Unlike the other overload, this one keeps going after a failed check and appends one
            // line per problem to errore, so the caller sees every issue at once. For example, a
            // null CodCampo, an existing category, an empty user and group, and an empty
            // ValoreAttributo give three lines and false.
            errore = "";
            try
            {
                bool retValue = true;

                // Null and 0 are both rejected here. A 0 still passes the later null test, so the
                // field lookup further down also runs and can add a second message for the same
                // field.
                if (CodCampo == null || CodCampo == 0)
                {
                    errore = "Il Cod. Campo è obbligatorio" + Environment.NewLine;
                    retValue = false;
                }

                if (CodCategoria == null || CodCategoria == 0)
                {
                    errore = errore + "Il Cod. Categoria è obbligatorio" + Environment.NewLine;
                    retValue = false;
                }

                string codUt = "";
                if (CodUtente != null && !CodUtente.Equals(string.Empty))
                    codUt = CodUtente;

                string cGruppo = "";
                if (codGruppo != null && !codGruppo.Equals(String.Empty))
                    cGruppo = codGruppo;

                // A user or a group is enough on its own; only the case where both are null or
                // empty is rejected. The two locals above first turn null into an empty string.
                if ((string.IsNullOrEmpty(cGruppo)) && (string.IsNullOrEmpty(codUt)))
                {
                    errore = errore + "Il Cod. Utente o il Cod. Gruppo è obbligatorio" + Environment.NewLine;
                    retValue = false;
                }


                if (ValoreAttributo == null || ValoreAttributo.Equals(string.Empty))
                {
                    errore = errore + "Il Valore attributo è obbligatorio" + Environment.NewLine;
                    retValue = false;
                }

                // Convert.ToInt32 receives the nullable short boxed as object, so null gives 0 and
                // any short fits in an int. This block adds its message only if the conversion
                // throws.
                try
                {
                    Convert.ToInt32(Ordinamento);
                }
                catch
                {
                    errore = errore + "Il campo Progressivo AND/OR deve essere un valore intero" + Environment.NewLine;
                    retValue = false;
                }

                // The user lookup is skipped for a blank code or the literal "*", so "*" is
                // accepted without being an existing user.
                if (CodUtente != null && !(CodUtente.Trim().Equals(string.Empty)) && !(CodUtente.Trim().Equals("*")))
                {
                    // Controllo l'utente
                    Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(CodUtente);
                    if (u == null)
                    {
                        errore = errore + "L'utente selezionato non esiste nel DB" + Environment.NewLine;
                        retValue = false;
                    }
                }

                // Existence is checked whenever a category code is set, including 0. A 0 was
                // already reported above, so this lookup can add a second message.
                if (CodCategoria != null)
                {

                    Lanveren.Model.DB.TestataProspettiva c = Lanveren.Model.DB.TestataProspettiva.GetByPk(CodCategoria);
                    if (c == null)
                    {
                        errore = errore + "La Categoria selezionata non esiste nel DB" + Environment.NewLine;
                        retValue = false;
                    }

                }

                Lanveren.Model.DB.StrutturaProspettive s = null;
                // The field is looked up by the pair of category and field codes. Its Tipo drives
                // the type checks on both attribute values, and those checks are skipped when the
                // field does not exist.
                if (CodCampo != null)
                {
                    s = Lanveren.Model.DB.StrutturaProspettive.GetByPk(CodCategoria, CodCampo);
                    if (s == null)
                    {
                        errore = errore + "Il campo selezionato non esiste nel DB" + Environment.NewLine;
                        retValue = false;
                    }
                    else
                    {
                        
                        if (!Utility.Tipo.ValidaDefaultTipo(s.Tipo, ValoreAttributo))
                        {
                            Utility.Tipo t = Utility.Tipo.GetTipoGenericByLettera(s.Tipo);
                            errore = errore + "Valore non adeguato al tipo di campo  Tipo:" + t.Descrizione + " Valore inserito='"+ ValoreAttributo +"'" + Environment.NewLine;
                            retValue = false;
                        }

                        // The second value is optional. A null or empty valoreAttributo2 skips
                        // validation, while a non-empty one must fit the same field type as the
                        // first value.
                        if (!string.IsNullOrEmpty(valoreAttributo2) && !Utility.Tipo.ValidaDefaultTipo(s.Tipo, ValoreAttributo2))
                        {
                            Utility.Tipo t = Utility.Tipo.GetTipoGenericByLettera(s.Tipo);
                            errore = errore + "Valore non adeguato al tipo di campo  Tipo:" + t.Descrizione + " Valore inserito='" + ValoreAttributo2 + "'" + Environment.NewLine;
                            retValue = false;
                        }
                    }
                }


                return retValue;
            }
            catch (Exception ex)
            {
                // An exception during the checks is logged and the record is reported invalid.
                // errore keeps whatever messages were collected before the failure.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        /// <summary>
        /// Questa funzione verifica se il record è valido
        /// </summary>
        /// <param name="operazione">Operazione che effettuerò sui dati</param>
        /// <param name="c">Rec dei campi della categoria</param>
        /// <returns>True/False</returns>
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione, CorpoCategoria c)
        {
            try
            {
                // This overload stops at the first failing check and reports it through
                // ClsException.GestException instead of an out string, so only one problem
                // surfaces per call. The checks run in this order: company, field code, category
                // (insert only), user, attribute value, match with the current company,
                // progressive, user existence, then the category, field and type checks that
                // depend on the operation.
                bool retValue = true;

                // Controllo il codice ditta
                if (string.IsNullOrEmpty(CodDitta))
                {
                    // A null or empty CodDitta returns here, before the Equals call further down
                    // that needs a non-null value.
                    ClsException.GestException
                        ("Codice Ditta è obbligatorio.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }

                if (CodCampo == null || CodCampo == 0)
                {
                    ClsException.GestException
                        ("Il CodCampo è obbligatorio.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }

                // controllo la CodCategoria
                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento
                    && (CodCategoria == null || CodCategoria == 0))
                {
                    // The category code is required only for Inserimento. Modifica and other
                    // operations may leave it empty.
                    ClsException.GestException
                        ("Il CodCategoria è obbligatorio.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }

                // Controllo il codice utente
                if (CodUtente == null || CodUtente.Equals(string.Empty))
                {
                    // Unlike the out-string overload, a group code cannot stand in for the user
                    // here, so a user code is required.
                    ClsException.GestException
                        ("Il CodUtente è obbligatorio.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }
                // Controllo il valore attributo
                if (ValoreAttributo == null || ValoreAttributo.Equals(string.Empty))
                {
                    ClsException.GestException
                        ("Il ValoreAttributo è obbligatorio.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }

                // The company must equal the session's current company exactly. string.Equals is
                // case-sensitive, so a code that differs only in case fails.
                if ((!CodDitta.Equals(ClsFramework.CodiceDitta)))
                {
                    ClsException.GestException
                        ("Il Codice Ditta non corrisponde alla ditta corrente.",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }
                try
                {
                    // Progessivo is an int? boxed to object, so a null value converts to 0 and
                    // passes.
                    Convert.ToInt32(Progessivo);
                }
                catch
                {
                    ClsException.GestException
                        ("Il campo Progessivo deve essere un valore intero",
                        Utility.enumErrorType.ERRORE, "ValidaDati");
                    retValue = false;
                    return retValue;
                }

                // Controllo l'utente
                Lanveren.Model.DB.Utenti u = null;
                // CodUtente is already known to be non-empty here, but the trimmed test lets a
                // whitespace-only code skip the existence lookup.
                if ((CodUtente != null) && (!CodUtente.Trim().Equals(string.Empty)))
                {
                    u = Lanveren.Model.DB.Utenti.GetByPk(CodUtente);
                    if (u == null)
                    {
                        ClsException.GestException
                            ("L'utente selezionato non esiste nel " ,
                            Utility.enumErrorType.ERRORE, "ValidaDati");
                        retValue = false;
                        return retValue;
                    }
                }

                // The category and field existence checks, and the type check against the stored
                // field, run only on Inserimento. On Modifica the caller-supplied CorpoCategoria c
                // provides the type instead, and c is not used for other operations.
                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento)
                {
                    // controllo la categoria
                    Lanveren.Model.DB.TestataProspettiva tp = null;
                    if (CodCategoria != null)
                    {
                        tp = Lanveren.Model.DB.TestataProspettiva.GetByPk(CodCategoria);
                        if (tp == null)
                        {
                            ClsException.GestException
                                ("La categoria selezionata non esiste nel ",
                                Utility.enumErrorType.ERRORE, "ValidaDati");
                            retValue = false;
                            return retValue;
                        }
                    }
                }

                // Controllo il campo
                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento)
                {
                    Lanveren.Model.DB.StrutturaProspettive sp = null;
                    if (CodCampo != null)
                    {
                        sp = Lanveren.Model.DB.StrutturaProspettive.GetByPk(CodCategoria, CodCampo);
                        if (sp == null)
                        {
                            ClsException.GestException
                                ("Il campo selezionato non esiste nel ",
                                Utility.enumErrorType.ERRORE, "ValidaDati");
                            retValue = false;
                            return retValue;
                        }
                    }

                    // sp is non-null here, because a null CodCampo already returned earlier and a
                    // missing field returned just above.
                    if (!Utility.Tipo.ValidaDefaultTipo(sp.Tipo, ValoreAttributo))
                    {
                        Utility.Tipo t = Utility.Tipo.GetTipoGenericByLettera(sp.Tipo);
                        ClsException.GestException
                            ("Valore non adeguato al tipo di campo  "+
                                "Tipo:" + t.Descrizione,
                                Utility.enumErrorType.ERRORE, "ValidaDati");
                        retValue = false;
                        return retValue;
                    }
                }
                else if (operazione == Utility.ClsStrutture.enumOperazione.Modifica)
                {
                    // c must be non-null for Modifica, since its Tipo and Descrizione are read
                    // without a check. A null c ends in the catch below and returns false.
                    if (!Utility.Tipo.ValidaDefaultTipo(c.Tipo, ValoreAttributo))
                    {
                        Utility.Tipo t = Utility.Tipo.GetTipoGenericByLettera(c.Tipo);
                        ClsException.GestException
                            ("Valore non adeguato al tipo di campo. " +
                                "Campo: " + c.Descrizione +
                                " Tipo:" + t.Descrizione,
                                Utility.enumErrorType.ERRORE, "ValidaDati");
                        retValue = false;
                        return retValue;
                    }
                }

                return retValue;
            }
            catch (Exception ex)
            {
                ClsException.GestException
                    (ex.ToString(),
                    Utility.enumErrorType.ERRORE, "ValidaDati");
                return false;

            }
        }

        /// <summary>
        /// Questa funzione restituisce la visibilità del campo per tutti gli
        /// utenti di una categoria
        /// </summary>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <returns>Lista di utenze con visibilità</returns>
        public static List<ClsUtenteVisibilita> GetVisibilitaCategoria(int codCategoria)
        {
            // preparo il ritorno
            List<ClsUtenteVisibilita> lstVisibilita = new List<ClsUtenteVisibilita>();
            // The list starts empty and is returned as-is when the data layer gives null. Callers
            // therefore get an empty list when there are no rows, and null only after an
            // exception. Unlike GetUtenteVisibilita, this query does not receive the current
            // company code.
            Lanveren.Model.DB.UtenteVisibilita_Collection lstUtenteVisibilita
                = new Lanveren.Model.DB.UtenteVisibilita_Collection();
            try
            {
                // Recupero la lisa di utenti con visibilita
                lstUtenteVisibilita = Lanveren.Model.DB.UtenteVisibilita.GetByCategoria(codCategoria);
                if (lstUtenteVisibilita != null)
                {
                    foreach (Lanveren.Model.DB.UtenteVisibilita itemUtVis in lstUtenteVisibilita)
                    {
                        // Carico il recordset
                        ClsUtenteVisibilita utVis = ClsUtenteVisibilita.GetByDB(itemUtVis);
                        // Overwrites the category copied from the row with the requested one.
                        // GetByDB has already set the company from the session, not from the row.
                        utVis.CodCategoria = codCategoria;
                        lstVisibilita.Add(utVis);
                    }
                }

                return lstVisibilita;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                    Utility.enumErrorType.ERRORE, "GetVisibilitaCategoria");
                return null;
            }
        }

        /// <summary>
        /// Same conversion as GetVisibilitaCategoria, except that the query also receives
        /// ClsFramework.CodiceDitta. It likewise returns an empty list when there are no rows and
        /// null after a logged exception.
        /// </summary>
        public static List<ClsUtenteVisibilita> GetUtenteVisibilita(int codCategoria)
        {
            // preparo il ritorno
            List<ClsUtenteVisibilita> lstVisibilita = new List<ClsUtenteVisibilita>();
            Lanveren.Model.DB.UtenteVisibilita_Collection lstUtenteVisibilita
                = new Lanveren.Model.DB.UtenteVisibilita_Collection();
            try
            {
                // Recupero la lisa di utenti con visibilita
                lstUtenteVisibilita = Lanveren.Model.DB.UtenteVisibilita.GetByCategoriaCodiceDitta(codCategoria, ClsFramework.CodiceDitta);
                if (lstUtenteVisibilita != null)
                {
                    foreach (Lanveren.Model.DB.UtenteVisibilita itemUtVis in lstUtenteVisibilita)
                    {
                        // Carico il recordset
                        ClsUtenteVisibilita utVis = ClsUtenteVisibilita.GetByDB(itemUtVis);
                        utVis.CodCategoria = codCategoria;
                        lstVisibilita.Add(utVis);
                    }
                }

                return lstVisibilita;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                    Utility.enumErrorType.ERRORE, "GetUtenteVisibilita");
                return null;
            }
        }

        /// <summary>
        /// Questa funzione ritorna la classe clsUtenteVisibilita a partire dai record
        /// </summary>
        /// <param name="d">Record</param>
        /// <returns>Classe clsUtenteVisibilita</returns>
        private static ClsUtenteVisibilita GetByDB(
            Lanveren.Model.DB.UtenteVisibilita d)
        {
            // Builds a business object from a database row. A flag string equal to "S" becomes
            // true, and anything else, including null, becomes false; for example, Lettura "S" and
            // Scrittura "N" give true and false.
            ClsUtenteVisibilita utVis = new ClsUtenteVisibilita();
            utVis.CodCampo = d.CodCampo;
            // The company code comes from the session rather than the row, so a loaded rule always
            // reports the current company.
            utVis.CodDitta = ClsFramework.CodiceDitta;
            utVis.CodUtente = d.CodUtente;
            utVis.CopiaFile = (d.CopiaFile == "S" ? true : false);
            utVis.Lettura = (d.Lettura == "S" ? true : false);
            utVis.Progessivo = d.Progressivo;
            utVis.Scrittura = (d.Scrittura == "S" ? true : false);
            utVis.ValoreAttributo = d.ValoreAttributo;
            utVis.CodCategoria = d.CodCategoria;
            utVis.CodGruppo = d.CodGruppo;
            utVis.Operatore = d.Operatore;
            utVis.ValoreAttributo2 = d.ValoreAttributo2;
            utVis.Ordinamento = d.Ordinamento;
            return utVis;
        }

        /// <summary>
        /// The reverse of GetByDB for this instance, writing "S" for true and "F" for false.
        /// CodCampo.Value throws InvalidOperationException when CodCampo is null.
        /// </summary>
        private Lanveren.Model.DB.UtenteVisibilita GetByRecord()
        {
            Lanveren.Model.DB.UtenteVisibilita utVis = new Lanveren.Model.DB.UtenteVisibilita();
           
            utVis.CodCampo = CodCampo.Value;
            utVis.CodDitta = codDitta;
            utVis.CodUtente = CodUtente;
            if (CopiaFile)
                { utVis.CopiaFile = "S"; }
            else
                { utVis.CopiaFile = "F"; }
            if (Lettura)
                { utVis.Lettura = "S"; }
            else
                { utVis.Lettura = "F"; }
            utVis.Progressivo = Progessivo;
            if (Scrittura)
                { utVis.Scrittura = "S"; }
            else
                { utVis.Scrittura = "F"; }
            utVis.ValoreAttributo = ValoreAttributo;
            utVis.CodCategoria = CodCategoria;

            utVis.CodGruppo = CodGruppo;
            utVis.Operatore = Operatore;
            utVis.ValoreAttributo2 = ValoreAttributo2;
            utVis.Ordinamento = Ordinamento;
            return utVis;
        }

        /// <summary>
        /// Questa funzione salva le visibilità di una categoria
        /// </summary>
        /// <param name="CodCategoria">Codice Categoria</param>
        /// <param name="ListaVisibilita">Lista visibilità</param>
        /// <param name="sErrore">Errore di ritorno</param>
        /// <returns>True/false.</returns>
        public static bool SalvaUtentiVisibilitaCategoria(int CodCategoria,
            List<ClsUtenteVisibilita> ListaVisibilita,
            out String sErrore)
        {

            // Replaces the category's whole rule set: every stored row is deleted first, then each
            // list item is validated and inserted if it is valid.
            sErrore = "";
            try
            {
                Lanveren.Model.DB.UtenteVisibilita_Collection c
                    = Lanveren.Model.DB.UtenteVisibilita.GetByCategoria(CodCategoria);
                if (c != null)
                {
                    foreach (Lanveren.Model.DB.UtenteVisibilita i in c)
                    {
                        // Deletion happens before any validation. If every item fails ValidaDati,
                        // the category ends up with no rules and the method still returns true.
                        i.Delete();
                    }
                }

                // Effettuo il ciclo su tutti gli oggetti
                foreach (ClsUtenteVisibilita itemVisibilita in ListaVisibilita)
                {
                    string sErr = "";
                    itemVisibilita.CodCategoria = CodCategoria;
                    // CodDitta is blanked before validation. The out-string ValidaDati does not
                    // check the company, and the company is set on the database record below
                    // instead.
                    itemVisibilita.CodDitta = "";

                    // An invalid item is skipped rather than ending the loop, and its messages
                    // accumulate in sErrore. A true result with a non-empty sErrore therefore
                    // means only some items were saved.
                    if (itemVisibilita.ValidaDati(out sErr))
                    {
                        // salvo il record
                        Lanveren.Model.DB.UtenteVisibilita d =
                            GetUtenteVisibilitaDB(itemVisibilita);
                        // devo salvare il codice ditta corretto
                        d.CodCategoria = CodCategoria;
                        // Replaces whatever company the converted record carried with the session
                        // company, just before the insert.
                        d.CodDitta = ClsFramework.CodiceDitta;
                        d.Insert();
                    }
                    // Accodo gli errori
                    sErrore += sErr;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Only an exception gives false. Deletions and inserts that ran before it are not
                // undone by this method.
                sErrore = "Errore nel salvataggio dei dati. Err: " + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Questa funzione restituisce la lista delle visibilità di utente
        /// per categoria
        /// </summary>
        /// <param name="lstUtenteVisibilita">Lista Visibilia categoria</param>
        /// <returns>Lista</returns>
        public static List<Lanveren.Model.DB.UtenteVisibilita> GetListaUtenteVisibilita(
            List<ClsUtenteVisibilita> lstUtenteVisibilita)
        {
            // preparo il record
            List<Lanveren.Model.DB.UtenteVisibilita> lstRet
                = new List<Lanveren.Model.DB.UtenteVisibilita>();

            // There is no try block here, so a null list throws. A null element becomes a null
            // entry, because GetUtenteVisibilitaDB logs it and returns null.
            foreach (ClsUtenteVisibilita r in lstUtenteVisibilita)
            {
                // Converto la classe in record
                Lanveren.Model.DB.UtenteVisibilita record
                    = GetUtenteVisibilitaDB(r);
                lstRet.Add(record);
            }

            return lstRet;

        }

        /// <summary>
        /// Questa funzione restituisce il record di UtenteVisibilità che corrisponde
        /// all'utenza passata come parametro
        /// </summary>
        /// <param name="u">Utenza</param>
        /// <returns>UtenteVisibilità</returns>
        private static Lanveren.Model.DB.UtenteVisibilita GetUtenteVisibilitaDB(
            ClsUtenteVisibilita u)
        {
            // verifico se l'utente è instanziato
            if (u == null)
            {
                ClsException.GestException(Utility.enumErrore.ERRVAL_118,
                    Utility.enumErrorType.ERRORE);
                return null;
            }
            // Flags become "S" for true and "N" for false, and CodDitta is copied from the object
            // unchanged. A caller that needs the session company must set it afterwards, as
            // SalvaUtentiVisibilitaCategoria does.
            return new Lanveren.Model.DB.UtenteVisibilita()
            {
                CodCampo = u.CodCampo,
                CodCategoria = u.CodCategoria,
                CodDitta = u.CodDitta,
                CodUtente = u.CodUtente,
                CopiaFile = u.CopiaFile == true ? "S" : "N",
                Lettura = u.Lettura == true ? "S" : "N",
                Progressivo = u.Progessivo,
                Scrittura = u.Scrittura == true ? "S" : "N",
                ValoreAttributo = u.ValoreAttributo,
                CodGruppo = u.CodGruppo,
                Operatore = u.Operatore,
                ValoreAttributo2 = u.ValoreAttributo2,
                Ordinamento = u.Ordinamento
            };
        }

    }
    #region Classe per paginazione
    /// <summary>
    /// A list of rules that also carries a total row count for paging. TotaleRighePerPaginazione is
    /// set by the caller and is independent of Count.
    /// </summary>
    [Serializable]
    public class ClsUtenteVisibilita_Collection : List<ClsUtenteVisibilita>
    {
        #region Variabili
        private int _totaleRighePerPaginazione;
        #endregion

        #region Costruttori
        public ClsUtenteVisibilita_Collection() : base() { }
        #endregion

        #region Proprietà
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}
