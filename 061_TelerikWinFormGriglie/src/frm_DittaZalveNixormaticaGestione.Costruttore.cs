/*
 * Constructor of a form that edits one company record, built from the ClsASZalveNixAnagrafiDitte
 * class. It first reads the user's module permissions into bModuloFE and bModuloNSO, then builds
 * the controls. With a code it loads the existing record, its delegates and its ClsFE_Parametri
 * row. Without one it prepares a new record with defaults. It then fills two code-to-label
 * lookups.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaZalveNixormaticaGestione : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        public ClsRecent rec = new ClsRecent();
        private ClsASZalveNixAnagrafiDitte Ditta = new ClsASZalveNixAnagrafiDitte();
        /// <summary>
        /// Replaced by GetByPk only when an existing code is opened, so a new record keeps this
        /// empty instance.
        /// </summary>
        private ClsFE_Parametri DittaFE = new ClsFE_Parametri();

        private bool bGestisciEditabilita = true;
        private bool bGestisciComboProvider = true;



        Dictionary<string, string> Sesso = new Dictionary<string, string>();
        /// <summary>
        /// "F" maps to a different label here than in Sesso, so each lookup must be read with its
        /// own field.
        /// </summary>
        Dictionary<string, string> FormaGiuridica = new Dictionary<string, string>();

        /// <summary>
        /// Starts empty so a new record has a usable collection without loading anything.
        /// </summary>
        ClsASZalveNixDitteDelegati_Collection collDelegatiAssociati = new ClsASZalveNixDitteDelegati_Collection();


        [Category("Action")]
        public event EventHandler currentDittaChanged;
        public frm_DittaZalveNixormaticaGestione(string codiceDitta)
        {
            try
            {
                using (ClsSecurity sec = new ClsSecurity(this))
                {
                    // The flag is true if the user has either of the two modules.
                    this.bModuloFE = sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FatturaElettronicaAttiva,false) || sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FatturaElettronicaAttivaCliente, false);
                    this.bModuloNSO = sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.SOSTITUTIVA_GESDOC, false);
                }               

                // Both initializers must run before txtCodice is touched below, because the
                // controls do not exist until then.
                InitializeComponent();
                InitializeDesignComponent();


                // A null or empty code both take the new-record branch.
                if (!string.IsNullOrEmpty(codiceDitta))
                {
                    this.Ditta = ClsASZalveNixAnagrafiDitte.GetByPk(codiceDitta);
                    this.Ditta.IsNew = false;

                    // The code is the key passed to GetByPk, so it is locked once a record is
                    // loaded.
                    this.txtCodice.Enabled = false;

                    this.collDelegatiAssociati = ClsASZalveNixDitteDelegati.GetByCodiceDittaAS(codiceDitta);
                    if (this.collDelegatiAssociati == null)
                    {
                        //Inizializzazione
                        this.collDelegatiAssociati = new ClsASZalveNixDitteDelegati_Collection();
                    }

                    this.DittaFE = ClsFE_Parametri.GetByPk(codiceDitta);

                }
                else
                {
                    this.Ditta = new ClsASZalveNixAnagrafiDitte();
                    this.Ditta.IsNew = true;
                    this.Ditta.IntermediarioTrasm_DataImpegno = DateTime.Now;


                    // New records get 1 Jan 1900 as the birth date for all three people and "F" as
                    // their subject type.
                    this.Ditta.TitContab_DataNascita = new DateTime(1900, 1, 1);
                    this.Ditta.RespConserv_DataNascita = new DateTime(1900, 1, 1);
                    this.Ditta.AutorizedSigned_DataNascita = new DateTime(1900, 1, 1);

                    this.Ditta.TitContab_TipoSoggetto = "F";
                    this.Ditta.RespConserv_TipoSoggetto = "F";
                    this.Ditta.AutorizedSigned_TipoSoggetto = "F";

                    this.Ditta.IntermediarioTrasm_Usato = false;

                    this.txtCodice.Enabled = true;
                }

                Sesso.Add("M", "Maschio");
                Sesso.Add("F", "Femmina");

                FormaGiuridica.Add("F", "Persona fisica");
                FormaGiuridica.Add("G", "Persona giuridica");


            }
            catch (Exception e)
            {
                // The exception is logged with the ".ctor" tag and not rethrown, so construction
                // still completes with whatever state was set before the error.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(e.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
    }
}
