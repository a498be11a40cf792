/*
 * Turns one CampiTabella model row, a field definition made of type, length, key and S/N flags,
 * into a business object and checks that the definition hangs together. Each static getter runs
 * one CampiTabella lookup and passes the result through GetCampiTabellaBF. If the lookup throws,
 * the getter logs the exception text through ClsException.GestException and returns null, so null
 * can mean either not found or failed. IsColonnaDiSistema and
 * GetValoreSistemaPerColonnaTabellaBase run the same ordered tests on the name and the
 * autoincrement flag, and the second stores its pick in ValorePerAlimenta.
 * ValidaRigaCorpoTabellaBase runs presence checks, then value checks, then ValidaLunghezza and
 * ValidaValoreDefault, and stops at the first failure.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Linq;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class CorpoTabellaBase : Cls_Base
    {

        /// <summary>
        /// Oggetto statico per definire l'origine dell'oggetto
        /// </summary>
        public static object senderStatico;

        #region Costruttori

        public CorpoTabellaBase()
        {
        }

        public CorpoTabellaBase(object sender) : base(sender)
        {
        }

        #endregion

        #region Variabili

        private const string NomeClasse = "CorpoTabellaBase";

        /// <summary>
        /// Holds the value last chosen by GetValoreSistemaPerColonnaTabellaBase. It is per
        /// instance, so each column object keeps its own value.
        /// </summary>
        private object valorePerAlimenta;
        public object ValorePerAlimenta
        {
            get { return valorePerAlimenta; }
            set { valorePerAlimenta = value; }
        }

        #endregion

        #region Variabili

        private int? posizione;
        private int? codTabella;
        private int? codCampo;
        private string nome;
        private string descrizioneCategoria;
        /// <summary>
        /// Type code. ValidaLunghezza and ValidaValoreDefault act on N (numeric), D (date), V
        /// (decimal) and A (alphanumeric), and any other code passes both.
        /// </summary>
        private string tipo;
        private Int16? lunghezza;
        /// <summary>
        /// ChiavePrimaria, Univoco, Obbligatorio, Visibile and Autoincrementante are string flags
        /// that ValidaRigaCorpoTabellaBase accepts only as exactly "S" or "N".
        /// </summary>
        private string chiavePrimaria;
        private string valDefault;
        private string univoco;
        private string obbligatorio;
        private string visibile;
        private string autoincrementante;
        /// <summary>
        /// Key into the Metadato table. When it is non-empty, validation requires that row to exist
        /// and to match this column's Tipo and Lunghezza.
        /// </summary>
        private string metadato;
        private string campoOggettoBus;

        #endregion


        #region Proprietà

        public int? Posizione
        {
            get { return posizione; }
            set { posizione = value; }
        }


        public int? CodTabella
        {
            get { return codTabella; }
            set { codTabella = value; }
        }

        public int? CodCampo
        {
            get { return codCampo; }
            set { codCampo = value; }
        }

        public string Nome
        {
            get { return nome; }
            set { nome = value; }
        }

        public string DescrizioneCategoria
        {
            get { return descrizioneCategoria; }
            set { descrizioneCategoria = value; }
        }


        public string Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }

        public Int16? Lunghezza
        {
            get { return lunghezza; }
            set { lunghezza = value; }
        }

        public string ChiavePrimaria
        {
            get { return chiavePrimaria; }
            set { chiavePrimaria = value; }
        }

        public string ValDefault
        {
            get { return valDefault; }
            set { valDefault = value; }
        }

        public string Univoco
        {
            get { return univoco; }
            set { univoco = value; }
        }

        public string Obbligatorio
        {
            get { return obbligatorio; }
            set { obbligatorio = value; }
        }

        public string Visibile
        {
            get { return visibile; }
            set { visibile = value; }
        }

        public string Autoincrementante
        {
            get { return autoincrementante; }
            set { autoincrementante = value; }
        }

        public string Metadato
        {
            get { return metadato; }
            set { metadato = value; }
        }

        public string CampoOggettoBus
        {
            get { return campoOggettoBus; }
            set { campoOggettoBus = value; }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Like every static getter here, it returns null both when CampiTabella finds nothing,
        /// because GetCampiTabellaBF maps null to null, and when the lookup throws. In the second
        /// case the exception text is logged under this method's name first.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceNumCampo(int iCodice, int iNumCampo)
        {
            try
            {
                return GetCampiTabellaBF(CampiTabella.GetByCodiceNumCampo(iCodice, iNumCampo));
            }
            catch (Exception ex)
            {
                //Err
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodiceNumCampo");
                return null;
            }

        }

        /// <summary>
        /// Returns the field's Nome, string.Empty when no field matches, and null when the lookup
        /// throws, so a caller can tell not-found apart from failure.
        /// </summary>
        public static string GetNomeCampoByCodiceTabellaCodiceCampo(int CodiceCorrente, int codCampo)
        {
            try
            {
                CorpoTabellaBase CampoTabella = GetCampiTabellaBF(CampiTabella.GetByCodiceTabellaCodiceCampo(CodiceCorrente, codCampo));
                if (CampoTabella != null)
                    return CampoTabella.Nome;
                else
                    return string.Empty;
            }
            catch (Exception ex)
            {
                //Err
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetNomeCampoByCodiceTabellaCodiceCampo");
                return null;
            }

        }

        /// <summary>
        /// Metodo che restituisce un oggetto di tipo CampiTabella corrispondente alla
        /// chiave primaria passata come parametro.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceTabellaCodiceCampo(int CodiceCorrente, int codCampo)
        {
            try
            {
                return GetCampiTabellaBF(CampiTabella.GetByCodiceTabellaCodiceCampo(CodiceCorrente, codCampo));
            }
            catch (Exception ex)
            {
                //Err
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodiceTabellaCodiceCampo");
                return null;
            }

        }

        /// <summary>
        /// Matches by table code and field name. Null handling is the same as in the other getters.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceNomeCampo(int CodiceCorrente, string NomeCampo)
        {
            try
            {
                return GetCampiTabellaBF(CampiTabella.GetByCodiceNomeCampo(CodiceCorrente, NomeCampo));
            }
            catch (Exception ex)
            {
                //Err
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByCodiceNomeCampo");
                return null;
            }

        }

        /// <summary>
        /// Metodo di conversione model -> business object.
        /// </summary>
        private static CorpoTabellaBase GetCampiTabellaBF(CampiTabella campiTabellaDB)
        {
            try
            {
                // A null model row maps to null, and this is how the public getters return null
                // for a missing field.
                if (campiTabellaDB == null)
                {
                    return null;
                }

                // Twelve properties are copied. Metadato, DescrizioneCategoria and CampoOggettoBus
                // stay null on the result, so ValidaRigaCorpoTabellaBase skips the metadato check
                // for objects built here.
                return new CorpoTabellaBase()
                {
                    ChiavePrimaria = campiTabellaDB.ChiavePrimaria,
                    CodCampo = campiTabellaDB.CodCampo,
                    CodTabella = campiTabellaDB.CodTabella,
                    Lunghezza = campiTabellaDB.Lunghezza,
                    Nome = campiTabellaDB.Nome,
                    Obbligatorio = campiTabellaDB.Obbligatorio,
                    Posizione = campiTabellaDB.Posizione,
                    Tipo = campiTabellaDB.Tipo,
                    Univoco = campiTabellaDB.Univoco,
                    ValDefault = campiTabellaDB.ValDefault,
                    Visibile = campiTabellaDB.Visibile,
                    Autoincrementante = campiTabellaDB.Autoincrementante
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetCampiTabellaBF");
                return null;
            }
        }

        /// <summary>
        /// Looks up by the key pair, table code first and field code second.
        /// </summary>
        public static CorpoTabellaBase GetByPK(int codTabella, int codCampo)
        {
            try
            {
                return GetCampiTabellaBF(CampiTabella.GetByPk(codTabella, codCampo));
            }
            catch (Exception ex)
            {
                //Err
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }

        /// <summary>
        /// Counts a column as system-managed when it is named CodiceDitta or Importato, or its
        /// Autoincrementante flag is "S". Equals is called on nome and then on autoincrementante,
        /// so a null in either throws when that test is reached. The order of the tests matches
        /// GetValoreSistemaPerColonnaTabellaBase.
        /// </summary>
        public bool IsColonnaDiSistema()
        {
            if (nome.Equals("CodiceDitta"))
                return true;

            if (nome.Equals("Importato"))
                return true;

            if (autoincrementante.Equals("S"))
                return true;

            return false;
        }

        /// <summary>
        /// Picks the fill value with the same precedence as IsColonnaDiSistema: CodiceDitta gets
        /// ClsFramework.CodiceDitta, Importato gets "N", an autoincrementing column gets the next
        /// progressive, and anything else gets ValDefault. For example, a column named Importato
        /// yields "N" even when Autoincrementante is "S". The result is also stored in
        /// ValorePerAlimenta.
        /// </summary>
        public object GetValoreSistemaPerColonnaTabellaBase()
        {
            if (nome.Equals("CodiceDitta"))
            {
                ValorePerAlimenta = ClsFramework.CodiceDitta;
            }
            else if (nome.Equals("Importato"))
            {
                ValorePerAlimenta = "N";
            }
            else if (Autoincrementante.Equals("S"))
            {
                // The int progressive is boxed into the object property.
                ValorePerAlimenta = GetProgressivoAutoincrement();
            }
            else
            {
                ValorePerAlimenta = ValDefault;
            }

            return ValorePerAlimenta;
        }

        /// <summary>
        /// Passes codCampo first and codTabella second. Convert.ToInt32 on a null int? resolves to
        /// the object overload and yields 0, so an unset code is sent as 0.
        /// </summary>
        private int GetProgressivoAutoincrement()
        {
            return EntityDinamica.GetProgressivoTabellaBase(Convert.ToInt32(codCampo), Convert.ToInt32(codTabella));
        }

        /// <summary>
        /// Checks run in a fixed order and stop at the first failure. nomeColonna receives the
        /// column that failed, and most checks also log a message. Presence checks come first, so
        /// the later Equals calls on these strings never run on null. An empty string counts as
        /// missing, exactly like null.
        /// </summary>
        public bool ValidaRigaCorpoTabellaBase(out string nomeColonna)
        {
            // Stays empty on success, so the out value can be read whatever the result is.
            nomeColonna = string.Empty;

            //Obbligatorio
            if (this.Autoincrementante == null || this.Autoincrementante == String.Empty)
            {
                nomeColonna = "Autoincrementante";
                ClsException.GestException("Campo Autoincrementante è obbligatorio.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Obbligatorio
            if (this.Nome == null || this.Nome == String.Empty)
            {
                nomeColonna = "Nome";
                ClsException.GestException("Nome è obbligatorio.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Obbligatorio
            if (this.ChiavePrimaria == null || this.ChiavePrimaria == String.Empty)
            {
                nomeColonna = "ChiavePrimaria";
                ClsException.GestException("ChiavePrimaria è obbligatorio.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Non può essere null
            if (this.Lunghezza == null)
            {
                nomeColonna = "Lunghezza";
                ClsException.GestException("La lunghezza non può essere nulla.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Obbligatorio
            if (this.Obbligatorio == null || this.Obbligatorio == String.Empty)
            {
                nomeColonna = "Obbligatorio";
                return false;
            }

            //Non può essere null
            if (this.Posizione == null)
            {
                nomeColonna = "Posizione";
                ClsException.GestException("Il campo Posizione non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Non può essere null
            if (this.Tipo == null || this.Tipo == String.Empty)
            {
                nomeColonna = "Tipo";
                ClsException.GestException("Il campo Tipo non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Non può essere null
            if (this.Univoco == null || this.Univoco == String.Empty)
            {
                nomeColonna = "Univoco";
                ClsException.GestException("Il campo Univoco non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Non può essere null
            if (this.Visibile == null || this.Visibile == String.Empty)
            {
                nomeColonna = "Visibile";
                ClsException.GestException("Il campo Visibile non può essere nullo.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Valori S/N
            if (!this.Autoincrementante.Equals("S") && !this.Autoincrementante.Equals("N"))
            {
                nomeColonna = "Autoincrementante";
                ClsException.GestException("Il campo Autoincrementante ammette i valori S/N", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Valori S/N
            if (!this.ChiavePrimaria.Equals("S") && !this.ChiavePrimaria.Equals("N"))
            {
                nomeColonna = "ChiavePrimaria";
                ClsException.GestException("Il campo ChiavePrimaria ammette i valori S/N", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }


            try
            {
                Convert.ToInt32(this.Lunghezza);
            }
            catch
            {
                nomeColonna = "Lunghezza";
                ClsException.GestException("Il campo Lunghezza deve essere un valore intero", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            // The lookup runs only when Metadato is non-empty. The row must exist, and its Tipo
            // and Lunghezza must equal this column's. For example, Tipo "A" with length 50 against
            // a metadato of length 40 fails on Lunghezza.
            if (this.Metadato != null && !this.Metadato.Equals(String.Empty))
            {
                Lanveren.Model.DB.Metadato metadatoDB = Lanveren.Model.DB.Metadato.GetByPk(this.Metadato);

                if (metadatoDB == null)
                {
                    nomeColonna = "Metadato";
                    ClsException.GestException("Il valore del Metadato non esiste nella tabella.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                    return false;
                }

                if (!this.Tipo.Equals(metadatoDB.Tipo))
                {
                    nomeColonna = "Tipo";
                    ClsException.GestException("Il Tipo del metadato non corrisponde al Tipo della riga.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                    return false;
                }

                if (Convert.ToInt32(this.Lunghezza) != metadatoDB.Lunghezza)
                {
                    nomeColonna = "Lunghezza";
                    ClsException.GestException("La lunghezza del metadato non corrisponde alla Lunghezza della riga.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                    return false;
                }
            }

            //Valori S/N
            if (!this.Obbligatorio.Equals("S") && !this.Obbligatorio.Equals("N"))
            {
                nomeColonna = "Obbligatorio";
                ClsException.GestException("Il campo Obbligatorio ammette i valori S/N", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            try
            {
                Convert.ToInt32(this.Posizione);
            }
            catch
            {
                nomeColonna = "Posizione";
                ClsException.GestException("Il campo Posizione deve essere un valore intero", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }


            //Valori consentiti: N,D,V,A
            if (!Lanveren.BusinessObject.Utilities.Utility.Tipo.IsTipoValido(this.Tipo))
            {
                nomeColonna = "Tipo";
                ClsException.GestException("Il campo Tipo ammette i valori: " + Lanveren.BusinessObject.Utilities.Utility.Tipo.ValoriAmmessi(), Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Valori S/N
            if (!this.Univoco.Equals("S") && !this.Univoco.Equals("N"))
            {
                nomeColonna = "Univoco";
                ClsException.GestException("Il campo Univoco ammette i valori S/N", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            //Valori S/N
            if (!this.Visibile.Equals("S") && !this.Visibile.Equals("N"))
            {
                nomeColonna = "Visibile";
                ClsException.GestException("Il campo Visibile ammette i valori S/N", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                return false;
            }

            // Controllo autoincremento                    
            if (this.Autoincrementante == "S")
            {
                if (!this.ChiavePrimaria.Equals("S") || !this.Tipo.Equals("N"))
                {
                    nomeColonna = "Visibile";
                    ClsException.GestException("un campo può essere autoincrementante solo se è chiave primaria ed è intero.", Utility.enumErrorType.ERRORE, "ValidaRigaCorpoTabellaBase");
                    return false;
                }
            }

            // Length and default checks come last, once Tipo and the flags are known to be valid.
            // Both helpers log their own messages, so only the column name is set here.
            if (!ValidaLunghezza())
            {
                nomeColonna = "Lunghezza";
                return false;
            }

            if (!ValidaValoreDefault())
            {
                nomeColonna = "ValDefault";
                return false;
            }

            // Se tutto è OK restituisci TRUE
            return true;
        }

        /// <summary>
        /// Checks Lunghezza against Tipo: N needs exactly 9, D exactly 10, V exactly 0, and A needs
        /// a range. Other types pass. For type A it calls Equals on ChiavePrimaria, which relies on
        /// the presence check in ValidaRigaCorpoTabellaBase.
        /// </summary>
        private bool ValidaLunghezza()
        {
            if (this.Tipo == "N")
            {
                if (this.Lunghezza != 9)
                {
                    ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo numerico deve essere 9.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                    return false;
                }
            }

            if (this.Tipo == "D")
            {
                if (this.Lunghezza != 10)
                {
                    ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo data deve essere 10.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                    return false;
                }
            }

            if (this.Tipo == "V")
            {
                if (this.Lunghezza != 0)
                {
                    ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo decimale deve essere 0.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValidaLunghezza");
                    return false;
                }
            }

            if (this.Tipo == "A")
            {
                // A primary-key alphanumeric column is limited to 1–256, and then every
                // alphanumeric column to 1–4000. For example, length 300 with ChiavePrimaria "S"
                // fails the first test, while 300 without a key passes both. These two failures
                // are logged as ATTENZIONE, not ERRORE.
                if (this.ChiavePrimaria.Equals("S"))
                {
                    if (this.Lunghezza < 1 || this.Lunghezza > 256)
                    {
                        ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico chiave primaria deve essere min 1 e max 256.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "ValidaLunghezza");
                        return false;
                    }
                }
                if (this.Lunghezza < 1 || this.Lunghezza > 4000)
                {
                    ClsException.GestException("Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico deve essere compresa tra 1 e 4000.", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "ValidaLunghezza");
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Verifica che il valore di default sia corrispondente al tipo di campo
        /// </summary>
        private bool ValidaValoreDefault()
        {

            // For N the default must convert to Int32: "12" passes, while "12.5" and "abc" fail. A
            // null default converts to 0 and passes.
            if (this.Tipo == "N")
            {
                try
                {
                    Convert.ToInt32(this.ValDefault);
                }
                catch
                {
                    ClsException.GestException("Valore di default non corretto per un tipo numerico.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }

            // For V, Convert.ToDecimal parses with the current culture, so the decimal separator
            // it accepts depends on the thread's culture.
            if (this.Tipo == "V")
            {
                try
                {
                    Convert.ToDecimal(this.ValDefault);
                }
                catch
                {
                    ClsException.GestException("Valore di default non corretto per un tipo decimale.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }

            if (this.Tipo == "D")
            {
                try
                {
                    // For D, "*" (surrounding spaces allowed) skips the date parse. A null default
                    // throws on Trim, lands in the catch, and fails like an unparseable date.
                    if (this.ValDefault.Trim() != "*")
                        Convert.ToDateTime(this.ValDefault);
                }
                catch
                {
                    ClsException.GestException("Valore di default non corretto per un tipo data.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }

            if (this.Tipo == "A")
            {
                try
                {
                    // For A only null is rejected. An empty string passes.
                    if (this.ValDefault == null)
                    {
                        ClsException.GestException("Valore di default obbligatorio per tipo alfanumerico.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                        return false;
                    }
                }
                catch
                {
                    ClsException.GestException("Valore di default non corretto per un tipo data.", Utility.enumErrorType.ERRORE, "ValidaValoreDefault");
                    return false;
                }
            }

            return true;
        }

        #endregion

        /// <summary>
        /// Rejects a name that contains a comma, a square bracket, a single quote or an exclamation
        /// mark. Every other character is allowed. nome must be non-null, because Contains is
        /// called on it.
        /// </summary>
        internal bool ValidaNomeCampo()
        {
            if (this.nome.Contains(','))
                return false;

            if (this.nome.Contains('['))
                return false;

            if (this.nome.Contains(']'))
                return false;

            if (this.nome.Contains('\''))
                return false;

            if (this.nome.Contains('!'))
                return false;

            return true;
        }
    }
}
