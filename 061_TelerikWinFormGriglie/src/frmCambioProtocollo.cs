/*
 * Lets the user give the open document a new protocol number. On load, SetProtocollo reads the
 * protocol type and series from the document's category, and the type, series, number and creation
 * year from the document's body values. It stops if the category does not allow a change or the
 * document's type and series differ from the category's. The load handler then looks up the last
 * protocol stored for that type, series, company and year, and sets the upper bound to that number
 * plus one. Saving checks the typed number against 1..bound and passes it with the stored type,
 * series and year to AggiornaProtocollo, so the fields filled at load feed the save.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frmCambioProtocollo : VELTADEX_RadForm
    {
        /// <summary>
        /// Document being edited; read by SetProtocollo and updated through AggiornaProtocollo on
        /// save.
        /// </summary>
        private readonly ClsDocumento docCorrente;
        /// <summary>
        /// These four fields are filled by SetProtocollo, shown in the read-only boxes at load, and
        /// passed unchanged to AggiornaProtocollo.
        /// </summary>
        private string sTipoProtocolloDocumento = "";
        private string sSerieProtocolloDocumento = "";
        private string sNumeroProtocolloDocumento = "";
        private int iAnnoProtocollo;

        /// <summary>
        /// Highest number the user may enter. It stays 1 when no stored protocol or no stored
        /// number is found, so then only 1 passes the save check.
        /// </summary>
        private int iMaxProtocolloInseribile = 1;


        /// <summary>
        /// Exceptions are logged and not rethrown, so a failure here still leaves a form that can
        /// be shown.
        /// </summary>
        public frmCambioProtocollo(ClsDocumento _docCorrente)
        {
            try
            {
                InitializeComponent();
                // Must follow InitializeComponent, because it sets texts on controls that exist
                // only after that call.
                InitializeDesignComponent();

                docCorrente = _docCorrente;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Inizializza le stringhe a runtime
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            
            try
            {
                Text = GetMsg("AF0E2853-AF4C-45E7-9931-5226A2331E77");
                Numero.Text = GetMsg("528029B4-F0C9-41E6-B761-015757B96E20");
                radLabel1.Text = GetMsg("9E2BA09E-03B4-4EC4-B81E-F97DC080E1A7"); //Tipo Protocollo
                radLabel2.Text = GetMsg("A2930895-364E-49EC-A756-FDC9AA813735");   //Serie Protocollo
                radLabel3.Text = GetMsg("19813554-9537-4E42-AED8-B315E9E632CC"); //'Anno creazione documento
                // lblMaxProtocollo is a child of this label at a fixed x offset, so the computed
                // bound appears beside this message.
                radLabel4.Text = GetMsg("3F7EDFD6-B25B-4512-AA8B-DB7A95342D4C"); //Attenzione il numero protocollo deve essere compreso tra 1 e n


                // The finally block still runs after this return and restores the cursor.
                return;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent");

                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void frmCambioProtocollo_Load(object sender, EventArgs e)
        {
            try
            {
                //setto il tipo e serie protocollo
                if (SetProtocollo())
                {
                    // Only txtNumero is enabled in the designer; type, series and year are shown
                    // but cannot be edited.
                    txtTipo.Text = sTipoProtocolloDocumento;
                    txtSerie.Text = sSerieProtocolloDocumento;
                    txtNumero.Text = sNumeroProtocolloDocumento;
                    txtAnno.Text = iAnnoProtocollo.ToString();

                    //Determino se ci sono protocolli già presenti su DB e se si da quale numero partire
                    //per permettere l'inserimento del nnumero di protocollo sul documento aperto
                    var clsProtocollo = ClsProtocollo.GetByTipoSerie(sTipoProtocolloDocumento,
                                                                    sSerieProtocolloDocumento,
                                                                    ClsFramework.CodiceDitta,
                                                                    iAnnoProtocollo.ToString());
                    // A null result means no protocol exists yet for this type, series, company
                    // and year, and the bound keeps its default of 1.
                    if (clsProtocollo != null)
                    {
                        if (clsProtocollo.NumeroProtocollo != null)
                        {
                            // Example: if the last stored number is 41, the bound becomes 42, so
                            // the user may enter any number from 1 to 42.
                            iMaxProtocolloInseribile = clsProtocollo.NumeroProtocollo.Value + 1;
                        }
                    }

                    lblMaxProtocollo.Text = iMaxProtocolloInseribile.ToString(); 
                }
                else
                {
                    // Queues Close on the message loop so it runs after this Load handler returns,
                    // instead of closing the form from inside its own Load.
                    BeginInvoke((MethodInvoker)this.Close);
                }
            }
            catch (Exception ex)
            {
                // Logged as information only; the form stays open with whatever was filled before
                // the failure.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "frmCambioProtocollo_Load");
            }
        }

        /// <summary>
        /// Closes without saving anything.
        /// </summary>
        private void tlbEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Determina il tipoe serie protocollo del documento aperto
        /// </summary>
        /// <returns></returns>
        private bool SetProtocollo()
        {
            // Returns true only when the creation date parses, the category allows a protocol
            // change, and the document's type and series match the category's; every other path
            // reports a message and returns false.
            try
            {
                //1) determino quale tipo e serie protocollo de categoria
                string sTipoProtocolloCategoria = "";
                string sSerieProtocolloCategoria = "";

                //leggo la categoria
                var objCategoria = new ClsCategoria(this);
                // Any exception from here on lands in the catch below and makes the method return
                // false.
                var iIdCategoria = docCorrente.IdCategoria.Value;
                objCategoria.ValorizzaClasseCategoriaByCodice(iIdCategoria);

                // When the category has no protocol type, both category values stay empty strings.
                if (objCategoria.TestataCAT.TipoProtocollo != null && objCategoria.TestataCAT.TipoProtocollo != string.Empty)
                {
                    sTipoProtocolloCategoria = objCategoria.TestataCAT.TipoProtocollo;
                    sSerieProtocolloCategoria = objCategoria.TestataCAT.SerieProtocollo;
                }

                //2) Deermino il tipo e serie proprio del documento aperto
                sTipoProtocolloDocumento = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore;
                // Body values are matched by exact, case-sensitive name; a missing entry throws on
                // the Valore access and ends in the catch block.
                sSerieProtocolloDocumento =
                    docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore;
                sNumeroProtocolloDocumento =
                    docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore;

                DateTime data;
                // The year of this date becomes the protocol year used in the lookup and the
                // update; it is parsed with the current culture.
                string sData = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataCreazione")).Valore;
                if (DateTime.TryParse(sData, out data))
                {
                    iAnnoProtocollo = data.Year;
                }
                else
                {
                    // An unparseable date is reported as an error and the form will close.
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.InCOREE610E, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return false;
                }

                //verifico se è ammesso il cambio protocollo
                if (objCategoria.TestataCAT.AmmettiCambioProtocollo)
                {
                    //controllo se il tipo e serie proprio del documento è diverso da quello della categoria
                    if (sTipoProtocolloDocumento != sTipoProtocolloCategoria ||
                        sSerieProtocolloDocumento != sSerieProtocolloCategoria)
                    {
                        // The error message receives the category description and both type and
                        // series pairs so the user can see the mismatch.
                        ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.InCOREE1689, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            objCategoria.TestataCAT.Descrizione, 
                            sTipoProtocolloCategoria, 
                            sSerieProtocolloCategoria,
                            sTipoProtocolloDocumento,
                            sSerieProtocolloDocumento);
                        return false;
                    }
                }
                else
                {
                    //non è ammesso il cambio protocollo quindi esco
                    ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.InCOREE3134, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    // Category forbids changing the protocol: a warning is shown and the form
                    // closes.
                    return false;                    
                }

                //se non esiste un protocollo al documento prendo quello della categoria
                if (sTipoProtocolloDocumento.Trim() == "")
                {
                    sTipoProtocolloDocumento = sTipoProtocolloCategoria;
                    sSerieProtocolloDocumento = sSerieProtocolloCategoria;
                }
                else
                {
                    sTipoProtocolloCategoria = sTipoProtocolloDocumento;
                    sSerieProtocolloCategoria = sSerieProtocolloDocumento;
                }                       

                return true;
            }
            catch (Exception ex)
            {
                // Logged here, then execution falls through to the final return false.
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "SetProtocollo");
            }
            return false;            
        }
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //controllo che il numero fornito dall'utente
                //sia inferione o uguale a quello massimo calcolato
                var sNumeroProtocollo = txtNumero.Text;
                int iNumeroProtocollo = 0;

                // Rejects non-numeric text and anything outside 1..iMaxProtocolloInseribile; with
                // a bound of 42, "0", "43" and "abc" fail and "42" passes.
                if (!Int32.TryParse(sNumeroProtocollo, out iNumeroProtocollo) || iNumeroProtocollo < 1 || iNumeroProtocollo > iMaxProtocolloInseribile)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.InCOREE1738, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return;
                }

                var sRitorno = "";

                // On failure sRitorno carries the message shown to the user, and the form stays
                // open so another number can be tried.
                if (!docCorrente.AggiornaProtocollo(sTipoProtocolloDocumento, sSerieProtocolloDocumento, iAnnoProtocollo, iNumeroProtocollo, ref sRitorno))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(sRitorno, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "tlbSalvaEdEsci_Click");
                }
                else
                {
                    // The dialog closes only after a successful update.
                    Close();
                }

                return;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex,
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "tlbSalvaEdEsci_Click");

                return;
            }
            finally
            {
                // Runs on every exit, including the early return after a failed check.
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
