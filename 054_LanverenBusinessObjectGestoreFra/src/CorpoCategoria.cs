/*
 * Models one field definition of a category and moves it between this object form and
 * StrutturaProspettive rows, where every flag is stored as the text "S" or "N". The static
 * GetByCodice, GetByCodiceAllAssociabili and GetByPk methods read rows from StrutturaProspettive
 * and turn them into CorpoCategoria objects, while GetCorpoBF goes the other way for writing.
 * ValidaValore checks and normalizes a value typed for the field. ValidaRigaCorpoCategoria checks
 * the definition itself and ends by calling ValidaLunghezza and then ValidaValoreDefault. Failures
 * are reported through Utility.ClsException.GestException, and the method then returns false, null
 * or 0; exceptions are not rethrown.
 */
using System;
using System.Linq;
using Lanveren.BusinessObject.Utilities;
using Lanveren.Model.DB;
using System.Collections.Generic;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Questa Classe si occupa di gestire il Corpo Categoria
    /// </summary>
    public class CorpoCategoria : Cls_Base
    {
        #region Const

        private const string NomeClasse = "CorpoCategoria";

        #endregion

        #region Variabili
        /// <summary>
        /// Being static, this holds one value shared by every instance, not one value per object.
        /// </summary>
        public static object senderStatico;
        #endregion

        #region Variabili Private

        private int? codcategoria;
        private int? numCampo;
        private int? posizione;
        private int? codTabella;
        private int? codCampo;
        private int? codGruppo;
        private string nome;
        private string tipo;
        /// <summary>
        /// Nullable 16-bit length. ValidaRigaCorpoCategoria rejects null, and ValidaLunghezza fixes
        /// the allowed value for each type code.
        /// </summary>
        private Int16? lunghezza;
        /// <summary>
        /// This flag and the other bool fields map to "S" (true) and "N" (false) in
        /// StrutturaProspettive.
        /// </summary>
        private bool chiavePrimaria;
        private string valDefault;
        private bool campoAggiuntivo;
        private string descrizione;
        private bool univoco;
        private bool obbligatorio;
        private bool visibile;
        private bool campoDiSistema;
        /// <summary>
        /// Key into the Metadato table. When it is not blank, ValidaRigaCorpoCategoria requires the
        /// referenced metadato to exist and to match this field's Tipo and Lunghezza.
        /// </summary>
        private string metadato;
        /// <summary>
        /// GetCorpoBF, GetCorpoDB and GetByPk do not copy this field or mantieniVideo, so these two
        /// values live only on the in-memory object.
        /// </summary>
        private string tabellaBaseProvenienza;
        private bool nascondiAdUtente;
        private bool mantieniVideo;
        #endregion

        #region Costruttori

        /// <summary>
        /// Starts every new field as alphanumeric. Tipo must be set first, because the default
        /// value is derived from it by GetValDefaultByTipo; the default length comes from a
        /// separate call. Objects loaded from rows overwrite all three values.
        /// </summary>
        public CorpoCategoria(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
            this.Tipo = Utility.Tipo.GetAlfanumerico();
            this.valDefault = Utility.Tipo.GetValDefaultByTipo(Tipo);
            this.lunghezza = Utility.Tipo.GetDefaultLunghezza();
        }

        /// <summary>
        /// Same defaults as the sender constructor, but with no sender. The base class is built
        /// through its parameterless constructor.
        /// </summary>
        public CorpoCategoria()
        {
            this.senderPerGestore = null;
            this.Tipo = Utility.Tipo.GetAlfanumerico();
            this.valDefault = Utility.Tipo.GetValDefaultByTipo(Tipo);
            this.lunghezza = Utility.Tipo.GetDefaultLunghezza();
        }

        #endregion

        #region Gestione delle Proprietà

        /// <summary>
        /// Gets or sets the CodCategoria value.
        /// </summary>
        /// <value>The CodCategoria value.</value>
        public int? CodCategoria
        {
            get
            {
                return codcategoria;
            }

            set
            {
                codcategoria = value;
            }
        }

        /// <summary>
        /// Gets or sets the NumCampo value.
        /// </summary>
        /// <value>The NumCampo value.</value>
        public int? NumCampo
        {
            get
            {
                return numCampo;
            }

            set
            {
                numCampo = value;
            }
        }

        /// <summary>
        /// Gets or sets the Posizione value.
        /// </summary>
        /// <value>The Posizione value.</value>
        public int? Posizione
        {
            get
            {
                return posizione;
            }

            set
            {
                posizione = value;
            }
        }

        /// <summary>
        /// Gets or sets the CodTabella value.
        /// </summary>
        /// <value>The CodTabella value.</value>
        public int? CodTabella
        {
            get
            {
                return codTabella;
            }

            set
            {
                codTabella = value;
            }
        }

        /// <summary>
        /// Gets or sets the CodCampo value.
        /// </summary>
        /// <value>The CodCampo value.</value>
        public int? CodCampo
        {
            get
            {
                return codCampo;
            }

            set
            {
                codCampo = value;
            }
        }

        /// <summary>
        /// Gets or sets the CodGruppo value.
        /// </summary>
        /// <value>The CodGruppo value.</value>
        public int? CodGruppo
        {
            get
            {
                return codGruppo;
            }

            set
            {
                codGruppo = value;
            }
        }

        /// <summary>
        /// Gets or sets the Nome value.
        /// </summary>
        /// <value>The Nome value.</value>
        public string Nome
        {
            get
            {
                return nome;
            }

            set
            {
                nome = value;
            }
        }

        /// <summary>
        /// Gets or sets the Tipo value.
        /// </summary>
        /// <value>The Tipo value.</value>
        public string Tipo
        {
            get
            {
                return tipo;
            }

            // The setter only stores the code. It does not recompute valDefault or lunghezza, so
            // after a type change those keep their earlier values until the caller sets them as
            // well.
            set
            {
                tipo = value;
            }
        }

        /// <summary>
        /// Gets or sets the Lunghezza value.
        /// </summary>
        /// <value>The Lunghezza value.</value>
        public Int16? Lunghezza
        {
            get
            {
                return lunghezza;
            }

            set
            {
                lunghezza = value;
            }
        }

        /// <summary>
        /// Gets or sets the ChiavePrimaria value.
        /// </summary>
        /// <value>The ChiavePrimaria value.</value>
        public bool ChiavePrimaria
        {
            get
            {
                return chiavePrimaria;
            }

            set
            {
                chiavePrimaria = value;
            }
        }

        /// <summary>
        /// Gets or sets the ValDefault value.
        /// </summary>
        /// <value>The ValDefault value.</value>
        public string ValDefault
        {
            get
            {
                return valDefault;
            }

            set
            {
                valDefault = value;
            }
        }

        /// <summary>
        /// Gets or sets the CampoAggiuntivo value.
        /// </summary>
        /// <value>The CampoAggiuntivo value.</value>
        public bool CampoAggiuntivo
        {
            get
            {
                return campoAggiuntivo;
            }

            set
            {
                campoAggiuntivo = value;
            }
        }

        /// <summary>
        /// Gets or sets the Descrizione value.
        /// </summary>
        /// <value>The Descrizione value.</value>
        public string Descrizione
        {
            get
            {
                return descrizione;
            }

            set
            {
                descrizione = value;
            }
        }

        /// <summary>
        /// Gets or sets the Univoco value.
        /// </summary>
        /// <value>The Univoco value.</value>
        public bool Univoco
        {
            get
            {
                return univoco;
            }

            set
            {
                univoco = value;
            }
        }

        /// <summary>
        /// Gets or sets the Obbligatorio value.
        /// </summary>
        /// <value>The Obbligatorio value.</value>
        public bool Obbligatorio
        {
            get
            {
                return obbligatorio;
            }

            set
            {
                obbligatorio = value;
            }
        }

        /// <summary>
        /// Gets or sets the Visibile value.
        /// </summary>
        /// <value>The Visibile value.</value>
        public bool Visibile
        {
            get
            {
                return visibile;
            }

            set
            {
                visibile = value;
            }
        }

        /// <summary>
        /// Gets or sets the CampoDiSistema value.
        /// </summary>
        /// <value>The CampoDiSistema value.</value>
        public bool CampoDiSistema
        {
            get
            {
                return campoDiSistema;
            }

            set
            {
                campoDiSistema = value;
            }
        }

        /// <summary>
        /// Gets or sets the Metadato value.
        /// </summary>
        /// <value>The Metadato value.</value>
        public string Metadato
        {
            get
            {
                return metadato;
            }

            set
            {
                metadato = value;
            }
        }

        /// <summary>
        /// Gets or sets the TabellaBaseProvenienza value.
        /// </summary>
        /// <value>The TabellaBaseProvenienza value.</value>
        public string TabellaBaseProvenienza
        {
            get
            {
                return tabellaBaseProvenienza;
            }

            set
            {
                tabellaBaseProvenienza = value;
            }
        }

        /// <summary>
        /// Gets or sets the NascondiAdUtente value.
        /// </summary>
        /// <value>The NascondiAdUtente value.</value>
        public bool NascondiAdUtente
        {
            get
            {
                return nascondiAdUtente;
            }

            set
            {
                nascondiAdUtente = value;
            }
        }

        /// <summary>
        /// Gets or sets the MantieniVideo value.
        /// </summary>
        /// <value>The MantieniVideo value.</value>
        public bool MantieniVideo
        {
            get
            {
                return mantieniVideo;
            }

            set
            {
                mantieniVideo = value;
            }
        }
        #endregion

        #region Gestione delle Validazioni

        /// <summary>
        /// Checks a raw value against this field's definition and, on success, writes a normalized
        /// text to valRet: a reparsed number, a date as dd/MM/yyyy, or text with '|' replaced. The
        /// steps run in this order: length, required-but-empty, type conversion, then non-zero for
        /// required numbers. The first failing step logs its message and returns false. For a Tipo
        /// outside the four handled types, valRet stays empty even though the method returns true.
        /// </summary>
        public bool ValidaValore(string valore, out string valRet, bool ControlliObbligatorieta)
        {
            valRet = string.Empty;
            try
            {
                // The comparison is lifted over the nullable Lunghezza: when Lunghezza is null it
                // yields false and the length check is skipped. Decimal and date values are
                // exempt, since their defined lengths are 0 and 10. Example: with Lunghezza 9,
                // "1234567890" has length 10, which is more than 9, so it is rejected. A null
                // valore throws here and ends in the outer catch.
                if (valore.Length > Lunghezza && !Tipo.Equals(Utility.Tipo.GetVirgolaMobile()) && !Tipo.Equals(Utility.Tipo.GetData()))
                {
                    Utility.ClsException.GestException("Il campo " + this.Descrizione + " non può avere un numero di caratteri\\cifre superiore a " + Lunghezza.ToString(), Utility.enumErrorType.ERRORE, "ValidaValore");
                    return false;
                }

                // This applies only to required non-system fields when ControlliObbligatorieta is
                // true, and only to the exact empty string. A value made only of spaces passes
                // this step.
                if ((this.Obbligatorio && (!this.CampoDiSistema)) && ControlliObbligatorieta && valore == string.Empty)
                {
                    Utility.ClsException.GestException("Il campo " + this.Descrizione + " deve essere valorizzato. ", Utility.enumErrorType.ERRORE, "ValidaValore");
                    return false;
                }

                // Holds the parsed number for the zero check further down. It stays 0 for
                // non-numeric types, but that check only looks at numeric types.
                decimal nTemp = 0;

                // Validazione tipo di dato INT
                if (Tipo.Equals(Utility.Tipo.GetIntero()))
                {
                    try
                    {
                        // Int64 parsing allows surrounding whitespace and a sign, so " +007"
                        // normalizes to "7". "12.5" or "abc" throws and reaches the catch. The
                        // empty string also throws, so an empty integer fails here even when
                        // ControlliObbligatorieta is false.
                        valRet = Convert.ToInt64(valore).ToString();

                        nTemp = Convert.ToDecimal(valore);
                    }
                    catch
                    {
                        string msgErrore = "Il campo " + this.descrizione + " necessita di valori numerici";

                        // The special message is chosen when the description, lowered to lower
                        // case, equals "numero documento". A null description would throw inside
                        // this catch and be handled by the outer catch instead.
                        if (this.descrizione.ToLower() == "numero documento")
                        {
                            msgErrore = "Non è stato possibile estrarre dall'XML il numero documento, impostare correttamente le apposite regole dal menu: Struttura Archivio > Mappatura XML";
                        }

                        Utility.ClsException.GestException(msgErrore, Utility.enumErrorType.ERRORE, "ValidaValore");
                        return false;
                    }
                }

                // Validazione tipo di dato DECIMAL
                if (Tipo.Equals(Utility.Tipo.GetVirgolaMobile()))
                {
                    try
                    {
                        valRet = Convert.ToDouble(valore).ToString();

                        nTemp = Convert.ToDecimal(valore);

                    }
                    catch
                    {
                        Utility.ClsException.GestException("Il campo " + this.descrizione + " necessita di valori numerici", Utility.enumErrorType.ERRORE, "ValidaValore");
                        return false;
                    }
                }

                //Validazione tipo di dato STRING
                if (Tipo.Equals(Utility.Tipo.GetAlfanumerico()))
                {
                    // Each '|' becomes '!', so "A|B" is returned as "A!B". The swap keeps the same
                    // character count, so the earlier length check still holds for the result.
                    valore = valore.Replace("|", "!");
                    valRet = valore;
                }
                //Validazione tipo di dato DATA
                else if (this.tipo.Equals(Utility.Tipo.GetData()))
                {
                    try
                    {
                        // An empty date falls back to the field's default. A null default converts
                        // to DateTime.MinValue. A default that does not parse as a date, such as
                        // the "*" that ValidaValoreDefault accepts, throws and ends in the catch
                        // below.
                        if (string.IsNullOrEmpty(valore)) { valore = this.ValDefault; }

                        DateTime dt = Convert.ToDateTime(valore);
                        // In a .NET custom format the '/' stands for the current culture's date
                        // separator, so the exact separator in valRet depends on that culture.
                        valRet = dt.ToString("dd/MM/yyyy");
                    }
                    catch
                    {
                        Utility.ClsException.GestException("Formato data non valido", Utility.enumErrorType.ERRORE, "ValidaValore");
                        return false;
                    }
                }

                // A required numeric field may not hold zero. "0", "0,0" or "-0" all give nTemp ==
                // 0 and are rejected. Other types skip this test.
                if ((this.Obbligatorio && (!this.CampoDiSistema)) && ControlliObbligatorieta)
                {
                    if (Tipo.Equals(Utility.Tipo.GetIntero()) || Tipo.Equals(Utility.Tipo.GetVirgolaMobile()))
                    {
                        if (nTemp == 0)
                        {
                            Utility.ClsException.GestException("Il campo " + this.Descrizione + " deve essere valorizzato diverso da zero. ", Utility.enumErrorType.ERRORE, "ValidaValore");
                            return false;
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                // Catches anything the earlier steps did not, such as a null valore or a null
                // Tipo. It logs the full exception text instead of a field-specific message.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaValore");
                return false;
            }
        }

        #endregion

        #region Gestione delle Funzioni Facade

        /// <summary>
        /// Loads every field row of the category and maps each one through GetCorpoDB. If the
        /// underlying query returns null, the foreach throws and the method returns null, not an
        /// empty collection. A row whose mapping fails is added as a null element.
        /// </summary>
        public static CorpoCategoria_Collection GetByCodice(object codiceCategoria)
        {
            try
            {
                CorpoCategoria_Collection col = new CorpoCategoria_Collection();

                foreach (StrutturaProspettive ob in StrutturaProspettive.GetByCodice(codiceCategoria))
                {
                    col.Add(CorpoCategoria.GetCorpoDB(ob));
                }

                return col;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodice");
                return null;
            }
        }

        /// <summary>
        /// Ritorna la lista dei campi del documento ordinati
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <param name="colOrder"></param>
        /// <returns></returns>
        public static CorpoCategoria_Collection GetByCodice(object codiceCategoria, string colOrder)
        {
            // Same as the overload above, except that colOrder is passed on to
            // StrutturaProspettive.GetByCodice so the rows arrive in that order.
            try
            {
                CorpoCategoria_Collection col = new CorpoCategoria_Collection();

                foreach (StrutturaProspettive ob in StrutturaProspettive.GetByCodice(codiceCategoria, colOrder))
                {
                    col.Add(CorpoCategoria.GetCorpoDB(ob));
                }

                return col;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodice");
                return null;
            }
        }

        /// <summary>
        /// Ritorna la lista dei campi del documento ordinati
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <param name="colOrder"></param>
        /// <returns></returns>
        public static CorpoCategoria_Collection GetByCodiceAllAssociabili(object codiceCategoria, string colOrder, List<int> listaCampiAssociat, bool bAllCampiTabBase)
        {
            // Returns the non-system fields of a category that can be associated. A field
            // qualifies if its NumCampo is in listaCampiAssociat, if it has no base table
            // (CodTabella null or 0), or if it belongs to a base table and is either a primary key
            // or bAllCampiTabBase is true. Example: a base-table field that is not a key and is
            // not in the list is kept only when bAllCampiTabBase is true.
            try
            {
                CorpoCategoria_Collection col = new CorpoCategoria_Collection();

                // A null or 0 category gives an empty collection. A value that Convert.ToInt32
                // cannot convert throws, and the method returns null.
                if (codiceCategoria == null || Convert.ToInt32(codiceCategoria) == 0)
                {
                    return col;
                }

                var listaCampi = StrutturaProspettive.GetByCodice(codiceCategoria, colOrder);

                if (listaCampi != null)
                {
                    foreach (StrutturaProspettive ob in listaCampi)
                    {
                        // Only rows whose flag is exactly "N" are considered. Rows with "S", or
                        // any other text, are skipped completely.
                        if (ob.CampoDiSistema == "N")
                        {
                            //Se il numCampo corrente e' tra i campi associati lo aggiungo
                            if (listaCampiAssociat != null)
                            {
                                // Reading .Value throws when a row has a null NumCampo, which
                                // makes the whole method return null. The continue that follows
                                // stops a listed field from being added a second time by the
                                // checks below.
                                if (listaCampiAssociat.Contains(ob.NumCampo.Value))
                                {
                                    col.Add(CorpoCategoria.GetCorpoDB(ob));
                                    continue;
                                }
                            }

                            if (ob.CodTabella == null || ob.CodTabella.Value == 0) //Campo di tipo GESTORE
                            {
                                col.Add(CorpoCategoria.GetCorpoDB(ob));
                            }
                            else if (ob.ChiavePrimaria == "S" | bAllCampiTabBase)
                            {
                                //Il campo è chiave primaria o sono richiesti tutti i campi della tabella base
                                col.Add(CorpoCategoria.GetCorpoDB(ob));
                            }
                        }
                    }
                }

                return col;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodiceAllAssociabili");
                return null;
            }
        }

        /// <summary>
        /// Ritorna un oggetto della classe StrutturaProspettive dalla classe Corpo Categoria
        /// </summary>
        /// <param name="t"></param>
        /// <returns></returns>
        public static StrutturaProspettive GetCorpoBF(CorpoCategoria t)
        {
            // Builds a StrutturaProspettive row from this object for persistence. Each bool
            // becomes "S" or "N", and CodCategoria is written to CodScheda. A null argument throws
            // inside the try, so the method returns null.
            try
            {
                StrutturaProspettive ob = new StrutturaProspettive();

                ob.CampoAggiuntivo = t.CampoAggiuntivo ? "S" : "N";
                ob.CampoDiSistema = t.CampoDiSistema ? "S" : "N";
                ob.ChiavePrimaria = t.ChiavePrimaria ? "S" : "N";
                ob.CodCampo = t.CodCampo;
                ob.CodScheda = t.CodCategoria;
                ob.CodGruppo = t.CodGruppo;
                ob.CodTabella = t.CodTabella;
                ob.Descrizione = t.Descrizione;
                ob.Lunghezza = t.Lunghezza;
                ob.Metadato = t.Metadato;
                ob.NascondiAdUtente = t.NascondiAdUtente ? "S" : "N";
                ob.Nome = t.Nome;
                ob.NumCampo = t.NumCampo;
                ob.Obbligatorio = t.Obbligatorio ? "S" : "N";
                ob.Posizione = t.Posizione;
                ob.Tipo = t.Tipo;
                ob.Univoco = t.Univoco ? "S" : "N";
                ob.ValDefault = t.ValDefault;
                ob.Visibile = t.Visibile ? "S" : "N";

                return ob;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetCorpoBF");
                return null;
            }
        }

        /// <summary>
        /// Ritorna un oggetto della classe Corpo Categoria dalla classe StrutturaProspettive
        /// </summary>
        /// <param name="t"></param>
        /// <returns></returns>
        private static CorpoCategoria GetCorpoDB(StrutturaProspettive t)
        {
            // The inverse of GetCorpoBF. Any flag text other than exactly "S", including "s" and
            // null, becomes false. Tipo, ValDefault and Lunghezza replace the alphanumeric
            // defaults set by the constructor, so the loaded object reflects the row only.
            try
            {
                CorpoCategoria ob = new CorpoCategoria(null);

                ob.CampoAggiuntivo = t.CampoAggiuntivo == "S" ? true : false;
                ob.CampoDiSistema = t.CampoDiSistema == "S" ? true : false;
                ob.ChiavePrimaria = t.ChiavePrimaria == "S" ? true : false;
                ob.CodCampo = t.CodCampo;
                ob.CodCategoria = t.CodScheda;
                ob.CodGruppo = t.CodGruppo;
                ob.CodTabella = t.CodTabella;
                ob.Descrizione = t.Descrizione;
                ob.Lunghezza = t.Lunghezza;
                ob.Metadato = t.Metadato;
                ob.NascondiAdUtente = t.NascondiAdUtente == "S" ? true : false;
                ob.Nome = t.Nome;
                ob.NumCampo = t.NumCampo;
                ob.Obbligatorio = t.Obbligatorio == "S" ? true : false;
                ob.Posizione = t.Posizione;
                ob.Tipo = t.Tipo;
                ob.Univoco = t.Univoco == "S" ? true : false;
                ob.ValDefault = t.ValDefault;
                ob.Visibile = t.Visibile == "S" ? true : false;

                return ob;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetCorpoDB");
                return null;
            }
        }

        /// <summary>
        /// Cerca che non ci siano caratteri speciali all'interno del nome del campo
        /// </summary>
        /// <returns></returns>
        internal bool ValidaNomeCampo()
        {
            // The checks run on Descrizione, not on Nome, and reject any of the characters , [ ] '
            // and !. There is no try here, so a null Descrizione throws straight to the caller.
            if (Descrizione.Contains(','))
                return false;
            if (Descrizione.Contains('['))
                return false;
            if (Descrizione.Contains(']'))
                return false;
            if (Descrizione.Contains('\''))
                return false;
            if (Descrizione.Contains('!'))
                return false;

            return true;
        }

        /// <summary>
        /// Checks a field definition before it is saved and stops at the first problem. It sets
        /// nomeColonna to the name of the column that failed, so the caller can point to it. The
        /// order is: Nome, then null Lunghezza, Posizione and Tipo, then agreement with the
        /// metadato, then a valid Tipo code, and then the per-type length and default rules.
        /// ValidaLunghezza and ValidaValoreDefault log their own messages, so here only the column
        /// name is set.
        /// </summary>
        public bool ValidaRigaCorpoCategoria(out string nomeColonna)
        {
            nomeColonna = string.Empty;

            if (this.Nome == null || this.Nome == string.Empty)
            {
                nomeColonna = "Nome";
                Utility.ClsException.GestException("Nome è obbligatorio.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            if (Lunghezza == null)
            {
                nomeColonna = "Lunghezza";
                Utility.ClsException.GestException("La lunghezza non può essere nulla.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            if (Posizione == null)
            {
                nomeColonna = "Posizione";
                Utility.ClsException.GestException("Il campo Posizione non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            if (Tipo == null || Tipo == string.Empty)
            {
                nomeColonna = "Tipo";
                Utility.ClsException.GestException("Il campo Tipo non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            try
            {
                Convert.ToInt32(this.Lunghezza);
            }
            catch
            {
                nomeColonna = "Lunghezza";
                Utility.ClsException.GestException("Il campo Lunghezza deve essere un valore intero", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            // Controllo che il valore del metadato inserito sia presente nella tabella dei metadati
            if (this.Metadato != null && !this.Metadato.Trim().Equals(string.Empty))
            {
                // A lookup by primary key. Null means no metadato row has this key, and in that
                // case the type and length comparisons below are never reached.
                Lanveren.Model.DB.Metadato met = Lanveren.Model.DB.Metadato.GetByPk(this.Metadato);
                if (met == null)
                {
                    nomeColonna = "Metadato";
                    Utility.ClsException.GestException("Il valore del Metadato non esiste nella tabella.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                    return false;
                }
                if (!this.Tipo.Equals(met.Tipo))
                {
                    nomeColonna = "Tipo";
                    Utility.ClsException.GestException("Il Tipo del metadato non corrisponde al Tipo della riga.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                    return false;
                }
                // This comparison is lifted over nullables. Lunghezza is known to be non-null at
                // this point, so a metadato with a null length counts as a mismatch.
                if (this.Lunghezza != met.Lunghezza)
                {
                    nomeColonna = "Lunghezza";
                    Utility.ClsException.GestException("La lunghezza del metadato non corrisponde alla Lunghezza della riga.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                    return false;
                }
            }

            try
            {
                Convert.ToInt32(this.Posizione);
            }
            catch
            {
                nomeColonna = "Posizione";
                Utility.ClsException.GestException("Il campo Posizione deve essere un valore intero", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            //Verifica che il campo tipo contenga un valore ammissibile
            if (!Utility.Tipo.IsTipoValido(this.Tipo))
            {
                nomeColonna = "Tipo";
                Utility.ClsException.GestException("Il campo Tipo ammette i valori: " + Lanveren.BusinessObject.Utilities.Utility.Tipo.ValoriAmmessi(), Utility.enumErrorType.ERRORE, "ValidaRigaCorpoCategoria");
                return false;
            }

            // Verifica che la lunghezza in base al tipo sia rispettata
            if (!ValidaLunghezza())
            {
                nomeColonna = "Lunghezza";
                return false;
            }

            // Verifica che il valore di default in base al tipo sia rispettata
            if (!ValidaValoreDefault())
            {
                nomeColonna = "ValDefault";
                return false;
            }

            return true;

        }

        /// <summary>
        /// Enforces a fixed length for each type code: N must be 9, D must be 10, V must be 0, and
        /// A must be between 1 and 4000, or between 1 and 256 for a primary key. Codes outside
        /// these four pass without a check. Example: an alphanumeric primary key of length 300
        /// fails, while the same length on a non-key field passes.
        /// </summary>
        private bool ValidaLunghezza()
        {
            // Tipo numerico la lunghezza deve essere 9
            if (this.Tipo == "N" && this.Lunghezza != 9)
            {
                Utility.ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo numerico deve essere 9.", Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                return false;
            }
            // Tipo data la lunghezza deve essere 10
            if (this.Tipo == "D" && this.Lunghezza != 10)
            {
                Utility.ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo data deve essere 10.", Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                return false;
            }
            // Tipo decimale la lunghezza deve essere 0 (sempre 0 per virgola mobile (DOUBLE))
            if (this.Tipo == "V" && this.Lunghezza != 0)
            {
                Utility.ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo decimale deve essere 0.", Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                return false;
            }
            // Tipo alfanumerico la lunghezza deve essere min 1 e max 256 se è chiave primaria di tipo alfanumerico
            // altrimenti lunghezza min 1 e max 4000
            if (this.Tipo == "A")
            {
                if (this.ChiavePrimaria)
                {
                    if (this.Lunghezza < 1 || this.Lunghezza > 256)
                    {
                        Utility.ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico chiave primaria deve essere min 1 e max 256.", Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                        return false;
                    }
                }
                // This also runs for primary keys. Once a key has passed the stricter 1–256 range,
                // it cannot fail this wider one.
                if (this.Lunghezza < 1 || this.Lunghezza > 4000)
                {
                    Utility.ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico deve essere compresa tra 1 e 4000.", Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Checks that the default value fits the type code: it must convert to an int for N, to a
        /// decimal for V, and to a date for D. A null default converts to 0 and passes for N and V,
        /// but the empty string throws and fails. Alphanumeric defaults are not checked.
        /// </summary>
        private bool ValidaValoreDefault()
        {
            // Tipo numerico il valore di default deve essere convertibile in intero
            if (this.Tipo == "N")
            {
                try
                {
                    Convert.ToInt32(this.ValDefault);
                }
                catch
                {
                    Utility.ClsException.GestException("Valore di default non corretto per un tipo numerico.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }
            // Tipo decimale il valore di default deve essere convertibile in decimale
            if (this.Tipo == "V")
            {
                try
                {
                    Convert.ToDecimal(this.ValDefault);
                }
                catch
                {
                    Utility.ClsException.GestException("Valore di default non corretto per un tipo decimale.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }
            // Tipo data il valore di default deve essere convertibile in data
            if (this.Tipo == "D")
            {
                try
                {

                    // "*" is accepted as a date default without parsing. A null default throws on
                    // Trim, and the catch below turns that into a failure.
                    if (this.ValDefault.Trim() != "*")
                    {
                        Convert.ToDateTime(this.ValDefault);
                    }
                }
                catch
                {
                    Utility.ClsException.GestException("Valore di default non corretto per un tipo data.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Counts the field rows that use a given base table. It returns 0 for a null code, a null
        /// result or any exception, so a 0 result does not tell these cases apart from a table that
        /// really has no fields.
        /// </summary>
        public static int GetCountByCodiceTabellaBase(int? CodTabellaBase)
        {
            try
            {
                if (CodTabellaBase.HasValue)
                {
                    var col = StrutturaProspettive.GetByCodiceTabella(CodTabellaBase);

                    if (col != null)
                        return col.Count();
                    else
                        return 0;
                }
                else
                    return 0;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetCountByCodiceTabellaBase");
                return 0;
            }
        }

        /// <summary>
        /// When no row matches, this returns a freshly built object with the constructor defaults
        /// and with CodCategoria and NumCampo still null, not a null reference. Callers can detect
        /// the miss through those null codes. Null is returned only on an exception. On a match,
        /// the two codes come from the parameters, not from the row.
        /// </summary>
        public static CorpoCategoria GetByPk(int CodCategoria, int NumCampo)
        {
            try
            {
                CorpoCategoria ob = new CorpoCategoria(null);

                var g = StrutturaProspettive.GetByPk(CodCategoria, NumCampo);

                if (g != null)
                {
                    ob.CampoAggiuntivo = g.CampoAggiuntivo == "S" ? true : false;
                    ob.CampoDiSistema = g.CampoDiSistema == "S" ? true : false;
                    ob.NascondiAdUtente = g.NascondiAdUtente == "S" ? true : false;
                    ob.ChiavePrimaria = g.ChiavePrimaria == "S" ? true : false;
                    ob.CodCampo = g.CodCampo;
                    ob.CodCategoria = CodCategoria;
                    ob.CodGruppo = g.CodGruppo;
                    ob.CodTabella = g.CodTabella;
                    ob.Descrizione = g.Descrizione;
                    ob.Lunghezza = g.Lunghezza;
                    ob.Nome = g.Nome;
                    ob.NumCampo = NumCampo;
                    ob.Obbligatorio = g.Obbligatorio == "S" ? true : false;
                    ob.Posizione = g.Posizione;
                    ob.Tipo = g.Tipo;
                    ob.Univoco = g.Univoco == "S" ? true : false;
                    ob.ValDefault = g.ValDefault;
                    ob.Visibile = g.Visibile == "S" ? true : false;
                }

                return ob;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// This is a shallow memberwise copy. The fields declared in this class are nullable
        /// numbers, bools and immutable strings, so changing one on the copy leaves the original
        /// untouched. Fields inherited from Cls_Base are copied in the same memberwise way.
        /// </summary>
        public CorpoCategoria Clone()
        {
            return (CorpoCategoria)this.MemberwiseClone();
        }

        #endregion

    }

    /// <summary>
    /// Classe di collections di Corpo Categoria
    /// </summary>
    [Serializable]
    public class CorpoCategoria_Collection : List<CorpoCategoria>
    {
        /// <summary>
        /// This is separate from Count and intended to carry a total row count for paging. The
        /// loading methods in this file never set it, so on the collections they return it stays 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public CorpoCategoria_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }

}
