/*
 * Holds the watermark rules of a category. Each rule says whether its text is a fixed constant
 * (COS) or taken from a category field (CAT), and sets its font, colour, page and position.
 * ValidaParametriWatermark checks one rule and may normalise it, SetParametriWatermark replaces
 * all stored rules of a category in one transaction, and GetParametriWatermarkByCateg reads them
 * back. The static helpers expose the Utilizzo codes and convert rules into data-layer
 * ParametriWatermark entities without saving them. Boolean flags pass through the ToSN extension
 * on their way to and from the database.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.Model.DB;
using MD = Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsParametriWatermark : Cls_Base
    {
        private int? _CodCategoria;
        private int? _Progressivo;
        private string _Utilizzo;
        private string _Valore;
        private int? _NumCampo;
        private int? _Lunghezza;
        private string _FontWatermark;
        private int? _ArgbFontWatermark;
        private int? _Pagina;
        private int? _Pos_X;
        private int? _Pos_Y;
        private bool _FlTuttePagine;
        private bool _FlPrompt;
        private bool _IsNew;
        private bool _IsAvanzato;

        /// <summary>
        /// Costruttore Classe Watermark
        /// </summary>
        public ClsParametriWatermark()
        { 
            // Default font, colour, page and position for a new rule. The second constructor
            // repeats the same values, so a change here must be made in both.
            _FontWatermark= "Arial Black";
            _ArgbFontWatermark = -1762704316;
           _Pagina=0;
           _Pos_X=0;
           _Pos_Y=0;
           _FlTuttePagine=true;
           _FlPrompt=false;

        }
        /// <summary>
        /// Costruttore utilizzato nel gestore
        /// </summary>
        /// <param name="sender">sender</param>
        public ClsParametriWatermark(object sender) : base(sender)
        {
            // Same defaults as the parameterless constructor, set after the base constructor has
            // received the sender.
            _FontWatermark = "Arial Black";
            _ArgbFontWatermark = -1762704316;
            _Pagina = 0;
            _Pos_X = 0;
            _Pos_Y = 0;
            _FlTuttePagine = true;
            _FlPrompt = false;
        }

        #region proprietà
        public int? CodCategoria
        {
            get { return this._CodCategoria; }
            set { this._CodCategoria = value; }
        }
        public int? Progressivo
        {
            get { return this._Progressivo; }
            set { this._Progressivo = value; }
        }
        public string Utilizzo
        {
            get { return this._Utilizzo; }
            set { this._Utilizzo = value; }
        }
        public string Valore
        {
            get { return this._Valore; }
            set { this._Valore = value; }
        }
        public int? NumCampo
        {
            get { return this._NumCampo; }
            set { this._NumCampo = value; }
        }
        public int? Lunghezza
        {
            get { return this._Lunghezza; }
            set { this._Lunghezza = value; }
        }
        public string FontWatermark
        {
            get { return this._FontWatermark; }
            set { this._FontWatermark = value; }
        }
        public int? ArgbFontWatermark
        {
            get { return this._ArgbFontWatermark; }
            set { this._ArgbFontWatermark = value; }
        }
        public int? Pagina
        {
            get { return this._Pagina; }
            set { this._Pagina = value; }
        }
        public int? Pos_X
        {
            get { return this._Pos_X; }
            set { this._Pos_X = value; }
        }
        public int? Pos_Y
        {
            get { return this._Pos_Y; }
            set { this._Pos_Y = value; }
        }
        public bool FlTuttePagine
        {
            get { return this._FlTuttePagine; }
            set { this._FlTuttePagine = value; }
        }
        public bool FlPrompt
        {
            get { return this._FlPrompt; }
            set { this._FlPrompt = value; }
        }
        /// <summary>
        /// Indica se la regola è nuova e quindi deve effettuare un inserimento
        /// </summary>
        public bool IsNew
        {
            get { return this._IsNew; }
            set { this._IsNew = value; }
        }
        /// <summary>
        /// Indica se la regola contiene più parametri da passare sul campo valore categoria
        /// </summary>
        public bool IsAvanzato
        {
            get { return this._IsAvanzato; }
            set { this._IsAvanzato = value; }
        }
        #endregion proprietà

        /// <summary>
        /// Salva i nuovi parametri contenuti in List<ClsParametriWatermark> per la categoria codCategoria.
        /// Le parametrizzazioni preesistenti vengono cancellate
        /// </summary>
        /// <param name="lParametri">Collezione dei parametri</param>
        /// <param name="codCategoria">Codice categoria</param>
        /// <returns></returns>
        public bool SetParametriWatermark(List<ClsParametriWatermark> lParametri, int codCategoria)
        {
            // bRes gates each stage: once a check fails, the save block is skipped and false is
            // returned.
            bool bRes = true;
            try
            {
                //Controlli
                if (bRes)
                {
                    // The category must exist in TestataProspettiva. Otherwise the error is
                    // logged, bRes becomes false, and nothing is deleted or inserted.
                    if (MD.TestataProspettiva.GetByPk(codCategoria) == null)
                    {
                        ClsException.GestException("Categoria non trovata", enumErrorType.ERRORE, "SetParametriWatermark");
                        bRes = false;
                    }
                }
                //Salvataggio
                if (bRes)
                {
                    // The current rules are loaded so that a delete command can be queued for each
                    // of them.
                    MD.ParametriWatermark_Collection param = MD.ParametriWatermark.GetByCategoria(codCategoria);
                    // All deletes and inserts are gathered in one command collection and run
                    // together at the end. The category's old rules are therefore replaced in a
                    // single ExecuteTransaction call instead of one statement at a time.
                    var insCom = new TnetSqlCommandCollection();
                                       
                    //cancello le precedenti parametrizzazioni
                    if(param!=null)
                        foreach (MD.ParametriWatermark  riga in param)
                        {
                            // Deletes are queued before any insert, so within the transaction the
                            // old rows go first and the new ones follow.
                            insCom.AddCommand(riga.GetDeleteCommand());
                        }

                    // No validation runs here; each rule is stored as given. A null list throws
                    // and ends in the catch block with false, while an empty list simply removes
                    // every existing rule.
                    foreach (ClsParametriWatermark riga in lParametri)
                    {
                        MD.ParametriWatermark wk=new MD.ParametriWatermark();
                        // The category comes from the parameter, not from the rule, so rules read
                        // from another category are stored under codCategoria.
                        wk.CodCategoria = Convert.ToInt32(codCategoria);
                        // Progressivo is copied as supplied; no numbering is assigned here.
                        wk.Progressivo = riga.Progressivo;
                        wk.Utilizzo = riga.Utilizzo;
                        wk.Valore = riga.Valore;
                        wk.Lunghezza = riga.Lunghezza;
                        wk.NumCampo = riga.NumCampo;
                        wk.FontWatermark = riga.FontWatermark;
                        wk.ArgbFontWatermark = riga.ArgbFontWatermark;
                        wk.Pagina = riga.Pagina;
                        wk.Pos_X = riga.Pos_X;
                        wk.Pos_Y = riga.Pos_Y;
                        wk.FlTuttePagine = riga.FlTuttePagine.ToSN();
                        wk.FlPrompt = riga.FlPrompt.ToSN();
                        insCom.AddCommand(wk.GetInsertCommand());
                    }
                    TnetSql.ExecuteTransaction(insCom);
                }
            }
            catch (Exception ex)
            {
                // Any failure, including one raised by the transaction, is logged and reported as
                // false.
                bRes = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetParametriWatermark");
            }
            return bRes;
        }

        /// <summary>
        /// Checks one rule in a fixed order and returns at the first failure, leaving the message
        /// in msgErrore. For a valid COS rule it also sets Lunghezza to 0, so it changes the object
        /// it checks.
        /// </summary>
        public bool ValidaParametriWatermark(List<CorpoCategoria> lCorpoCat, out string msgErrore)
        {
            //Controllo di congruità
            msgErrore = "";
            //il campo utilizzo deve essere sempre valorizzato
            if (string.IsNullOrEmpty(this.Utilizzo))
            {
                msgErrore = "La colonna Utilizzo deve essere valorizzata";
                return false;
            }
            // With the all-pages flag on, Pagina may only be null or 0; for example Pagina 3 with
            // FlTuttePagine true is rejected.
            if (this.FlTuttePagine && this.Pagina != null && this.Pagina != 0)
            {
                msgErrore = "Se la colonna Tutte le Pagine è selezionata, la colonna Pagina deve essere valorizzata a 0";
                return false;
            }

            // The prompt flag is refused only for CAT; COS and any other code pass this check.
            if (this.FlPrompt && this.Utilizzo == "CAT")
            {
                msgErrore = "Se la colonna Prompt Finestra è selezionata, la colonna Utilizzo deve essere 'Costante fissa'";
                return false;
            }

            // Only COS and CAT have specific checks; any other non-empty code reaches the end and
            // is accepted.
            switch(this.Utilizzo)
            {
                case "COS":
                    //Costante fissa: controllo che il valore sia valorizzato e che non sia valorizzato il campo categoria
                    if (string.IsNullOrEmpty(this.Valore))
                    {
                        msgErrore = "La colonna Valore deve essere valorizzata";
                        return false;
                    }
                    if (!string.IsNullOrEmpty(this.Valore) && Valore.Contains("|"))
                    {
                        msgErrore = "La colonna Valore non può contenere il carattere '|'";
                        return false;
                    }
                    // For a constant, a NumCampo of null, zero or a negative number counts as
                    // unset.
                    if (this.NumCampo != null && this.NumCampo > 0)
                    {
                        msgErrore = "La colonna Categoria non deve essere valorizzata";
                        return false;
                    }
                    // A constant has no length, so any length the caller entered is cleared. For
                    // example, Utilizzo COS, Valore BOZZA, NumCampo 0 and Lunghezza 12 pass, and
                    // Lunghezza ends at 0.
                    this.Lunghezza = 0;
                    break;
                case "CAT":
                    //Campo categoria: controllo che il valore non sia valorizzato e che siano valorizzati il campo categoria e la lunghezza
                    if (!string.IsNullOrEmpty(this.Valore))
                    {
                        msgErrore = "La colonna Valore non deve essere valorizzata";
                        return false;
                    }
                    // For CAT, NumCampo must be present and non-zero; negative values are not
                    // rejected here.
                    if (this.NumCampo == null)
                    {
                        msgErrore = "La colonna Categoria non deve essere valorizzata";
                        return false;
                    }
                    if (this.NumCampo.Value == 0)
                    {
                        msgErrore = "La colonna Categoria deve essere valorizzata";
                        return false;
                    }
                    // Lunghezza follows the same rule as NumCampo: null and 0 fail, and any other
                    // value passes.
                    if (this.Lunghezza == null)
                    {
                        msgErrore = "La colonna Lunghezza deve essere valorizzata";
                        return false;
                    }
                    if (this.Lunghezza.Value == 0)
                    {
                        msgErrore = "La colonna Lunghezza deve essere valorizzata correttamente";
                        return false;
                    }
                    break;
                
            }

            return true;
        }

        public static List<ClsParametriWatermark> GetParametriWatermarkByCateg(int codCategoria)
        {
            List<ClsParametriWatermark> param = new List<ClsParametriWatermark>();
            MD.ParametriWatermark_Collection lParam = new MD.ParametriWatermark_Collection();
            try
            {
                // A null result from the data layer leaves the list empty; null is returned only
                // after a logged exception.
                lParam = MD.ParametriWatermark.GetByCategoria(codCategoria);
                if (lParam != null)
                    foreach (MD.ParametriWatermark riga in lParam)
                    {
                        ClsParametriWatermark wk = new ClsParametriWatermark();
                        wk.CodCategoria = Convert.ToInt32(codCategoria);
                        wk.Progressivo = riga.Progressivo;
                        wk.Utilizzo = riga.Utilizzo;
                        wk.Valore = riga.Valore;
                        wk.NumCampo= riga.NumCampo;
                        wk.Lunghezza = riga.Lunghezza;
                        wk.FontWatermark = riga.FontWatermark;
                        // Colour, page and positions come from the NN_ properties of the entity,
                        // not from the plain ones used when saving.
                        wk.ArgbFontWatermark = riga.NN_ArgbFontWatermark;
                        wk.Pagina = riga.NN_Pagina;
                        wk.Pos_X = riga.NN_Pos_X;
                        wk.Pos_Y = riga.NN_Pos_Y;
                        // ToSN is applied here in the opposite direction to SetParametriWatermark,
                        // turning the stored flag back into a bool.
                        wk.FlTuttePagine = riga.FlTuttePagine.ToSN();
                        wk.FlPrompt = riga.FlPrompt.ToSN();
                        param.Add(wk);
                    }
                return param;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetParametriWatermarkByCateg");
                return null;
            }            
        }

        /// <summary>
        /// Restituisce la lista dei valori che codificano la colonna Utilizzo per la griglia parametri
        /// </summary>
        /// <returns></returns>
        public static Dictionary<string, string> GetValoriUtilizzo()
        {
            // A new dictionary is built on each call. Its keys are the codes tested in
            // ValidaParametriWatermark and its values are the labels for the grid.
            return new Dictionary<string, string>() { { "CAT", "Campo Categoria" }, { "COS", "Costante fissa" } };
        }

        /// <summary>
        /// Riceve in input una lista di parametri watermark.
        /// Restituisce una lista di entità di tipo ParametriWatermark
        /// </summary>
        /// <param name="lParametriWatermark"></param>
        /// <returns></returns>
        public static List<MD.ParametriWatermark> GetListaRegoleParametriWatermark(List<ClsParametriWatermark> lParametriWatermark)
        {
            try
            {
                // A null input gives null, and an empty one gives an empty list.
                if (lParametriWatermark != null)
                {
                    List<MD.ParametriWatermark> lDatiToInsert = new List<MD.ParametriWatermark>();
                    foreach (ClsParametriWatermark x in lParametriWatermark)
                    {
                        // The entities are only built, not saved. Each keeps the rule's own
                        // CodCategoria, unlike SetParametriWatermark, which imposes the category
                        // passed to it.
                        MD.ParametriWatermark param = GetParametriWatermarkDb(x);
                        lDatiToInsert.Add(param);
                    }
                    return lDatiToInsert;
                }
                return null;
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaRegoleParametriWatermark");
                return null;
            } 
        }

        /// <summary>
        /// Copies every rule field onto a new data entity with the flags converted through ToSN,
        /// matching the field mapping used for inserts in SetParametriWatermark.
        /// </summary>
        static MD.ParametriWatermark GetParametriWatermarkDb(ClsParametriWatermark param)
        {
             
            return new MD.ParametriWatermark()
            {
                CodCategoria = param.CodCategoria,
                Progressivo = param.Progressivo,
                Utilizzo = param.Utilizzo,
                Valore = param.Valore,
                NumCampo = param.NumCampo,
                Lunghezza = param.Lunghezza,
                FontWatermark = param.FontWatermark,
                ArgbFontWatermark = param.ArgbFontWatermark,
                Pagina=param.Pagina,
                Pos_X=param.Pos_X,
                Pos_Y=param.Pos_Y,
                FlTuttePagine = param.FlTuttePagine.ToSN(),
                FlPrompt = param.FlPrompt.ToSN()
            };
        }
    }
}
