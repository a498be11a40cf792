/*
 * Moves ClsFE_Parametri to and from the database record Lanveren.Model.DB.FE_Parametri, checks its
 * values, and advances the send counter. Reading goes through GetByPk or GetAllCollection, then
 * GetFE_ParametriByDb, which copies the record and decrypts the stored secrets according to the
 * Converita flags. Writing goes through Insert, Update or Delete, each of which first calls
 * ValorizzaRecord, which re-encrypts the secrets, fills default values and turns empty strings
 * into null. GestioneProgressivoInvio computes the next counter with
 * GetProgressivoFatturaElettronica and FindNextProgressivo. It then re-reads the stored record to
 * compare counters and writes the new value through AggiornaProgressivo. Both constructors run
 * SetDefault, which queries the decodification table, so every new instance, including those built
 * by loaders and Clone, touches the database.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;

namespace Lanveren.BusinessObject.GestoreFramework
{

    public partial class ClsFE_Parametri
    {



        /// <summary>
        /// Parametri di costruzione della classe
        /// </summary>
        public ClsFE_Parametri()
        {
            // Every instance, including those made by GetFE_ParametriByDb and Clone, starts from
            // the defaults set here before its fields are overwritten.
            SetDefault();
        }

        /// <summary>
        /// Builds the starting state in two steps. First it copies an empty database record through
        /// GetClsFE_ParametriByDb, then it forces the fixed defaults. The order matters: the copy
        /// would otherwise overwrite the flags and strings set below with whatever the empty record
        /// holds.
        /// </summary>
        private void SetDefault()
        {
            var FE_Parametri = new Lanveren.Model.DB.FE_Parametri();
            // Copying the empty record also sets Cedente_DataIscrizioneAlbo to 1 January 1900 when
            // that record has no date, just as a load would.
            GetClsFE_ParametriByDb(FE_Parametri);

            // Replaces the "SDI11" field initializer, so a new object starts with an empty
            // transmission format.
            FormatoTrasmissione = "";
            // Sets the group switches to false rather than leaving what the empty record gave.
            // Valida reads these switches, and a false switch skips the checks of its group.
            Terzo_Presente = false;
            Rappresent_Presente = false;
            Cedente_Organiz_Presente = false;
            Cedente_Contatti_Presente = false;
            Cedente_Rea_Presente = false;

            Cedente_Rea_SocioUnico = "";
            Cedente_Rea_StatoLiquidazione = "";

            // Picks a default tax regime: the Codice of the first FE_RegimeFiscale entry. When the
            // call returns null or no entries, the value copied from the empty record stays.
            var TabellaValori = new ClsFE_Decodifica_Collection();
            TabellaValori = ClsFE_Decodifica.GetAllCollection(FE_TabellaDecodifica.FE_RegimeFiscale);
            if (TabellaValori != null && TabellaValori.Count > 0)
            {
                Cedente_RegimeFiscale = TabellaValori[0].Codice;
            }
        }


        /// <summary>
        /// Parametri di costruzione della classe
        /// </summary>
        public ClsFE_Parametri(object senderPerGestore)
            : base(senderPerGestore)
        {
            // Same defaults as the parameterless constructor; the sender object is handed to the
            // Cls_Base constructor first.
            SetDefault();
        }
        /// <summary>
        /// Inserisco il record nel database
        /// </summary>
        public bool Insert()
        {
            // Returns false only when the database Insert returns -1 or something throws. Any
            // other count, including 0, counts as success. ValorizzaRecord runs inside the try, so
            // a failure while encrypting or mapping is logged here too.
            try
            {
                return !(ValorizzaRecord().Insert() == -1);
             }
            catch (Exception ex)
            {
                // Errors are logged through ClsException with the method name, and the caller only
                // sees false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return false;
            }
        }

        /// <summary>
        /// Returns false when any stored record with the given Tramisttente_IdCodice has a
        /// DittaZalveNix different from CodiceDittaImInf. It returns true when no record matches or
        /// every match is the same company. For example, if the code is stored only for company
        /// "A", checking "A" gives true and checking "B" gives false.
        /// </summary>
        public static bool chekUnicitaTramisttente_IdCodice(object CodiceDittaImInf, object Tramisttente_IdCodice)
        {
            try
            {
                // Both arguments are passed as object. The database layer does the lookup, and a
                // null collection is treated as no match.
                Lanveren.Model.DB.FE_Parametri_Collection param = Lanveren.Model.DB.FE_Parametri.GetTramisttente_IdCodice(Tramisttente_IdCodice);
                if (param != null)
                {
                    foreach (Lanveren.Model.DB.FE_Parametri itera in param)
                    {
                            // DittaZalveNix is compared as a string, by exact, case-sensitive
                            // equality.
                            if (itera.DittaZalveNix != CodiceDittaImInf.ToString())
                            {
                                // The first foreign owner is enough to refuse, so the remaining
                                // records are not examined.
                                return false;
                            }
                    }
                }

                return true;


                
            }
            catch (Exception ex)
            {
                // A null CodiceDittaImInf throws at ToString and ends here, so it is reported as
                // not unique.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "chekUnicitaTramisttente_IdCodice");
                return false;
            }
        }

        /// <summary>
        /// Valido i valori immessi
        /// </summary>
        public bool Valida(out string errore,out bool bloccaInserimento)
        {
            // Collects every failed check rather than stopping at the first. Each message is
            // appended after a NewLine, so a non-empty errore starts with a line break. For
            // example, a missing Tramisttente_IdPaese and Cedente_Cap give a line break, the
            // TPI0708 text, another line break and the TPI0040 text. Valido says whether the data
            // can be saved. bloccaInserimento is set only for the company key, the uniqueness
            // check and a non-numeric Organiz Cap.
            bool Valido = true;
            errore = "";
            bloccaInserimento = false;

            try
            {

                // Without the company key the other checks are meaningless, so this returns at
                // once with only the TPI0009 text and no leading line break.
                if (string.IsNullOrEmpty(DittaZalveNix))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.TPI0009);
                    bloccaInserimento = true;
                    return false;
                }

                // Each check that follows adds its message to errore and sets Valido to false but
                // lets the remaining checks run.
                if (string.IsNullOrEmpty(Tramisttente_IdPaese))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0708);
                    Valido = false;
                }
                // The uniqueness lookup runs only when a code is present, so an empty code gives
                // only the TPI0550 message.
                if (string.IsNullOrEmpty(Tramisttente_IdCodice))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0550);
                    Valido = false;
                }
                else
                {

                    // Calls the database through chekUnicitaTramisttente_IdCodice with this
                    // object's company key. A failed or throwing lookup is treated the same as a
                    // conflict.
                    if (!chekUnicitaTramisttente_IdCodice(DittaZalveNix, Tramisttente_IdCodice))
                    {
                        bloccaInserimento = true;
                        // The conflict is reported through ClsException as information and is not
                        // added to errore. So a caller reading only errore can get false with no
                        // text for this case.
                        ClsException.GestException("In Fe trasmittente codice fiscale azienda è già associata. ", enumErrorType.INFORMAZIONE, "Valida");
                        Valido = false;
                    }
                 }

                if (string.IsNullOrEmpty(ProgressivoInvio))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0079);
                    Valido = false;
                }
                if (string.IsNullOrEmpty(Cedente_IdPaese))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0902);
                    Valido = false;
                }
                if (string.IsNullOrEmpty(Cedente_IdCodice))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0498);
                    Valido = false;
                }

                // Cedente_RegimeFiscale normally already holds the first decodification code set
                // by SetDefault, so this fires when a caller clears it or no code existed.
                if (string.IsNullOrEmpty(Cedente_RegimeFiscale))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0003);
                    Valido = false;
                }

                // stop keeps TPI0115 from being added twice when both name checks fail for the
                // same reason. For example, with Denominazione empty, Nome "X" and Cognome empty,
                // the first block adds the message, sets stop, and the second block is skipped.
                bool stop = false;
                if (string.IsNullOrEmpty(Cedente_Denominazione))
                {
                    // A name is complete when Denominazione is filled, or when both Nome and
                    // Cognome are filled.
                    if (string.IsNullOrEmpty(Cedente_Nome) ||
                            string.IsNullOrEmpty(Cedente_Cognome))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0115);
                        Valido = false;
                        stop = true;
                    }
                }
                // Second pass over the same rule, seen from the Nome and Cognome side; it adds the
                // message only when the first block did not.
                if (!stop)
                {
                    if (string.IsNullOrEmpty(Cedente_Nome) ||
                            string.IsNullOrEmpty(Cedente_Cognome))
                    {
                        if (string.IsNullOrEmpty(Cedente_Denominazione))
                        {
                            errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0115);
                            Valido = false;
                        }
                    }
                }
                // Each optional group has a nullable switch. A null switch adds its own message,
                // for example TPI0183 here.
                if (!Cedente_Organiz_Presente.HasValue)
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0183);
                    Valido = false;
                }
                if (string.IsNullOrEmpty(Cedente_Indirizzo))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0186);
                    Valido = false;
                }
                if (string.IsNullOrEmpty(Cedente_Cap))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0040);
                    Valido = false;
                }
                if (string.IsNullOrEmpty(Cedente_Comune))
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0042);
                    Valido = false;
                }
                // The group's four address fields are required only when the switch is true.
                // NumeroCivico and Provincia stay optional.
                if (Cedente_Organiz_Presente.Value)
                {
                    if (string.IsNullOrEmpty(Cedente_Organiz_Indirizzo))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0715);
                        Valido = false;
                    }

                    if (string.IsNullOrEmpty(Cedente_Organiz_Cap))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0187);
                        Valido = false;
                    }

                    if (string.IsNullOrEmpty(Cedente_Organiz_Comune))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0050);
                        Valido = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Organiz_Nazione))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0034);
                        Valido = false;
                    }
                }
                // Same pattern for the Rea group: a null switch is reported, and a true switch
                // makes its fields required.
                if (!Cedente_Rea_Presente.HasValue)
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0051);
                    Valido = false;
                }
                // Rea Capitale and SocioUnico are not checked here, so they may stay empty even
                // when the Rea group is present.
                if (Cedente_Rea_Presente.Value)
                {
                    if (string.IsNullOrEmpty(Cedente_Rea_Ufficio))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0053);
                        Valido = false;
                    }

                    if (string.IsNullOrEmpty(Cedente_Rea_Numero))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0052);
                        Valido = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Rea_StatoLiquidazione))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0054);
                        Valido = false;
                    }

                }
                // Representative group: a null switch gives TPI0068, and a true switch requires
                // the country and code.
                if (!Rappresent_Presente.HasValue)
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0068);
                    Valido = false;
                }
                if (Rappresent_Presente.Value)
                {
                    if (string.IsNullOrEmpty(Rappresent_IdPaese))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0791);
                        Valido = false;
                    }
                    if (string.IsNullOrEmpty(Rappresent_IdCodice))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0623);
                        Valido = false;
                    }
                }
                // Third-party group: a null switch gives TPI0113.
                if (!Terzo_Presente.HasValue)
                {
                    errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0113);
                    Valido = false;
                }
                // A fiscal code alone is enough for a present third party. The country and code
                // are demanded only when Terzo_CodiceFiscale is empty.
                if (Terzo_Presente.Value && string.IsNullOrEmpty(Terzo_CodiceFiscale))
                {
                    if (string.IsNullOrEmpty(Terzo_IdPaese))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0039);
                        Valido = false;
                    }
                    if (string.IsNullOrEmpty(Terzo_IdCodice))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI0633);
                        Valido = false;
                    }
                }

                // Checked regardless of Cedente_Organiz_Presente, so a leftover non-numeric value
                // blocks saving even with the group switched off.
                if (!string.IsNullOrEmpty(Cedente_Organiz_Cap))
                {
                    int value = 0;
                    // int.TryParse with default settings also accepts surrounding spaces and a
                    // leading sign, and rejects values beyond the Int32 range. For example,
                    // "00100" passes, while "00A10" and "99999999999" fail.
                    if (!int.TryParse(Cedente_Organiz_Cap, out value))
                    {
                        errore = errore + System.Environment.NewLine + clsErrori.GetErrorDescription(enumErrore.TPI2868);
                        // Unlike the plain missing-field checks, this one blocks insertion.
                        bloccaInserimento = true;
                        Valido = false;
                    }
                }



                // Reaching this line means no exception occurred. The result is true only if no
                // check set Valido to false.
                return Valido;
            }
            catch (Exception ex)
            {
                // An exception anywhere in the checks is logged and reported as invalid. The
                // errore text built so far stays in the out parameter.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }




        /// <summary>
        /// Modifico il record nel database
        /// </summary>

        public bool Update()
        {
            try
            {

                // The database Update runs on a fresh record from ValorizzaRecord, so the stored
                // secrets are re-encrypted on every save. Only -1 or an exception count as
                // failure; an update that touches 0 rows still returns true.
                return !(ValorizzaRecord().Update() == -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return false;
            }
        }
        /// <summary>
        /// cancellazione
        /// </summary>
        public bool Delete()
        {
            try
            {
                // Deletion also builds the full record through ValorizzaRecord, including
                // encryption, before calling the database Delete. Only -1 or an exception give
                // false.
                return !(ValorizzaRecord().Delete() == -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return false;
            }
        }

        /// <summary>
        /// Copies the settings into a new object. The constructor's SetDefault runs first,
        /// including its decodification lookup, and the initializer below then overwrites those
        /// defaults. Secrets are copied in their readable in-memory form. IsNew is not assigned, so
        /// the copy reports true.
        /// </summary>
        public ClsFE_Parametri Clone()
        {
            // Strings are reference-copied; since strings are immutable, changing a property on
            // the copy does not affect the source.
            return new ClsFE_Parametri
            {
                DittaZalveNix = this.DittaZalveNix,
                Tramisttente_IdPaese = this.Tramisttente_IdPaese,
                Tramisttente_IdCodice = this.Tramisttente_IdCodice,
                ProgressivoInvio = this.ProgressivoInvio,
                FormatoTrasmissione = this.FormatoTrasmissione,
                Trasmittente_Telefono = this.Trasmittente_Telefono,
                Trasmittente_Email = this.Trasmittente_Email,
                Cedente_IdPaese = this.Cedente_IdPaese,
                Cedente_IdCodice = this.Cedente_IdCodice,
                Cedente_CodiceFiscale = this.Cedente_CodiceFiscale,
                Cedente_Denominazione = this.Cedente_Denominazione,
                Cedente_Nome = this.Cedente_Nome,
                Cedente_Cognome = this.Cedente_Cognome,
                Cedente_Titolo = this.Cedente_Titolo,
                Cedente_CodEori = this.Cedente_CodEori,
                Cedente_AlboProfessionale = this.Cedente_AlboProfessionale,
                Cedente_ProvinciaAlbo = this.Cedente_ProvinciaAlbo,
                Cedente_NumeroIscrizioneAlbo = this.Cedente_NumeroIscrizioneAlbo,
                Cedente_DataIscrizioneAlbo = this.Cedente_DataIscrizioneAlbo,
                Cedente_RegimeFiscale = this.Cedente_RegimeFiscale,
                Cedente_Indirizzo = this.Cedente_Indirizzo,
                Cedente_NumeroCivico = this.Cedente_NumeroCivico,
                Cedente_Cap = this.Cedente_Cap,
                Cedente_Comune = this.Cedente_Comune,
                Cedente_Provincia = this.Cedente_Provincia,
                Cedente_Nazione = this.Cedente_Nazione,
                Cedente_Organiz_Presente = this.Cedente_Organiz_Presente,
                Cedente_Organiz_Indirizzo = this.Cedente_Organiz_Indirizzo,
                Cedente_Organiz_NumeroCivico = this.Cedente_Organiz_NumeroCivico,
                Cedente_Organiz_Cap = this.Cedente_Organiz_Cap,
                Cedente_Organiz_Comune = this.Cedente_Organiz_Comune,
                Cedente_Organiz_Provincia = this.Cedente_Organiz_Provincia,
                Cedente_Organiz_Nazione = this.Cedente_Organiz_Nazione,
                Cedente_Rea_Presente = this.Cedente_Rea_Presente,
                Cedente_Rea_Ufficio = this.Cedente_Rea_Ufficio,
                Cedente_Rea_Numero = this.Cedente_Rea_Numero,
                Cedente_Rea_Capitale = this.Cedente_Rea_Capitale,
                Cedente_Rea_SocioUnico = this.Cedente_Rea_SocioUnico,
                Cedente_Rea_StatoLiquidazione = this.Cedente_Rea_StatoLiquidazione,
                Cedente_Contatti_Presente = this.Cedente_Contatti_Presente,
                Cedente_Contatti_Telefono = this.Cedente_Contatti_Telefono,
                Cedente_Contatti_Fax = this.Cedente_Contatti_Fax,
                Cedente_Contatti_Email = this.Cedente_Contatti_Email,
                Cedente_RifAmministrazione = this.Cedente_RifAmministrazione,
                Rappresent_Presente = this.Rappresent_Presente,
                Rappresent_IdPaese = this.Rappresent_IdPaese,
                Rappresent_IdCodice = this.Rappresent_IdCodice,
                Rappresent_CodiceFiscale = this.Rappresent_CodiceFiscale,
                Rappresent_Denominazione = this.Rappresent_Denominazione,
                Rappresent_Nome = this.Rappresent_Nome,
                Rappresent_Cognome = this.Rappresent_Cognome,
                Rappresent_Titolo = this.Rappresent_Titolo,
                Rappresent_CodEori = this.Rappresent_CodEori,
                Terzo_Presente = this.Terzo_Presente,
                Terzo_IdPaese = this.Terzo_IdPaese,
                Terzo_IdCodice = this.Terzo_IdCodice,
                Terzo_CodiceFiscale = this.Terzo_CodiceFiscale,
                Terzo_Denominazione = this.Terzo_Denominazione,
                Terzo_Nome = this.Terzo_Nome,
                Terzo_Cognome = this.Terzo_Cognome,
                Terzo_Titolo = this.Terzo_Titolo,
                Terzo_CodEori = this.Terzo_CodEori,
                indirizzoPecSdi = this.indirizzoPecSdi,
                userNamePec = this.userNamePec,
                passwordPec = this.passwordPec,
                portaPec = this.portaPec,
                smtpServer = this.smtpServer,
                indirizzoMittente = this.indirizzoMittente,
                maxDimInBytes = this.maxDimInBytes,
                imapAddress = this.imapAddress,
                imapPort = this.imapPort,
                mailbox = this.mailbox,
                nomeXMLAllegatoCertificazione = this.nomeXMLAllegatoCertificazione,
                ProtSMTP = this.ProtSMTP,
                dominioDocEasy = this.dominioDocEasy,
                userDocEasy = this.userDocEasy,
                passwordDocEasy = this.passwordDocEasy,
                UtenteDocEasyApi = this.UtenteDocEasyApi,
                PasswordDocEasyApi = this.PasswordDocEasyApi,
                CartellaPadre = this.CartellaPadre,
                IdTipoCartella = this.IdTipoCartella,
                testoPreavvisoIsNonConsegna = this.testoPreavvisoIsNonConsegna,

                Passive_CodDest = this.Passive_CodDest,
                Passive_IndirizzoPecSdi = this.Passive_IndirizzoPecSdi,
                Passive_IndirizzoPec = this.Passive_IndirizzoPec,
                Passive_UsernamePec = this.Passive_UsernamePec,
                Passive_PasswordPec = this.Passive_PasswordPec,
                Passive_Mailbox = this.Passive_Mailbox,
                Passive_SmtpPec = this.Passive_SmtpPec,
                Passive_PortaPec = this.Passive_PortaPec,
                Passive_ProtocolloSmtp = this.Passive_ProtocolloSmtp,
                Passive_ImapAddress = this.Passive_ImapAddress,
                Passive_ImapPort = this.Passive_ImapPort,
                Passive_NomeAllegatoCert = this.Passive_NomeAllegatoCert,
                Passive_PreavvisoIsNonConsegna = this.Passive_PreavvisoIsNonConsegna,
                Passive_MaxDimFattInBytes = this.Passive_MaxDimFattInBytes,
                ConveritaDocEasy = ConveritaDocEasy,
                ConveritaPec = ConveritaPec,
                ConveritaPecPassive = ConveritaPecPassive,
                IdProviderInvio = IdProviderInvio,
                IdProviderRicezione = IdProviderRicezione,
                Passive_MailboxArchivio = Passive_MailboxArchivio,
                mailboxArchivio = mailboxArchivio,
                DocEasyApiKey =DocEasyApiKey,
                DocEasyApiSecret = DocEasyApiSecret,
                DocEasyUrlApi = DocEasyUrlApi
            };
        }



        /// <summary>
        /// Copies a database record into this instance without any decoding: no secret is
        /// decrypted, Passive_CodDest is not defaulted, and IsNew is not touched. SetDefault uses
        /// it to copy an empty record before setting its own defaults.
        /// </summary>
        private void GetClsFE_ParametriByDb(Lanveren.Model.DB.FE_Parametri param)
        {
           this.DittaZalveNix = param.DittaZalveNix;
            this.Tramisttente_IdPaese = param.Tramisttente_IdPaese;
            this.Tramisttente_IdCodice = param.Tramisttente_IdCodice;
            this.ProgressivoInvio = param.ProgressivoInvio;
            this.FormatoTrasmissione = param.FormatoTrasmissione;
            this.Trasmittente_Telefono = param.Trasmittente_Telefono;
            this.Trasmittente_Email = param.Trasmittente_Email;
            this.Cedente_IdPaese = param.Cedente_IdPaese;
            this.Cedente_IdCodice = param.Cedente_IdCodice;
            this.Cedente_CodiceFiscale = param.Cedente_CodiceFiscale;
            this.Cedente_Denominazione = param.Cedente_Denominazione;
            this.Cedente_Nome = param.Cedente_Nome;
            this.Cedente_Cognome = param.Cedente_Cognome;
            this.Cedente_Titolo = param.Cedente_Titolo;
            this.Cedente_CodEori = param.Cedente_CodEori;
            this.Cedente_AlboProfessionale = param.Cedente_AlboProfessionale;
            this.Cedente_ProvinciaAlbo = param.Cedente_ProvinciaAlbo;
            this.Cedente_NumeroIscrizioneAlbo = param.Cedente_NumeroIscrizioneAlbo;
            // A missing date becomes 1 January 1900, which ValorizzaRecord turns back into null on
            // save.
            if (param.Cedente_DataIscrizioneAlbo.HasValue)
            {
                this.Cedente_DataIscrizioneAlbo = param.Cedente_DataIscrizioneAlbo;
            }
            else
            {
                this.Cedente_DataIscrizioneAlbo = new DateTime(1900, 1, 1);
            }

            this.Cedente_RegimeFiscale = param.Cedente_RegimeFiscale;
            this.Cedente_Indirizzo = param.Cedente_Indirizzo;
            this.Cedente_NumeroCivico = param.Cedente_NumeroCivico;
            this.Cedente_Cap = param.Cedente_Cap;
            this.Cedente_Comune = param.Cedente_Comune;
            this.Cedente_Provincia = param.Cedente_Provincia;
            this.Cedente_Nazione = param.Cedente_Nazione;
            this.Cedente_Organiz_Presente = param.Cedente_Organiz_Presente;
            this.Cedente_Organiz_Indirizzo = param.Cedente_Organiz_Indirizzo;
            this.Cedente_Organiz_NumeroCivico = param.Cedente_Organiz_NumeroCivico;
            this.Cedente_Organiz_Cap = param.Cedente_Organiz_Cap;
            this.Cedente_Organiz_Comune = param.Cedente_Organiz_Comune;
            this.Cedente_Organiz_Provincia = param.Cedente_Organiz_Provincia;
            this.Cedente_Organiz_Nazione = param.Cedente_Organiz_Nazione;
            this.Cedente_Rea_Presente = param.Cedente_Rea_Presente;
            this.Cedente_Rea_Ufficio = param.Cedente_Rea_Ufficio;
            this.Cedente_Rea_Numero = param.Cedente_Rea_Numero;
            this.Cedente_Rea_Capitale = param.Cedente_Rea_Capitale;
            this.Cedente_Rea_SocioUnico = param.Cedente_Rea_SocioUnico;
            this.Cedente_Rea_StatoLiquidazione = param.Cedente_Rea_StatoLiquidazione;
            this.Cedente_Contatti_Presente = param.Cedente_Contatti_Presente;
            this.Cedente_Contatti_Telefono = param.Cedente_Contatti_Telefono;
            this.Cedente_Contatti_Fax = param.Cedente_Contatti_Fax;
            this.Cedente_Contatti_Email = param.Cedente_Contatti_Email;
            this.Cedente_RifAmministrazione = param.Cedente_RifAmministrazione;
            this.Rappresent_Presente = param.Rappresent_Presente;
            this.Rappresent_IdPaese = param.Rappresent_IdPaese;
            this.Rappresent_IdCodice = param.Rappresent_IdCodice;
            this.Rappresent_CodiceFiscale = param.Rappresent_CodiceFiscale;
            this.Rappresent_Denominazione = param.Rappresent_Denominazione;
            this.Rappresent_Nome = param.Rappresent_Nome;
            this.Rappresent_Cognome = param.Rappresent_Cognome;
            this.Rappresent_Titolo = param.Rappresent_Titolo;
            this.Rappresent_CodEori = param.Rappresent_CodEori;
            this.Terzo_Presente = param.Terzo_Presente;
            this.Terzo_IdPaese = param.Terzo_IdPaese;
            this.Terzo_IdCodice = param.Terzo_IdCodice;
            this.Terzo_CodiceFiscale = param.Terzo_CodiceFiscale;
            this.Terzo_Denominazione = param.Terzo_Denominazione;
            this.Terzo_Nome = param.Terzo_Nome;
            this.Terzo_Cognome = param.Terzo_Cognome;
            this.Terzo_Titolo = param.Terzo_Titolo;
            this.Terzo_CodEori = param.Terzo_CodEori;
            this.indirizzoPecSdi = param.indirizzoPecSdi;
            this.userNamePec = param.userNamePec;
            this.passwordPec = param.passwordPec;
            this.portaPec = param.portaPec;
            this.smtpServer = param.smtpServer;
            this.indirizzoMittente = param.indirizzoMittente;
            this.maxDimInBytes = param.maxDimInBytes;
            this.imapAddress = param.imapAddress;
            this.imapPort = param.imapPort;
            this.mailbox = param.mailbox;
            this.nomeXMLAllegatoCertificazione = param.nomeXMLAllegatoCertificazione;
            this.passwordDocEasy = param.passwordDocEasy;
            this.dominioDocEasy = param.dominioDocEasy;
            this.userDocEasy = param.userDocEasy;
            this.UtenteDocEasyApi = param.UtenteDocEasyApi;
            this.PasswordDocEasyApi = param.PasswordDocEasyApi;
            this.ProtSMTP = param.ProtSMTP;
            this.CartellaPadre = param.CartellaPadre;
            this.IdTipoCartella = param.IdTipoCartella;
            this.testoPreavvisoIsNonConsegna = param.testoPreavvisoIsNonConsegna;
            this.Passive_MaxDimFattInBytes = param.Passive_MaxDimFattInBytes;
            this.Passive_CodDest = param.Passive_CodDest;
            this.Passive_IndirizzoPecSdi = param.Passive_IndirizzoPecSdi;
            this.Passive_IndirizzoPec = param.Passive_IndirizzoPec;
            this.Passive_UsernamePec = param.Passive_UsernamePec;
            this.Passive_PasswordPec = param.Passive_PasswordPec;
            this.Passive_Mailbox = param.Passive_Mailbox;
            this.Passive_SmtpPec = param.Passive_SmtpPec;
            this.Passive_PortaPec = param.Passive_PortaPec;
            this.Passive_ProtocolloSmtp = param.Passive_ProtocolloSmtp;
            this.Passive_ImapAddress = param.Passive_ImapAddress;
            this.Passive_ImapPort = param.Passive_ImapPort;
            this.Passive_NomeAllegatoCert = param.Passive_NomeAllegatoCert;
            this.Passive_PreavvisoIsNonConsegna = param.Passive_PreavvisoIsNonConsegna;
            this.ConveritaDocEasy = param.ConveritaDocEasy;
            this.ConveritaPec = param.ConveritaPec;
            this.ConveritaPecPassive = param.ConveritaPecPassive;
            this.IdProviderInvio = param.IdProviderInvio;
            this.IdProviderRicezione = param.IdProviderRicezione;

            this.Passive_MailboxArchivio = param.Passive_MailboxArchivio;
            this.mailboxArchivio = param.mailboxArchivio;
            this.DocEasyApiKey = param.DocEasyApiKey;
            this.DocEasyApiSecret = param.DocEasyApiSecret;
            this.DocEasyUrlApi = param.DocEasyUrlApi;
        }

        /// <summary>
        /// Builds a new business object from a database record for GetByPk and GetAllCollection. It
        /// copies the plain fields, defaults Passive_CodDest, and decrypts each stored secret
        /// according to its Converita flag. It then marks the object as not new. The Converita
        /// flags are copied before the decryption blocks because those blocks read them from
        /// newPar.
        /// </summary>
        private static Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri GetFE_ParametriByDb(Lanveren.Model.DB.FE_Parametri param)
        {
            // The constructor runs SetDefault, including its decodification query, before every
            // field below is overwritten from the record.
            Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri newPar = new Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri();

            newPar.DittaZalveNix = param.DittaZalveNix;
            newPar.Tramisttente_IdPaese = param.Tramisttente_IdPaese;
            newPar.Tramisttente_IdCodice = param.Tramisttente_IdCodice;
            newPar.ProgressivoInvio = param.ProgressivoInvio;
            newPar.FormatoTrasmissione = param.FormatoTrasmissione;
            newPar.Trasmittente_Telefono = param.Trasmittente_Telefono;
            newPar.Trasmittente_Email = param.Trasmittente_Email;
            newPar.Cedente_IdPaese = param.Cedente_IdPaese;
            newPar.Cedente_IdCodice = param.Cedente_IdCodice;
            newPar.Cedente_CodiceFiscale = param.Cedente_CodiceFiscale;
            newPar.Cedente_Denominazione = param.Cedente_Denominazione;
            newPar.Cedente_Nome = param.Cedente_Nome;
            newPar.Cedente_Cognome = param.Cedente_Cognome;
            newPar.Cedente_Titolo = param.Cedente_Titolo;
            newPar.Cedente_CodEori = param.Cedente_CodEori;
            newPar.Cedente_AlboProfessionale = param.Cedente_AlboProfessionale;
            newPar.Cedente_ProvinciaAlbo = param.Cedente_ProvinciaAlbo;
            newPar.Cedente_NumeroIscrizioneAlbo = param.Cedente_NumeroIscrizioneAlbo;
            // A missing date becomes 1 January 1900, the same placeholder as in
            // GetClsFE_ParametriByDb.
            if(param.Cedente_DataIscrizioneAlbo.HasValue)
            {
                newPar.Cedente_DataIscrizioneAlbo = param.Cedente_DataIscrizioneAlbo;
            }
            else
            {
                newPar.Cedente_DataIscrizioneAlbo = new DateTime(1900, 1, 1);
            }
            
            newPar.Cedente_RegimeFiscale = param.Cedente_RegimeFiscale;
            newPar.Cedente_Indirizzo = param.Cedente_Indirizzo;
            newPar.Cedente_NumeroCivico = param.Cedente_NumeroCivico;
            newPar.Cedente_Cap = param.Cedente_Cap;
            newPar.Cedente_Comune = param.Cedente_Comune;
            newPar.Cedente_Provincia = param.Cedente_Provincia;
            newPar.Cedente_Nazione = param.Cedente_Nazione;
            newPar.Cedente_Organiz_Presente = param.Cedente_Organiz_Presente;
            newPar.Cedente_Organiz_Indirizzo = param.Cedente_Organiz_Indirizzo;
            newPar.Cedente_Organiz_NumeroCivico = param.Cedente_Organiz_NumeroCivico;
            newPar.Cedente_Organiz_Cap = param.Cedente_Organiz_Cap;
            newPar.Cedente_Organiz_Comune = param.Cedente_Organiz_Comune;
            newPar.Cedente_Organiz_Provincia = param.Cedente_Organiz_Provincia;
            newPar.Cedente_Organiz_Nazione = param.Cedente_Organiz_Nazione;
            newPar.Cedente_Rea_Presente = param.Cedente_Rea_Presente;
            newPar.Cedente_Rea_Ufficio = param.Cedente_Rea_Ufficio;
            newPar.Cedente_Rea_Numero = param.Cedente_Rea_Numero;
            newPar.Cedente_Rea_Capitale = param.Cedente_Rea_Capitale;
            newPar.Cedente_Rea_SocioUnico = param.Cedente_Rea_SocioUnico;
            newPar.Cedente_Rea_StatoLiquidazione = param.Cedente_Rea_StatoLiquidazione;
            newPar.Cedente_Contatti_Presente = param.Cedente_Contatti_Presente;
            newPar.Cedente_Contatti_Telefono = param.Cedente_Contatti_Telefono;
            newPar.Cedente_Contatti_Fax = param.Cedente_Contatti_Fax;
            newPar.Cedente_Contatti_Email = param.Cedente_Contatti_Email;
            newPar.Cedente_RifAmministrazione = param.Cedente_RifAmministrazione;
            newPar.Rappresent_Presente = param.Rappresent_Presente;
            newPar.Rappresent_IdPaese = param.Rappresent_IdPaese;
            newPar.Rappresent_IdCodice = param.Rappresent_IdCodice;
            newPar.Rappresent_CodiceFiscale = param.Rappresent_CodiceFiscale;
            newPar.Rappresent_Denominazione = param.Rappresent_Denominazione;
            newPar.Rappresent_Nome = param.Rappresent_Nome;
            newPar.Rappresent_Cognome = param.Rappresent_Cognome;
            newPar.Rappresent_Titolo = param.Rappresent_Titolo;
            newPar.Rappresent_CodEori = param.Rappresent_CodEori;
            newPar.Terzo_Presente = param.Terzo_Presente;
            newPar.Terzo_IdPaese = param.Terzo_IdPaese;
            newPar.Terzo_IdCodice = param.Terzo_IdCodice;
            newPar.Terzo_CodiceFiscale = param.Terzo_CodiceFiscale;
            newPar.Terzo_Denominazione = param.Terzo_Denominazione;
            newPar.Terzo_Nome = param.Terzo_Nome;
            newPar.Terzo_Cognome = param.Terzo_Cognome;
            newPar.Terzo_Titolo = param.Terzo_Titolo;
            newPar.Terzo_CodEori = param.Terzo_CodEori;
            newPar.indirizzoPecSdi = param.indirizzoPecSdi;
            newPar.userNamePec = param.userNamePec;
            newPar.portaPec = param.portaPec;
            newPar.smtpServer = param.smtpServer;
            newPar.indirizzoMittente = param.indirizzoMittente;
            newPar.maxDimInBytes = param.maxDimInBytes;
            newPar.imapAddress = param.imapAddress;
            newPar.imapPort = param.imapPort;
            newPar.mailbox = param.mailbox;
            newPar.nomeXMLAllegatoCertificazione = param.nomeXMLAllegatoCertificazione;
            newPar.ProtSMTP = param.ProtSMTP;
            newPar.userDocEasy = param.userDocEasy;
            newPar.dominioDocEasy = param.dominioDocEasy;
            newPar.UtenteDocEasyApi = param.UtenteDocEasyApi;
            newPar.CartellaPadre = param.CartellaPadre;
            newPar.IdTipoCartella = param.IdTipoCartella;
            newPar.testoPreavvisoIsNonConsegna = param.testoPreavvisoIsNonConsegna;
            newPar.Passive_MaxDimFattInBytes = param.Passive_MaxDimFattInBytes;

            newPar.Passive_CodDest = param.Passive_CodDest;
            // An empty destination code is replaced by seven zeros, so callers never see an empty
            // Passive_CodDest after a load.
            if(string.IsNullOrEmpty(newPar.Passive_CodDest))
            {
                newPar.Passive_CodDest = "0000000";
            }
            newPar.Passive_IndirizzoPecSdi = param.Passive_IndirizzoPecSdi;
            newPar.Passive_IndirizzoPec = param.Passive_IndirizzoPec;
            newPar.Passive_UsernamePec = param.Passive_UsernamePec;
            newPar.Passive_Mailbox = param.Passive_Mailbox;
            newPar.Passive_SmtpPec = param.Passive_SmtpPec;
            newPar.Passive_PortaPec = param.Passive_PortaPec;
            newPar.Passive_ProtocolloSmtp = param.Passive_ProtocolloSmtp;
            newPar.Passive_ImapAddress = param.Passive_ImapAddress;
            newPar.Passive_ImapPort = param.Passive_ImapPort;
            newPar.Passive_NomeAllegatoCert = param.Passive_NomeAllegatoCert;
            newPar.Passive_PreavvisoIsNonConsegna = param.Passive_PreavvisoIsNonConsegna;
            newPar.ConveritaDocEasy = param.ConveritaDocEasy;
            newPar.ConveritaPec = param.ConveritaPec;
            newPar.ConveritaPecPassive = param.ConveritaPecPassive;

            //Decriptare la password DocEasy
            newPar.passwordDocEasy = param.passwordDocEasy;
            // Mode 2 uses ClsEncryptionSecurity.DecryptData and takes the readable text from its
            // first ref argument. Mode 1 uses ClsCrypt.GetPasswordDecrypt. Any other value, null
            // included, leaves the stored text unchanged.
            if (newPar.ConveritaDocEasy == 2)
            {
                // Fresh locals for each call. Only tCryptType is read afterwards; tCryptState is
                // discarded.
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.passwordDocEasy, ref tCryptType, ref tCryptState);
                newPar.passwordDocEasy = tCryptType;
            }
            else if (newPar.ConveritaDocEasy == 1)
            {
                // Older records flagged 1 are read through the other routine. Once saved through
                // ValorizzaRecord they are written in mode 2.
                newPar.passwordDocEasy = ClsCrypt.GetPasswordDecrypt(newPar.passwordDocEasy);
            }

            newPar.PasswordDocEasyApi = param.PasswordDocEasyApi;
            // PasswordDocEasyApi follows ConveritaDocEasy too, so a single flag decides how all
            // four DocEasy secrets are read.
            if (newPar.ConveritaDocEasy == 2)
            {
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.PasswordDocEasyApi, ref tCryptType, ref tCryptState);
                newPar.PasswordDocEasyApi = tCryptType;
            }
            else if (newPar.ConveritaDocEasy == 1)
            {
                newPar.PasswordDocEasyApi = ClsCrypt.GetPasswordDecrypt(newPar.PasswordDocEasyApi);
            }
            //END DECRYPT

            newPar.passwordPec = param.passwordPec;
            // The outgoing mail password has its own flag, ConveritaPec, with the same 2/1/other
            // choice.
            if (newPar.ConveritaPec == 2)
            {
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.passwordPec, ref tCryptType, ref tCryptState);
                newPar.passwordPec = tCryptType;
            }
            else if (newPar.ConveritaPec == 1)
            {
                newPar.passwordPec = ClsCrypt.GetPasswordDecrypt(newPar.passwordPec);
            }

            newPar.Passive_PasswordPec = param.Passive_PasswordPec;
            // The Passive mail password uses ConveritaPecPassive, with the same 2/1/other choice.
            if (newPar.ConveritaPecPassive == 2)
            {
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.Passive_PasswordPec, ref tCryptType, ref tCryptState);
                newPar.Passive_PasswordPec = tCryptType;
            }
            else if (newPar.ConveritaPecPassive == 1)
            {
                newPar.Passive_PasswordPec = ClsCrypt.GetPasswordDecrypt(newPar.Passive_PasswordPec);
            }
            //END DECRYPT

            newPar.IdProviderInvio = param.IdProviderInvio;
            newPar.IdProviderRicezione = param.IdProviderRicezione;
            // Marks the object as loaded from the database; fresh and cloned objects keep true.
            newPar.IsNew = false;
            newPar.Passive_MailboxArchivio = param.Passive_MailboxArchivio;
            newPar.mailboxArchivio = param.mailboxArchivio;
            newPar.IdentificativoCnpClientArancia = param.IdentificativoCnpClientArancia;
            newPar.DescrizioneCnpClientArancia = param.DescrizioneCnpClientArancia;

            newPar.DocEasyApiKey = param.DocEasyApiKey;

            // The API key is decoded with ConveritaDocEasy as well, so it must have been stored in
            // the same mode as the DocEasy passwords.
            if (newPar.ConveritaDocEasy == 2)
            {
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.DocEasyApiKey, ref tCryptType, ref tCryptState);
                newPar.DocEasyApiKey = tCryptType;
            }
            else if (newPar.ConveritaDocEasy == 1)
            {
                newPar.DocEasyApiKey = ClsCrypt.GetPasswordDecrypt(newPar.DocEasyApiKey);
            }

            newPar.DocEasyApiSecret = param.DocEasyApiSecret;

            // Same decoding for the API secret. DocEasyUrlApi, copied next, is kept as stored.
            if (newPar.ConveritaDocEasy == 2)
            {
                string tCryptType = "", tCryptState = "";
                ClsEncryptionSecurity.DecryptData(newPar.DocEasyApiSecret, ref tCryptType, ref tCryptState);
                newPar.DocEasyApiSecret = tCryptType;
            }
            else if (newPar.ConveritaDocEasy == 1)
            {
                newPar.DocEasyApiSecret = ClsCrypt.GetPasswordDecrypt(newPar.DocEasyApiSecret);
            }

            newPar.DocEasyUrlApi = param.DocEasyUrlApi;

            return newPar;
        }



        /// <summary>
        /// Builds the database record that Insert, Update, Delete and AggiornaProgressivo send. It
        /// copies every mapped field, turns the 1900 date placeholder back into null and defaults
        /// Passive_CodDest. It then encrypts the secrets in mode 2 and finally lets SetNull turn
        /// empty strings into null. The object itself keeps its readable values; only the returned
        /// record holds encrypted text.
        /// </summary>
        public Lanveren.Model.DB.FE_Parametri ValorizzaRecord()
        {
            Lanveren.Model.DB.FE_Parametri param = new Lanveren.Model.DB.FE_Parametri();

            param.DittaZalveNix = this.DittaZalveNix;
            param.Tramisttente_IdPaese = this.Tramisttente_IdPaese;
            param.Tramisttente_IdCodice = this.Tramisttente_IdCodice;
            param.ProgressivoInvio = this.ProgressivoInvio;
            param.FormatoTrasmissione = this.FormatoTrasmissione;
            param.Trasmittente_Telefono = this.Trasmittente_Telefono;
            param.Trasmittente_Email = this.Trasmittente_Email;
            param.Cedente_IdPaese = this.Cedente_IdPaese;
            param.Cedente_IdCodice = this.Cedente_IdCodice;
            param.Cedente_CodiceFiscale = this.Cedente_CodiceFiscale;
            param.Cedente_Denominazione = this.Cedente_Denominazione;
            param.Cedente_Nome = this.Cedente_Nome;
            param.Cedente_Cognome = this.Cedente_Cognome;
            param.Cedente_Titolo = this.Cedente_Titolo;
            param.Cedente_CodEori = this.Cedente_CodEori;
            param.Cedente_AlboProfessionale = this.Cedente_AlboProfessionale;
            param.Cedente_ProvinciaAlbo = this.Cedente_ProvinciaAlbo;
            param.Cedente_NumeroIscrizioneAlbo = this.Cedente_NumeroIscrizioneAlbo;
            // Null and the 1 January 1900 placeholder both become null. For example, a record
            // loaded without a date goes back out without one.
            if(this.Cedente_DataIscrizioneAlbo!=null && this.Cedente_DataIscrizioneAlbo!=new DateTime(1900,1,1))
            {
                param.Cedente_DataIscrizioneAlbo = this.Cedente_DataIscrizioneAlbo;
            }
            else
            {
                param.Cedente_DataIscrizioneAlbo = null;
            }
            param.Cedente_RegimeFiscale = this.Cedente_RegimeFiscale;
            param.Cedente_Indirizzo = this.Cedente_Indirizzo;
            param.Cedente_NumeroCivico = this.Cedente_NumeroCivico;
            param.Cedente_Cap = this.Cedente_Cap;
            param.Cedente_Comune = this.Cedente_Comune;
            param.Cedente_Provincia = this.Cedente_Provincia;
            param.Cedente_Nazione = this.Cedente_Nazione;
            param.Cedente_Organiz_Presente = this.Cedente_Organiz_Presente;
            param.Cedente_Organiz_Indirizzo = this.Cedente_Organiz_Indirizzo;
            param.Cedente_Organiz_NumeroCivico = this.Cedente_Organiz_NumeroCivico;
            param.Cedente_Organiz_Cap = this.Cedente_Organiz_Cap;
            param.Cedente_Organiz_Comune = this.Cedente_Organiz_Comune;
            param.Cedente_Organiz_Provincia = this.Cedente_Organiz_Provincia;
            param.Cedente_Organiz_Nazione = this.Cedente_Organiz_Nazione;
            param.Cedente_Rea_Presente = this.Cedente_Rea_Presente;
            param.Cedente_Rea_Ufficio = this.Cedente_Rea_Ufficio;
            param.Cedente_Rea_Numero = this.Cedente_Rea_Numero;
            param.Cedente_Rea_Capitale = this.Cedente_Rea_Capitale;
            param.Cedente_Rea_SocioUnico = this.Cedente_Rea_SocioUnico;
            param.Cedente_Rea_StatoLiquidazione = this.Cedente_Rea_StatoLiquidazione;
            param.Cedente_Contatti_Presente = this.Cedente_Contatti_Presente;
            param.Cedente_Contatti_Telefono = this.Cedente_Contatti_Telefono;
            param.Cedente_Contatti_Fax = this.Cedente_Contatti_Fax;
            param.Cedente_Contatti_Email = this.Cedente_Contatti_Email;
            param.Cedente_RifAmministrazione = this.Cedente_RifAmministrazione;
            param.Rappresent_Presente = this.Rappresent_Presente;
            param.Rappresent_IdPaese = this.Rappresent_IdPaese;
            param.Rappresent_IdCodice = this.Rappresent_IdCodice;
            param.Rappresent_CodiceFiscale = this.Rappresent_CodiceFiscale;
            param.Rappresent_Denominazione = this.Rappresent_Denominazione;
            param.Rappresent_Nome = this.Rappresent_Nome;
            param.Rappresent_Cognome = this.Rappresent_Cognome;
            param.Rappresent_Titolo = this.Rappresent_Titolo;
            param.Rappresent_CodEori = this.Rappresent_CodEori;
            param.Terzo_Presente = this.Terzo_Presente;
            param.Terzo_IdPaese = this.Terzo_IdPaese;
            param.Terzo_IdCodice = this.Terzo_IdCodice;
            param.Terzo_CodiceFiscale = this.Terzo_CodiceFiscale;
            param.Terzo_Denominazione = this.Terzo_Denominazione;
            param.Terzo_Nome = this.Terzo_Nome;
            param.Terzo_Cognome = this.Terzo_Cognome;
            param.Terzo_Titolo = this.Terzo_Titolo;
            param.Terzo_CodEori = this.Terzo_CodEori;
            param.indirizzoPecSdi = this.indirizzoPecSdi;
            param.userNamePec = this.userNamePec;
            param.passwordPec = this.passwordPec;
            param.portaPec = this.portaPec;
            param.smtpServer = this.smtpServer;
            param.indirizzoMittente = this.indirizzoMittente;
            param.maxDimInBytes = this.maxDimInBytes;
            param.imapAddress = this.imapAddress;
            param.imapPort = this.imapPort;
            param.mailbox = this.mailbox;
            param.nomeXMLAllegatoCertificazione = this.nomeXMLAllegatoCertificazione;
            param.ProtSMTP = this.ProtSMTP;
            param.userDocEasy = this.userDocEasy;
            param.dominioDocEasy = this.dominioDocEasy;
            param.passwordDocEasy = this.passwordDocEasy;
            param.UtenteDocEasyApi = this.UtenteDocEasyApi;
            param.PasswordDocEasyApi = this.PasswordDocEasyApi;
            param.CartellaPadre = this.CartellaPadre;
            param.IdTipoCartella = this.IdTipoCartella;
            param.testoPreavvisoIsNonConsegna = this.testoPreavvisoIsNonConsegna;
            param.Passive_MaxDimFattInBytes = this.Passive_MaxDimFattInBytes;

            param.Passive_CodDest = this.Passive_CodDest;
            // Same seven-zero default as on load. Because SetNull runs later, this value is never
            // turned back into null.
            if(string.IsNullOrEmpty(param.Passive_CodDest))
            {
                param.Passive_CodDest = "0000000";
            }
            param.Passive_IndirizzoPecSdi = this.Passive_IndirizzoPecSdi;
            param.Passive_IndirizzoPec = this.Passive_IndirizzoPec;
            param.Passive_UsernamePec = this.Passive_UsernamePec;
            param.Passive_PasswordPec = this.Passive_PasswordPec;
            param.Passive_Mailbox = this.Passive_Mailbox;
            param.Passive_SmtpPec = this.Passive_SmtpPec;
            param.Passive_PortaPec = this.Passive_PortaPec;
            param.Passive_ProtocolloSmtp = this.Passive_ProtocolloSmtp;
            param.Passive_ImapAddress = this.Passive_ImapAddress;
            param.Passive_ImapPort = this.Passive_ImapPort;
            param.Passive_NomeAllegatoCert = this.Passive_NomeAllegatoCert;
            param.Passive_PreavvisoIsNonConsegna = this.Passive_PreavvisoIsNonConsegna;
            // The flags are first copied from this object. Each successful encryption below
            // overwrites its flag with 2. If an encryption call returns false, the field keeps the
            // value copied above and its flag stays as copied.
            param.ConveritaDocEasy = ConveritaDocEasy;
            param.ConveritaPec = ConveritaPec;
            param.ConveritaPecPassive = ConveritaPecPassive;
            //Criptare passwordDocEasy
            //TUTTE LE PASSWORD SONO GESTITE CON modalita fenberia 2
            string tCryptType = "";
            // The same two locals are passed to every EncryptDataDouble call below, and each field
            // reads tCryptType only when its own call returns true.
            string tCryptState = "";
            // Each secret is encrypted separately. The Passive mail password only sets
            // ConveritaPecPassive.
            if (ClsEncryptionSecurity.EncryptDataDouble(Passive_PasswordPec, ref tCryptType, ref tCryptState))
            {
                param.Passive_PasswordPec = tCryptType;
                param.ConveritaPecPassive = 2;
            }

            // Any of the four DocEasy secrets succeeding sets ConveritaDocEasy to 2. That matches
            // GetFE_ParametriByDb, which decodes all four with that single flag.
            if (ClsEncryptionSecurity.EncryptDataDouble(passwordDocEasy, ref tCryptType, ref tCryptState))
            {
                param.passwordDocEasy = tCryptType;
                param.ConveritaDocEasy = 2;
            }

            if (ClsEncryptionSecurity.EncryptDataDouble(PasswordDocEasyApi, ref tCryptType, ref tCryptState))
            {
                param.PasswordDocEasyApi = tCryptType;
                param.ConveritaDocEasy = 2;
            }
            // The outgoing mail password sets only ConveritaPec.
            if (ClsEncryptionSecurity.EncryptDataDouble(passwordPec, ref tCryptType, ref tCryptState))
            {
                param.passwordPec = tCryptType;
                param.ConveritaPec = 2;

            }
            //END Criptare passwordDocEasy

            param.IdProviderInvio = this.IdProviderInvio;
            param.IdProviderRicezione = this.IdProviderRicezione;

            param.Passive_MailboxArchivio = this.Passive_MailboxArchivio;
            param.mailboxArchivio = this.mailboxArchivio;

            param.IdentificativoCnpClientArancia = this.IdentificativoCnpClientArancia;
            param.DescrizioneCnpClientArancia = this.DescrizioneCnpClientArancia;


            // The API key and secret are encrypted after the provider and mailbox fields are
            // copied. They share ConveritaDocEasy with the DocEasy passwords.
            if (ClsEncryptionSecurity.EncryptDataDouble(DocEasyApiKey, ref tCryptType, ref tCryptState))
            {
                param.DocEasyApiKey = tCryptType;
                param.ConveritaDocEasy = 2;
            }
            if (ClsEncryptionSecurity.EncryptDataDouble(DocEasyApiSecret, ref tCryptType, ref tCryptState))
            {
                param.DocEasyApiSecret = tCryptType;
                param.ConveritaDocEasy = 2;

            }
            param.DocEasyUrlApi = DocEasyUrlApi;


            // Runs last, so it sees the encrypted values and the defaulted Passive_CodDest, and
            // turns only the remaining empty strings into null.
            this.SetNull(ref param);
            return param;
        }

        /// <summary>
        /// Turns every listed optional string that is null or empty into null, so the database
        /// receives null rather than an empty string. Required fields such as the company key, the
        /// counter and the seller's address are not listed and keep empty strings. The record is a
        /// reference type, so the ref only lets the method replace the caller's reference, which it
        /// never does.
        /// </summary>
        private void SetNull(ref Lanveren.Model.DB.FE_Parametri clsClasse)
        {
            // For example, a Trasmittente_Telefono of "" is stored as null, while "0" is kept.
            if (string.IsNullOrEmpty(clsClasse.Trasmittente_Telefono))
            {
                clsClasse.Trasmittente_Telefono = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Trasmittente_Email))
            {
                clsClasse.Trasmittente_Email = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_CodiceFiscale))
            {
                clsClasse.Cedente_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Denominazione))
            {
                clsClasse.Cedente_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Nome))
            {
                clsClasse.Cedente_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Cognome))
            {
                clsClasse.Cedente_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Titolo))
            {
                clsClasse.Cedente_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_CodEori))
            {
                clsClasse.Cedente_CodEori = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_AlboProfessionale))
            {
                clsClasse.Cedente_AlboProfessionale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_ProvinciaAlbo))
            {
                clsClasse.Cedente_ProvinciaAlbo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_NumeroIscrizioneAlbo))
            {
                clsClasse.Cedente_NumeroIscrizioneAlbo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_NumeroCivico))
            {
                clsClasse.Cedente_NumeroCivico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Provincia))
            {
                clsClasse.Cedente_Provincia = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Indirizzo))
            {
                clsClasse.Cedente_Organiz_Indirizzo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_NumeroCivico))
            {
                clsClasse.Cedente_Organiz_NumeroCivico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Cap))
            {
                clsClasse.Cedente_Organiz_Cap = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Comune))
            {
                clsClasse.Cedente_Organiz_Comune = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Provincia))
            {
                clsClasse.Cedente_Organiz_Provincia = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Nazione))
            {
                clsClasse.Cedente_Organiz_Nazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_Ufficio))
            {
                clsClasse.Cedente_Rea_Ufficio = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_Numero))
            {
                clsClasse.Cedente_Rea_Numero = null;
            }
            // A nullable decimal without a value is already null, so this branch leaves the amount
            // as it was.
            if (!clsClasse.Cedente_Rea_Capitale.HasValue)
            {
                clsClasse.Cedente_Rea_Capitale = null;
            }
            // The empty-string defaults of SocioUnico and StatoLiquidazione set by SetDefault end
            // up as null in the database through these two checks.
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_SocioUnico))
            {
                clsClasse.Cedente_Rea_SocioUnico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_StatoLiquidazione))
            {
                clsClasse.Cedente_Rea_StatoLiquidazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Telefono))
            {
                clsClasse.Cedente_Contatti_Telefono = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Fax))
            {
                clsClasse.Cedente_Contatti_Fax = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Email))
            {
                clsClasse.Cedente_Contatti_Email = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_RifAmministrazione))
            {
                clsClasse.Cedente_RifAmministrazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_CodiceFiscale))
            {
                clsClasse.Rappresent_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Denominazione))
            {
                clsClasse.Rappresent_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Nome))
            {
                clsClasse.Rappresent_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Cognome))
            {
                clsClasse.Rappresent_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Titolo))
            {
                clsClasse.Rappresent_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_CodEori))
            {
                clsClasse.Rappresent_CodEori = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_IdPaese))
            {
                clsClasse.Terzo_IdPaese = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_IdCodice))
            {
                clsClasse.Terzo_IdCodice = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_CodiceFiscale))
            {
                clsClasse.Terzo_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Denominazione))
            {
                clsClasse.Terzo_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Nome))
            {
                clsClasse.Terzo_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Cognome))
            {
                clsClasse.Terzo_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Titolo))
            {
                clsClasse.Terzo_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_CodEori))
            {
                clsClasse.Terzo_CodEori = null;
            }
            if (string.IsNullOrEmpty(clsClasse.indirizzoPecSdi))
            {
                clsClasse.indirizzoPecSdi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.userNamePec))
            {
                clsClasse.userNamePec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.passwordPec))
            {
                clsClasse.passwordPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.portaPec))
            {
                clsClasse.portaPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.smtpServer))
            {
                clsClasse.smtpServer = null;
            }
            if (string.IsNullOrEmpty(clsClasse.indirizzoMittente))
            {
                clsClasse.indirizzoMittente = null;
            }
            if (string.IsNullOrEmpty(clsClasse.imapAddress))
            {
                clsClasse.imapAddress = null;
            }
            if (string.IsNullOrEmpty(clsClasse.imapPort))
            {
                clsClasse.imapPort = null;
            }
            if (string.IsNullOrEmpty(clsClasse.mailbox))
            {
                clsClasse.mailbox = null;
            }
            if (string.IsNullOrEmpty(clsClasse.nomeXMLAllegatoCertificazione))
            {
                clsClasse.nomeXMLAllegatoCertificazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.userDocEasy))
            {
                clsClasse.userDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.dominioDocEasy))
            {
                clsClasse.dominioDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.passwordDocEasy))
            {
                clsClasse.passwordDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.UtenteDocEasyApi))
            {
                clsClasse.UtenteDocEasyApi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.PasswordDocEasyApi))
            {
                clsClasse.PasswordDocEasyApi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.CartellaPadre))
            {
                clsClasse.CartellaPadre = null;
            }
            if (string.IsNullOrEmpty(clsClasse.IdTipoCartella))
            {
                clsClasse.IdTipoCartella = null;
            }
            if (string.IsNullOrEmpty(clsClasse.testoPreavvisoIsNonConsegna))
            {
                clsClasse.testoPreavvisoIsNonConsegna = null;
            }
            // ValorizzaRecord has already replaced an empty Passive_CodDest with seven zeros, so
            // this branch does not change the value during a save.
            if (string.IsNullOrEmpty(clsClasse.Passive_CodDest))
            {
                clsClasse.Passive_CodDest = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_IndirizzoPecSdi))
            {
                clsClasse.Passive_IndirizzoPecSdi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_IndirizzoPec))
            {
                clsClasse.Passive_IndirizzoPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_UsernamePec))
            {
                clsClasse.Passive_UsernamePec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PasswordPec))
            {
                clsClasse.Passive_PasswordPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_Mailbox))
            {
                clsClasse.Passive_Mailbox = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_SmtpPec))
            {
                clsClasse.Passive_SmtpPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PortaPec))
            {
                clsClasse.Passive_PortaPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_ImapAddress))
            {
                clsClasse.Passive_ImapAddress = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_ImapPort))
            {
                clsClasse.Passive_ImapPort = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_NomeAllegatoCert))
            {
                clsClasse.Passive_NomeAllegatoCert = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PreavvisoIsNonConsegna))
            {
                clsClasse.Passive_PreavvisoIsNonConsegna = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_MailboxArchivio))
            {
                clsClasse.Passive_MailboxArchivio = null;
            }
            if (string.IsNullOrEmpty(clsClasse.mailboxArchivio))
            {
                clsClasse.mailboxArchivio = null;
            }
            if (string.IsNullOrEmpty(clsClasse.DocEasyApiKey))
            {
                clsClasse.DocEasyApiKey = null;
            }
            if (string.IsNullOrEmpty(clsClasse.DocEasyApiSecret))
            {
                clsClasse.DocEasyApiSecret = null;
            }
            if (string.IsNullOrEmpty(clsClasse.DocEasyUrlApi))
            {
                clsClasse.DocEasyUrlApi = null;
            }
        }

        /// <summary>
        /// Sets the counter on par and writes the whole record through Update. It returns false
        /// when Update throws or updates no row. Exceptions are
        /// reported through strErrore and not logged.
        /// </summary>
        public bool AggiornaProgressivo(string progressivo, ref  ClsFE_Parametri par, ref string strErrore)
        {
            try
            {
                // The counter is changed on par before the write, and stays changed in memory even
                // when Update fails or touches no row.
                par.ProgressivoInvio = progressivo;

                var dbPar = new Lanveren.Model.DB.FE_Parametri();
                // The whole record is rebuilt, encrypted and written, so any other pending edits
                // on par are saved too. Unlike Update, this requires at least one updated row.
                int count = par.ValorizzaRecord().Update();
                return count > 0;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }


        #region Metodi comuni tra più classi

        /// <summary>
        /// Thin wrapper over the database layer's lookup for this company. Any exception gives an
        /// empty string and is not logged.
        /// </summary>
        public static string GetuserFenberia(object par_DittaZalveNix)
        {
            try
            {
                return Lanveren.Model.DB.FE_Parametri.GetuserFenberia(par_DittaZalveNix);
            }
            catch
            {
                // Callers cannot tell a failed lookup from a stored empty value.
                return "";
            }
        }


        /// <summary>
        /// Same wrapper pattern for the stored password of the company: exceptions are swallowed
        /// and an empty string is returned. No decryption is applied here.
        /// </summary>
        public static string GetpasswordFenberia(object par_DittaZalveNix)
        {
            try
            {
                return Lanveren.Model.DB.FE_Parametri.GetpasswordFenberia(par_DittaZalveNix);
            }
            catch
            {
                return "";
            }



        }

        /// <summary>
        /// Reads a value that does not depend on the company. Any exception gives an empty string
        /// without logging.
        /// </summary>
        public static string GeturlWsFenberia()
        {
            try
            {
               return Lanveren.Model.DB.FE_Parametri.GeturlWsFenberia();

            }
            catch
            {
                return "";
            }


        }
        /// <summary>
        /// Restituisco il record in base alla chiave
        /// </summary>
        public static ClsFE_Parametri GetByPk(object par_DittaZalveNix)
        {
            try
            {
                // Returns the decoded business object for the key. It returns null both when no
                // record exists and when the lookup throws, and only the throwing case is logged.
                var Ogg_FE_Parametri = Lanveren.Model.DB.FE_Parametri.GetByPk(par_DittaZalveNix);
                if (Ogg_FE_Parametri != null)
                {
                    // The decoding step: secrets come back readable and IsNew is false.
                    return GetFE_ParametriByDb(Ogg_FE_Parametri);

                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Restituisco il record senza filtro
        /// </summary>
        public static ClsFE_Parametri_Collection GetAllCollection()
        {
            try
            {
                // Returns an empty collection when the database layer returns null, and null only
                // when an exception occurs. Each element is decoded with GetFE_ParametriByDb, so
                // every object costs a decodification query in its constructor.
                var listaFE_Parametri = Lanveren.Model.DB.FE_Parametri.GetAllCollection();
                
                    var NewListaFE_Parametri = new ClsFE_Parametri_Collection();
                
                    if (listaFE_Parametri != null)
                    {
                
                        foreach (var Ogg_FE_Parametri in listaFE_Parametri)
                        {
                            // A decryption exception on any record stops the loop and makes the
                            // whole call return null.
                            NewListaFE_Parametri.Add(GetFE_ParametriByDb(Ogg_FE_Parametri));
                
                        }
                
                    }
                return NewListaFE_Parametri;
                }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }



        }


        /// <summary>
        /// Reloads the stored record for the company. A missing record gives TPI0449 with the key
        /// filled in. GestioneProgressivoInvio uses it to compare the stored counter with the one
        /// in memory.
        /// </summary>
        private bool GetParametri(string dittaZalveNix, ref ClsFE_Parametri par, ref string strErrori)
        {
            // GetByPk also returns null when it throws, so a database error here looks like a
            // missing record.
            par = ClsFE_Parametri.GetByPk(dittaZalveNix);
            if(par==null)
            {
                strErrori = clsErrori.GetErrorDescription(enumErrore.TPI0449, dittaZalveNix);
                return false;
            }
            return true;
        

        }

        /// <summary>
        /// Replaces one counter symbol with its successor from valoriProgrAmmessi. For example, "7"
        /// becomes "8" and "9" becomes "A". "Z" wraps to "0", which the caller treats as a carry. A
        /// symbol not in the table, such as "a" or "-", gives TPI2861 and false.
        /// </summary>
        private bool FindNextProgressivo(ref  string valore, ref string strErrore)
        {
            try
            {
                // Handled before the loop because "Z" is the last element, so the i + 1 lookup
                // below would go past the end of the array.
                if (valore == "Z")
                {
                    valore = "0";
                    return true;
                }

                for (int i = 0; i < valoriProgrAmmessi.Length; i++)
                {
                    if (valoriProgrAmmessi[i] == valore)
                    {
                        // Safe index: the only symbol that could sit at the last position, "Z",
                        // has already returned above.
                        valore = valoriProgrAmmessi[i + 1];
                        return true;
                    }
                }
                // The offending symbol is put into the TPI2861 message.
                strErrore = clsErrori.GetErrorDescription(enumErrore.TPI2861, valore);

                return false;

            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
         }

        /// <summary>
        /// Adds one to a counter written in base 36 over valoriProgrAmmessi. It works from the
        /// rightmost symbol and carries left while a symbol wraps to "0". For example, "0000Z"
        /// gives "00010". "00009" gives "0000A". "ZZZZZ" wraps to "00000" and is refused with
        /// TPI0312. On an empty start value the loop does not run and valoreFinale keeps what the
        /// caller passed in.
        /// </summary>
        public bool GetProgressivoFatturaElettronica(string valorePartenza, ref string valoreFinale, ref string strErrore)
        {
            try
            {
                var valorePart = "";
                var valoreAppoggio = "";

                // i walks from the last position to the first. The loop stops at the first symbol
                // that does not wrap to "0".
                for (int i = valorePartenza.Length - 1; i >= 0; i--)
                {
                    // Rebuilt from scratch for each position: the prefix before i, the new symbol,
                    // then the part after i.
                    valoreFinale = "";
                    valorePart = valorePartenza.Substring(i, 1);
                    if (!FindNextProgressivo(ref valorePart, ref strErrore))
                    {
                        return false;
                    }
                    // When i is 0 there is no prefix, and the new symbol starts the result.
                    if (i != 0)
                    {
                        valoreFinale = valorePartenza.Substring(0, i);
                    }

                    //Sommo al valore finale
                    valoreFinale = string.IsNullOrEmpty(valoreFinale) ? valorePart : valoreFinale + valorePart;

                    //Se la lunghezza della stringa è diversa dalla lunghezza iniziale vuol dire che sto troncando alcuni caratteri a destra
                    //e quindi devo concatenarli al valorefinale
                    if (i != valorePartenza.Length - 1)
                    {
                        // Re-attaches the symbols to the right of i. These already include the
                        // zeros written by earlier carries, because valorePartenza was replaced
                        // with the partial result.
                        valoreAppoggio = valorePartenza.Substring(i + 1, valorePartenza.Length - 1 - i);
                        valoreFinale = string.IsNullOrEmpty(valoreFinale) ? valoreAppoggio : valoreFinale + valoreAppoggio;
                    }

                    // A symbol other than "0" means no carry, so the result is complete. A "0"
                    // means this position wrapped and the next symbol to the left must also
                    // advance.
                    if (valorePart != "0")
                    {
                        break;
                    }
                    else
                    {
                        // Carries forward the partial result so the next iteration edits the
                        // updated string. For example, "0000Z" becomes "00000" before position 3
                        // is advanced to give "00010".
                        valorePartenza = valoreFinale;
                    }

                }
               
                // Only the five-zero result counts as overflow. It arises when a five-symbol
                // counter made of "Z" wraps at every position.
                if (valoreFinale == "00000")
                {
                    strErrore = clsErrori.GetErrorDescription(enumErrore.TPI0312);
                    return false;

                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }



        }

        /// <summary>
        /// Shorthand that always writes the new counter to the database.
        /// </summary>
        public bool GestioneProgressivoInvio(string dittaZalveNix, ClsFE_Parametri par, ref string progressivo, ref string strErrore)
        {
            return GestioneProgressivoInvio(dittaZalveNix, par, ref progressivo, ref strErrore, true);
        }

        /// <summary>
        /// Produces the next counter for the company and, when bAggionraprogressivo is true, saves
        /// it. It computes the successor of par.ProgressivoInvio and re-reads the stored record. It
        /// refuses with TPI1569 when the stored counter differs from par's, ignoring case. Only
        /// then does it write and return the new value through progressivo. With
        /// bAggionraprogressivo false it returns the next value without writing.
        /// </summary>
        public bool GestioneProgressivoInvio(string dittaZalveNix, ClsFE_Parametri par, ref string progressivo, ref string strErrore, bool bAggionraprogressivo)
        {
            try
            {
                ///Mi carico il progressivo da db
                string valoreProDb = par.ProgressivoInvio;
                string valorefinale = null;
                // The successor is computed before the database is read again, so an invalid or
                // exhausted counter fails without the extra lookup.
                if (!GetProgressivoFatturaElettronica(valoreProDb, ref valorefinale, ref strErrore))
                {
                    return false;
                }

                //riparametro il valore
                ClsFE_Parametri _par = null;
                // Reloads by dittaZalveNix rather than par.DittaZalveNix. The stored record comes
                // back through GetByPk, already decoded.
                if (!GetParametri(dittaZalveNix, ref _par, ref strErrore))
                {
                    return false;
                }

                // Stops when the stored counter has moved away from the one par was loaded with,
                // for example "00010" stored while par still holds "0000Z". The comparison ignores
                // case, so "0000z" and "0000Z" count as equal here.
                if (valoreProDb.ToLower() != _par.ProgressivoInvio.ToLower())
                {
                    strErrore = clsErrori.GetErrorDescription(enumErrore.TPI1569);
                    return false;
                }


                // AggiornaProgressivo sets par.ProgressivoInvio to the new value and writes par's
                // whole record. A write that updates no row returns false with strErrore
                // unchanged.
                if (bAggionraprogressivo && !par.AggiornaProgressivo(valorefinale, ref par, ref strErrore))
                {
                    return false;
                }

                // The caller gets the new value only after every check and the optional write have
                // succeeded. On any false return, progressivo keeps the value it came in with.
                progressivo = valorefinale;

                return true;

            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }



        }

        #endregion


    }
}
