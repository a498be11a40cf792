/*
 * Runs the schedules whose numeric codes are passed on the command line; with no arguments, or a
 * single help switch, it only shows a message box. For each schedule, ElaboraParametriInput logs
 * in with the schedule's login and company and checks that the user is enabled for the two
 * modules. It then resolves every document type listed in the schedule and calls the shared engine
 * in whichever directions the schedule enables. A process-exit handler releases the user's module
 * reservations and writes a close-log entry, whose origin depends on the static flag that
 * ElaboraParametriInput sets.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace LinkDifferitoConsole
{
    class Program
    {
        /// <summary>
        /// Set to true only once argument processing starts, so the exit handler can tell a
        /// scheduled run from the help or no-argument paths.
        /// </summary>
        private static bool bFromSchedulazione = false;

        static void Main(string[] args)
        {
            // Registered before anything else, so the release and close-log in the handler also
            // run after the message-box paths and after any early break.
            AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
            if (args != null && args.Length > 0)
            {
                // A single argument that is not a help switch falls through to processing as a
                // schedule code, and so does every argument when there are several.
                if (args.Length == 1 && VisualizzaAiutoParametriInput(args[0]))
                {
                    MessageBox.Show("Business File - LinkDifferitoConsole" + Environment.NewLine + "SOLNONEX Project Srl"
                                    + Environment.NewLine + Environment.NewLine + "/e (elabora flusso fatture Emesse)", "Comandi", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else
                {
                    ElaboraParametriInput(args);
                }
            }
            else
            {
                MessageBox.Show("Business File - LinkDifferitoConsole" + Environment.NewLine + "SOLNONEX Project Srl"
                                + Environment.NewLine + Environment.NewLine + "Attenzione! Il programma deve essere eseguito da consolle windows con i parametri di installazione es. /?", "Comandi", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }


        }
        /// <summary>
        /// Recognises only the exact strings "-h", "--help" and "/?"; the comparison is
        /// case-sensitive.
        /// </summary>
        private static bool VisualizzaAiutoParametriInput(string param)
        {
            return param == "-h" || param == "--help" || param == "/?";
        }
        /// <summary>
        /// Each argument is one schedule code, processed in order, and one engine instance is
        /// reused for all of them. A failed login or a missing module enablement uses break to stop
        /// every remaining schedule, not just the current one.
        /// </summary>
        private static void ElaboraParametriInput(string[] args)
        {
            bFromSchedulazione = true;
            bool bIgnoraImpegnoRisorseBF = true;
            VelnoZo.clsLD_Engine L_Engine = new VelnoZo.clsLD_Engine();
            foreach (string sCodDiffSched in args)
            {
                clsDIFF_Schedulazione Schedulazione = new clsDIFF_Schedulazione();
                // Convert.ToInt32 throws on a non-numeric argument, and nothing here catches it. A
                // code with no matching schedule is logged, and the loop moves on to the next
                // argument.
                if (Schedulazione.GetDIFF_Schedulazione(Convert.ToInt32(sCodDiffSched)) != null)
                {
                    bool bAbilitaAvviaAssistenteIntegrato = false;
                    bool bLoginFallita = false;
                    // bLoginFallita is passed by value, so the call always receives false here,
                    // while bAbilitaAvviaAssistenteIntegrato can be changed through ref.
                    if (ClsSecurity.ImpostaDatiLogin(Schedulazione.Login, "", Schedulazione.DittaBF, bLoginFallita, enumTipoProvenienzaLog.ROBOT_DIFFERITO, ref bAbilitaAvviaAssistenteIntegrato))
                    {
                        using (ClsSecurity clsSecurity = new ClsSecurity())
                        {
                            // These breaks are not inside an inner loop, so they leave the loop
                            // over all arguments.
                            if (!clsSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloAnagrafiche, bIgnoraImpegnoRisorseBF))
                            {
                                ClsException.TipoMessaggio = enumMessaggeType.MB_Windows;
                                ClsException.GestException(enumErrore.err_IMPEGNO_MODULO_UTENTE, enumErrorType.Silenzioso);
                                break;
                            }
                            if (!clsSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloDifferito, bIgnoraImpegnoRisorseBF))
                            {
                                ClsException.TipoMessaggio = enumMessaggeType.MB_Windows;
                                ClsException.GestException(enumErrore.err_IMPEGNO_DITTA_UTENTE, enumErrorType.Silenzioso);
                                break;
                            }
                        }
                        // The list is split on commas without trimming, so "A, B" yields "A" and "
                        // B", and the second item is looked up with its leading space.
                        string[] arrSplit = Schedulazione.ElencoTipiDoc.Split(',');
                        foreach (string item in arrSplit)
                        {
                            ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection dIFF_LinkOggettiCategorieColl = ClsDIFF_LinkOggettiCategorie.GetByAzCodOggTipOgg(
                                                                                                   ClsFramework.AziendaBusiness,
                                                                                                   Schedulazione.OggettoBusiness,
                                                                                                   item
                                                                                                   );
                            // A missing mapping skips the remaining document types of this
                            // schedule only; the next schedule still runs.
                            if (dIFF_LinkOggettiCategorieColl == null)
                            {
                                ClsException.GestException("Azienda:" + ClsFramework.AziendaBusiness + " tipo documento:" + Schedulazione.OggettoBusiness + " tipologia:" + item + " non presenti in DIFF_LinkOggettiCategorie ", enumErrorType.Silenzioso, "ElaboraParametriInput");
                                break;
                            }
                            foreach (ClsDIFF_LinkOggettiCategorie oElemento in dIFF_LinkOggettiCategorieColl)
                            {
                                // The company list always holds just the schedule's own company,
                                // and it is rebuilt on every element.
                                List<ClsDitte> Ditte = new List<ClsDitte>();
                                Ditte.Add(new ClsDitte(Schedulazione.DittaBF, ""));
                                List<object> FiltroModuli = new List<object>();
                                // For PRIMA_NOTA the filter is a causal record whose code is the
                                // document type; for any other object it is an internal coding
                                // that pairs the object code with the type.
                                if (Schedulazione.OggettoBusiness == "PRIMA_NOTA")
                                {
                                    ClsTabcauc clsCaus = new ClsTabcauc();
                                    clsCaus.tb_Codcauc = item;
                                    FiltroModuli.Add(clsCaus);
                                }
                                else
                                {
                                    ClsBus_CodificaInternaOggetti codificaOggetto = new ClsBus_CodificaInternaOggetti();
                                    codificaOggetto.TipologiaOggetto = item;
                                    codificaOggetto.CodOggetto = Schedulazione.OggettoBusiness;
                                    FiltroModuli.Add(codificaOggetto);
                                }

                                ClsBusOggetti _myOggetto = ClsBusOggetti.GetByPK(Schedulazione.OggettoBusiness);
                                if (_myOggetto != null)
                                {
                                    // The engine's mode and multiple-assignment flag are set again
                                    // before every call, because the same instance carries over
                                    // values from earlier schedules.
                                    L_Engine.tipoElaborazione = "A";
                                    L_Engine.assMultipla = Schedulazione.assMultipla;
                                    if (Schedulazione.Bus_To_BF == true)
                                    {
                                        // The search field's type decides the range. When it reads
                                        // DATETIME in any case, the date bounds are passed;
                                        // otherwise the code bounds are.
                                        if (Schedulazione.checkField(_myOggetto.TabellaGestionale, _myOggetto.CampoRicerca).ToUpper() == "DATETIME")
                                            L_Engine.CD_Engine(Ditte, _myOggetto, FiltroModuli, Schedulazione.DataIni, Schedulazione.DataFine, true);
                                        else
                                            L_Engine.CD_Engine(Ditte, _myOggetto, FiltroModuli, Schedulazione.CodIni, Schedulazione.CodFine, true);
                                    }
                                    // This runs independently of the block above, so a schedule
                                    // with both flags set runs both directions. This direction
                                    // always uses the code bounds together with GiorniBefore.
                                    if (Schedulazione.BF_To_Bus == true)
                                    {
                                        L_Engine.CD_EngineBFToBus(Ditte, _myOggetto, FiltroModuli, Schedulazione.CodIni, Schedulazione.CodFine, true, Schedulazione.GiorniBefore);
                                    }
                                }
                                else
                                {
                                    ClsException.GestException("Oggetto business inesistente" + dIFF_LinkOggettiCategorieColl, enumErrorType.Silenzioso, "ElaboraParametriInput");
                                    // Leaves only the loop over mapping elements; the next
                                    // document type is still processed.
                                    break;
                                }
                            }

                        }

                    }
                    else
                    {
                        break;
                    }
                }
                else
                {
                    ClsException.GestException("Codice schedulazione non valido", enumErrorType.Silenzioso, "ElaboraParametriInput");
                }
            }
        }
        /// <summary>
        /// Runs at process exit. It first releases module reservations, then logs the close as
        /// UTENTE_INTERATTIVO when no arguments were processed and as ROBOT_DIFFERITO otherwise.
        /// </summary>
        private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
        {
            ClsSecurity.EliminaImpegnoModuliUtente();

            if (!bFromSchedulazione)
                ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.UTENTE_INTERATTIVO);
            else
                ClsGDPR_Log.InsertLogChiudi(enumTipoProvenienzaLog.ROBOT_DIFFERITO);
        }
    }
}
