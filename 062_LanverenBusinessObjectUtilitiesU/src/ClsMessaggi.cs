/*
 * Collects fixed user-facing texts and one-letter codes used by the business layer, grouped by the
 * component that reports them. It also has a helper that tags a message with the channel it is
 * meant for. RestituisciMessaggio and its nested TipoMessaggio enum are the only logic, and every
 * other member is a string value.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ClsMessaggi
    {

        #region Messaggi

        public const string OK = "OK.";

        public const string ERRORE_GENERICO = "Errore.";

        /// <summary>
        /// SI, NO, Inserimento and Modifica are single-letter codes meant for comparison, not
        /// display messages like the texts around them.
        /// </summary>
        public const string SI = "S";

        public const string NO = "N";

        public const string Inserimento = "I";

        public const string Modifica = "M";

        #endregion

        #region Messaggi per i Bus

        #region Bus_TabCategorie

        public const string CATEGORIA_ESISTENTE = "Categoria esistente.";

        public const string CATEGORIA_CORPO_NON_TROVATO = "Per proseguire occorre specificare almeno un campo per la categoria corrente.";

        public const string CATEGORIA_NON_TROVATA = "Categoria non trovata.";

        public const string CATEGORIA_CODICE_TESTATA_NULLO = "Per proseguire occorre specificare un valore di testata per la categoria corrente.";

        public const string CATEGORIA_VALIDACAMPI = "Errore nella validazione dei campi della categoria.";

        #endregion

        #region Bus_TabelleBase

        public const string TABELLABASE_ESISTENTE = "Tabella base esistente.";

        public const string TABELLABASE_CORPO_NON_TROVATO = "Per proseguire occorre specificare almeno un campo per la tabella di base corrente.";

        public const string TABELLABASE_CAMPITABELLA_NULLO = "Per proseguire occorre specificare almeno un valore per un campo.";

        public const string TABELLABASE_NON_TROVATA = "Tabella di base non trovata.";


        public const string TABELLABASE_CODICE_TESTATA_NULLO = "Codice Tabella base nullo.";

        public const string TABELLABASE_VALIDACAMPI = "Valida campi Tabella base.";

        public const string ESISTONO_CATEGORIE_ASSOCIATE_ALLA_TABELLABASE = "Esistono categorie associate alla Tabella base.";

        public const string ESISTONO_RECORD_TABELLABASE = "Esistono record nella Tabella base.";

        public const string TABELLABASE_COLONNA_TABELLABASE_NON_ELIMINATA = "La colonna nelle Tabelle di base non è stata eliminata.";

        #region Validazione

        public const string DATO_OBBLIGATORIO = "E' obbligatorio inserire un valore.";

        public const string DATO_UNIVOCO = "Il dato inserito deve essere univoco.";

        public const string LUNGHEZZA_MAX_ERRATA = "La lunghezza massima consentita è errata.";

        /// <summary>
        /// Prefixes the message with the enum member's name and a space, so (MessageBox, "Errore.")
        /// yields "MessageBox Errore.". The result is only a string; nothing is shown or logged
        /// here.
        /// </summary>
        public static string RestituisciMessaggio(TipoMessaggio tipo, string message)
        {
            switch (tipo)
            {

                case TipoMessaggio.MessageBox:
                    return TipoMessaggio.MessageBox.ToString() + " " + message;
                case TipoMessaggio.Log:
                    return TipoMessaggio.Log.ToString() + " " + message;
                case TipoMessaggio.Stringa:
                    return TipoMessaggio.Stringa.ToString() + " " + message;
                // Values outside the enum, reachable through a cast from int, are tagged as Log,
                // the same as TipoMessaggio.Log.
                default:
                    return TipoMessaggio.Log.ToString() + " " + message;
            }

        }

        /// <summary>
        /// Log is the first member, with value 0, so an uninitialised TipoMessaggio field is Log.
        /// </summary>
        public enum TipoMessaggio
        {

            Log,
            MessageBox,
            Stringa
        }

        #endregion

        public const string CHIAVE_DUPLICATA = "Il valore inserito crea una chiave duplicata.";

        public const string TIPO_NON_VALIDO = "Tipo non valido.";

        #endregion

        #endregion

        #region Messaggi Esecuzione di una SP

        /// <summary>
        /// Unlike the const members, this is a static field, so its value is read at run time from
        /// this class rather than copied into callers at compile time.
        /// </summary>
        public static string ALFANUMERICO_LENGHT_NOT_NULL = "La lunghezza non può essere nulla in presenza di un Tipo alfanumerico.";

        #endregion

    }
}
