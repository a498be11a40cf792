/*
 * Builds the lot form's filters and the actions on single grid rows. LoadFiltri fills each value
 * drop-down and pairs it with an operator drop-down keyed by TipoFiltro. GetLottiFiltrati reads
 * those pairs back and passes them to ClsASLottiTestata.GetAllCollectionByFiltri, so LoadFiltri
 * must have bound every operator list first, because its casts of a null SelectedValue would
 * throw. The two button handlers act on exactly one checked row of grdLottiGestione: one validates
 * the closing of the lot, the other opens its IPdV documents. Two helpers write error text to log
 * files through ClsException.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using System.Data;
using static Lanveren.BusinessObject.GestoreFramework.ClsAS_IndiciPacchetti;
using Telerik.WinControls;
using System.IO;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Any exception ends the method silently in the empty catch. The drop-downs after the
        /// failing step are then left without a data source. The steps that follow show the binding
        /// pattern: each value list is paired with an operator list whose DisplayMember is "Value"
        /// and ValueMember is "Key".
        /// </summary>
        private void LoadFiltri()
        {
            try
            {
                // Unbinding first means a repeated call rebinds every cleared list from freshly
                // read data and doesn't stack sources.
                ddlTipoDocumento.DataSource = null;
                ddlStato.DataSource = null;
                ddlStatoDoceasy.DataSource = null;
                ddlOperatoreCodici.DataSource = null;
                ddlOperatoreDataFirma.DataSource = null;
                ddlOperatoreDatatChiusura.DataSource = null;
                ddlOperatoreStato.DataSource = null;
                ddlOperatoreStatoConservazione.DataSource = null;
                ddlOperatoreStatoDoceasy.DataSource = null;
                ddlOperatoreTipoDocumento.DataSource = null;
                ddlOperatoreDatatCreazione.DataSource = null;
                ddlOperatoreAnnoImp.DataSource = null;
                ddlOperatoreClasse.DataSource = null;
                ddlOperatoreDitta.DataSource = null;

                // Every date picker starts at the current moment. The dates matter only after a
                // date operator other than NessunFiltro is chosen.
                txtCodice.Text = "";
                dtDataChiusuraA.Value = DateTime.Now;
                dtDataChiusuraDa.Value = DateTime.Now;
                dtDataCreazionaA.Value = DateTime.Now;
                dtDataCreazioneDa.Value = DateTime.Now;
                dtDataFirmaA.Value = DateTime.Now;
                dtDataFirmaDa.Value = DateTime.Now;

                // Popolazione filtro stato arancia
                ddlStatoArancia.DataSource = null;
                ddlOperatoreStatoArancia.DataSource = null;
                // Insert mutates the list returned by GetTipiArancia, putting "" at index 0 as the
                // empty choice. A plain string list has no ValueMember, so each string is its own
                // SelectedValue.
                List<string> listaStatiA = ClsASLottiTestata.GetTipiArancia();
                listaStatiA.Insert(0, "");
                ddlStatoArancia.DataSource = listaStatiA;

                // Popolazione filtro operatore stato arancia
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreStatoArancia_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                // With Key as ValueMember, SelectedValue is the TipoFiltro key itself, which
                // GetLottiFiltrati unboxes directly with a cast.
                ddlOperatoreStatoArancia.DataSource = ddlOperatoreStatoArancia_all;
                ddlOperatoreStatoArancia.DisplayMember = "Value";
                ddlOperatoreStatoArancia.ValueMember = "Key";

                // Gestione filtro arancia
                if (listaStatiA.Contains("ARCHIVIATO"))
                {
                    // The preset of ARCHIVIATO with equality happens only when the returned list
                    // contains that exact string. Otherwise neither the value nor its operator is
                    // chosen here.
                    ddlStatoArancia.SelectedValue = "ARCHIVIATO";
                    ddlOperatoreStatoArancia.SelectedValue = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereUguale;
                }

                // Popolazione filtro operatore codice
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreCodici_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("A");
                ddlOperatoreCodici.DataSource = ddlOperatoreCodici_all;
                ddlOperatoreCodici.DisplayMember = "Value";
                ddlOperatoreCodici.ValueMember = "Key";

                // Popolazione filtro stato lotto
                Dictionary<string, string> listaStatiLotto = new Dictionary<string, string>();
                // The keys are the Stato codes sent to the query and the values are the labels
                // shown. Dictionary.Add throws on a duplicate key, so every code must stay
                // distinct. The leading "" key makes the blank choice yield an empty string rather
                // than null.
                listaStatiLotto.Add("", "");
                listaStatiLotto.Add("A", "Aperto");
                listaStatiLotto.Add("C", "Chiuso");
                listaStatiLotto.Add("F", "Firmato");
                ddlStato.DataSource = listaStatiLotto;
                ddlStato.DisplayMember = "Value";
                ddlStato.ValueMember = "Key";
                // The first search is preset to Stato equal to "F", combined with the
                // AddWhereUguale operator set a few lines below.
                ddlStato.SelectedValue = "F";

                // Popolazione filtro operatore stato lotto
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreStato_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStato.DataSource = ddlOperatoreStato_all;
                ddlOperatoreStato.DisplayMember = "Value";
                ddlOperatoreStato.ValueMember = "Key";
                ddlOperatoreStato.SelectedValue = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereUguale;

                // Popolazione filtro stato conservazione
                Dictionary<string, string> listaStatiConservazione = new Dictionary<string, string>();
                listaStatiConservazione.Add("", "");
                // Key and label are both the enum name. btnCheck_Click compares PDA_Stato with the
                // same ToString, so the two stay in step only while both use the name.
                listaStatiConservazione.Add(StatoPacchettoVersato.VELTADEX_CONVERSATO.ToString(), StatoPacchettoVersato.VELTADEX_CONVERSATO.ToString());
                ddlStatoConservazione.DataSource = listaStatiConservazione;
                ddlStatoConservazione.DisplayMember = "Value";
                ddlStatoConservazione.ValueMember = "Key";
                // This preset, together with the AddWhereUguale operator below, makes the default
                // search return only lots whose conservation state equals VELTADEX_CONVERSATO.
                ddlStatoConservazione.SelectedValue = StatoPacchettoVersato.VELTADEX_CONVERSATO.ToString();

                // Popolazione filtro operatore stato conservazione
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreStatoConservazione_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStatoConservazione.DataSource = ddlOperatoreStatoConservazione_all;
                ddlOperatoreStatoConservazione.DisplayMember = "Value";
                ddlOperatoreStatoConservazione.ValueMember = "Key";
                ddlOperatoreStatoConservazione.SelectedValue = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereUguale;

                // Popolazione filtro stato doceasy
                List<string> listaStatiDoceasy = ClsASLottiTestata.GetTipiWS();
                // As with the arancia list, a "" entry is inserted at the front. Neither this
                // value nor its operator gets a preset selection.
                listaStatiDoceasy.Insert(0, "");
                ddlStatoDoceasy.DataSource = listaStatiDoceasy;

                // Popolazione filtro operatore stato doceasy
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreStatoDoceasy_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStatoDoceasy.DataSource = ddlOperatoreStatoDoceasy_all;
                ddlOperatoreStatoDoceasy.DisplayMember = "Value";
                ddlOperatoreStatoDoceasy.ValueMember = "Key";

                // Popolazione filtro tipo documento
                TestaTipoDocumento_Collection tipi = new TestaTipoDocumento_Collection();
                // The new collection built on the line before is replaced at once by the one
                // GetAllCollection returns.
                tipi = TestaTipoDocumento.GetAllCollection();
                // An entry placed first, without a code, acts as the empty choice.
                tipi.Insert(0, new TestaTipoDocumento { Codice = null });
                ddlTipoDocumento.DataSource = tipi;
                // With Codice as ValueMember, the blank entry yields a null SelectedValue, which
                // GetLottiFiltrati turns into an empty tipodoc.
                ddlTipoDocumento.ValueMember = "Codice";
                ddlTipoDocumento.DisplayMember = "Descrizione";

                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreTipoDocumento_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreTipoDocumento.DataSource = ddlOperatoreTipoDocumento_all;
                ddlOperatoreTipoDocumento.DisplayMember = "Value";
                ddlOperatoreTipoDocumento.ValueMember = "Key";

                //// Popolazione filtro anno
                List<string> Anni = ClsASLottiTestata.GetAnniLotti();
                // Only the lower year list gets the leading blank. No blank is inserted into
                // AnniA, which comes from a second call to GetAnniLotti.
                Anni.Insert(0, "");
                ddlAnno.DataSource = Anni;
                List<string> AnniA = ClsASLottiTestata.GetAnniLotti();

                ddlAnnoA.DataSource = AnniA;

                // This operator list is built from a different argument than the state lists.
                // GetLottiFiltrati maps a Range choice in it to AddWhereBetween so both years are
                // used.
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreAnnoImp_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("N");
                ddlOperatoreAnnoImp.DataSource = ddlOperatoreAnnoImp_all;
                ddlOperatoreAnnoImp.DisplayMember = "Value";
                ddlOperatoreAnnoImp.ValueMember = "Key";

                //// Popolazione filtro ditta
                ClsASZalveNixAnagrafiDitte_Collection ditte = ClsASZalveNixAnagrafiDitte.GetAllCollection();
                // A default-constructed entry is put first as the empty choice. What it yields as
                // SelectedValue is whatever Codice holds by default.
                ditte.Insert(0, new ClsASZalveNixAnagrafiDitte());
                ddlDitta.DataSource = ditte;
                ddlDitta.ValueMember = "Codice";
                ddlDitta.DisplayMember = "Descrizione";

                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreDitta_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreDitta.DataSource = ddlOperatoreDitta_all;
                ddlOperatoreDitta.DisplayMember = "Value";
                ddlOperatoreDitta.ValueMember = "Key";
                //// Popolazione filtro classe
                ClsClassiRaggruppamento_Collection classi = ClsClassiRaggruppamento.GetAllCollection();
                // The same empty-first pattern as the company list, bound by Codice and
                // Descrizione.
                classi.Insert(0, new ClsClassiRaggruppamento());
                ddlClasse.DataSource = classi;
                ddlClasse.ValueMember = "Codice";
                ddlClasse.DisplayMember = "Descrizione";

                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreClasse_all = Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreClasse.DataSource = ddlOperatoreClasse_all;
                ddlOperatoreClasse.DisplayMember = "Value";
                ddlOperatoreClasse.ValueMember = "Key";

                // The date operators start from a blank entry (no filter), so the dates restrict the
                // search only once an operator is chosen.
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreDataFirma_all = new Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> { { Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro, "" } }.Concat(Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("D")).ToDictionary(x => x.Key, x => x.Value);
                ddlOperatoreDataFirma.DataSource = ddlOperatoreDataFirma_all;
                ddlOperatoreDataFirma.DisplayMember = "Value";
                ddlOperatoreDataFirma.ValueMember = "Key";

                // This builds the same blank-first operator list again for the closing date. Each
                // list gets its own dictionary instance.
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoredatachiusura_all = new Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> { { Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro, "" } }.Concat(Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("D")).ToDictionary(x => x.Key, x => x.Value);
                ddlOperatoreDatatChiusura.DataSource = ddlOperatoredatachiusura_all;
                ddlOperatoreDatatChiusura.DisplayMember = "Value";
                ddlOperatoreDatatChiusura.ValueMember = "Key";
                Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> ddlOperatoreDataCreazione_all = new Dictionary<Lanveren.BusinessObject.Utilities.Utility.TipoFiltro, string> { { Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro, "" } }.Concat(Lanveren.BusinessObject.Utilities.Utility.ClsOperatoreFiltro.Operatori("D")).ToDictionary(x => x.Key, x => x.Value);
                ddlOperatoreDatatCreazione.DataSource = ddlOperatoreDataCreazione_all;
                ddlOperatoreDatatCreazione.DisplayMember = "Value";
                ddlOperatoreDatatCreazione.ValueMember = "Key";


            }
            catch
            {

            }
        }

        /// <summary>
        /// Reads every filter pair and turns it into an operator plus value for one query call.
        /// Unboxing a null SelectedValue to TipoFiltro throws NullReferenceException, so every
        /// operator list read without a null check must already be bound and have an item selected.
        /// </summary>
        private ClsASLottiTestata_Collection GetLottiFiltrati()
        {
            string codice = txtCodice.Text;
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opc = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro;
            if (!string.IsNullOrEmpty(codice))
            {
                // The operator is read only when a code was typed. With an empty box the code
                // filter stays TipoFiltro.NessunFiltro, whatever operator is shown.
                opc = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreCodici.SelectedValue;

                // Wraps the typed code in LIKE wildcards to make a contains search: "123" becomes
                // "%123%".
                if (opc == TipoFiltro.AddWhereLike)
                    codice = "%" + codice + "%";

            }
            // This value is read with no null check, so the state list must hold a selection. Its
            // blank entry has the key "", which yields an empty string.
            string stato = ddlStato.SelectedValue.ToString();
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opstato = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreStato.SelectedValue;

            string conservazione = ddlStatoConservazione.SelectedValue.ToString();
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opconservazione = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreStatoConservazione.SelectedValue;

            // The operator is read even when no state value is chosen; the empty doceasy value
            // decides whether the filter applies.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opdoceasy = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreStatoDoceasy.SelectedValue;
            string doceasy = "";
            // The blank first entry sends an empty string, which sets no filter.
            if (ddlStatoDoceasy.SelectedValue != null)
                doceasy = ddlStatoDoceasy.SelectedValue.ToString();
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opArancia = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro;
            string arancia = "";

            // Here a null operator is tolerated and leaves NessunFiltro. The value is read only
            // while the list is visible, so a hidden list sends "" together with whatever operator
            // is chosen.
            if (ddlOperatoreStatoArancia.SelectedValue != null)
            {
                opArancia = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreStatoArancia.SelectedValue;
                arancia = "";
                if (ddlStatoArancia.SelectedValue != null && ddlStatoArancia.Visible)
                {
                    arancia = ddlStatoArancia.SelectedValue.ToString();
                }
            }

            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro optipodoc = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreTipoDocumento.SelectedValue;
            string tipodoc = "";
            if (ddlTipoDocumento.SelectedValue != null)
            {
                tipodoc = ddlTipoDocumento.SelectedValue.ToString();
            }

            // Both anno and annoA are always passed. For example, choosing Range with 2019 and
            // 2021 sends AddWhereBetween, "2019" and "2021". Any other operator sends the same two
            // strings, and the second is simply there.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opanno = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreAnnoImp.SelectedValue;
            // "da ... a" (Range) is the query's AddWhereBetween, up to the second year.
            if (opanno == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
                opanno = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereBetween;
            string anno = "";
            // SelectedValue is null when nothing is selected, and the blank entry yields "". Both
            // end as an empty anno.
            if (ddlAnno.SelectedValue != null)
            {
                anno = ddlAnno.SelectedValue.ToString();
            }

            string annoA = "";
            if (ddlAnnoA.SelectedValue != null)
            {
                annoA = ddlAnnoA.SelectedValue.ToString();
            }


            // Company and class follow the same pattern: the operator is unboxed without a check
            // and the value defaults to "" when SelectedValue is null.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opditta = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDitta.SelectedValue;
            string ditta = "";
            if (ddlDitta.SelectedValue != null)
            {
                ditta = ddlDitta.SelectedValue.ToString();
            }

            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opclasse = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreClasse.SelectedValue;
            string classe = "";
            if (ddlClasse.SelectedValue != null)
            {
                classe = ddlClasse.SelectedValue.ToString();
            }

            // The dates are boxed into object so that null can mean no date. For example, Range
            // with Da on the 1st and A on the 31st sends AddWhereBetween with both dates. Any
            // other operator sends only the Da date and leaves datacreaz2 null.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opdatacreaz_da = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDatatCreazione.SelectedValue;
            var datacreaz1 = (object)null;
            var datacreaz2 = (object)null;

            if (opdatacreaz_da != Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro)
            {
                datacreaz1 = dtDataCreazioneDa.Value;
                // "da ... a" (Range) is the query's AddWhereBetween, up to the "A" date.
                if (opdatacreaz_da == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
                {
                    opdatacreaz_da = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereBetween;
                    datacreaz2 = dtDataCreazionaA.Value;
                }
            }
            // The same mapping as for the creation date, applied to dtDataFirmaDa and
            // dtDataFirmaA.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opdatafirma_da = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDataFirma.SelectedValue;
            var datafirma1 = (object)null;
            var datafirma2 = (object)null;

            if (opdatafirma_da != Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro)
            {
                datafirma1 = dtDataFirmaDa.Value;
                if (opdatafirma_da == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
                {
                    opdatafirma_da = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereBetween;
                    datafirma2 = dtDataFirmaA.Value;
                }
            }

            // The same mapping again, for dtDataChiusuraDa and dtDataChiusuraA.
            Lanveren.BusinessObject.Utilities.Utility.TipoFiltro opdatachiusura_da = (Lanveren.BusinessObject.Utilities.Utility.TipoFiltro)ddlOperatoreDatatChiusura.SelectedValue;
            var datachiusura1 = (object)null;
            var datachiusura2 = (object)null;

            if (opdatachiusura_da != Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.NessunFiltro)
            {
                datachiusura1 = dtDataChiusuraDa.Value;
                if (opdatachiusura_da == Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.Range)
                {
                    opdatachiusura_da = Lanveren.BusinessObject.Utilities.Utility.TipoFiltro.AddWhereBetween;
                    datachiusura2 = dtDataChiusuraA.Value;
                }
            }

            // The arguments are positional, and many share a type (strings, objects, TipoFiltro).
            // Their order must match the GetAllCollectionByFiltri signature exactly, since a swap
            // would still compile.
            ClsASLottiTestata_Collection lotti = ClsASLottiTestata.GetAllCollectionByFiltri(opc, codice, opstato,
                stato, opconservazione, conservazione, opdoceasy, doceasy,
                opArancia, arancia, optipodoc, tipodoc,
                opdatacreaz_da, datacreaz1, datacreaz2, opdatafirma_da,
                datafirma1, datafirma2, opdatachiusura_da, datachiusura1,
                datachiusura2, opditta, ditta, opanno, anno,
                annoA, opclasse, classe);
            return lotti;
        }

        /// <summary>
        /// Sets the message mode, creates a log with a fixed name under the application path and
        /// its log folder, and reports all error descriptions as one ERRORE message. An empty list
        /// reports an empty string, while a null list or a null Descrizione throws. GestException
        /// takes no path, so it relies on the log state set up by the calls before it.
        /// </summary>
        private void ScriviFileLog_ElaborazioneLotti(List<ClsErrore> lstErrori, bool bOpenOutput)
        {

            //Verifico presenza errori di validazione
            ClsException.TipoMessaggio = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.ShowWithTimeStampNotClear;
            String sFileLog = System.IO.Path.Combine(System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog), "LogElaborazioneLotti.txt");
            ClsException.CreateFileLog(sFileLog);

            // The descriptions are joined one per line, so the whole list becomes a single message
            // entry.
            string[] strErrori = lstErrori.Select(x => x.Descrizione.ToString()).ToArray();
            ClsException.GestException(string.Join(Environment.NewLine, strErrori), enumErrorType.ERRORE, "ScriviFileLog_ElaborazioneLotti");

            //Apro il file
            if (bOpenOutput)
            {
                ClsException.OpenFileLog(sFileLog);
            }
        }

        private void ScriviFileLog_ConservazioneSostitutiva(string content, bool bOpenOutput)
        {
            //Verifico presenza errori di validazione
            ClsException.TipoMessaggio = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.ShowWithTimeStampNotClear;
            // The 14-digit stamp runs from year to second, so each call in a different second gets
            // its own file. Two calls within the same second share a name.
            String sFileLog = System.IO.Path.Combine(System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog), String.Format("LogElaborazioneLottiConservazioneDigitale_{0}.txt", DateTime.Now.ToString("yyyyMMddHHmmss")));
            ClsException.CreateFileLog(sFileLog);

            //Riporto gli errori
            ClsException.GestException(content, enumErrorType.ERRORE, "ScriviFileLog_ConservazioneSostitutiva");

            //Apro il file
            if (bOpenOutput)
            {
                ClsException.OpenFileLog(sFileLog);
            }
        }

        /// <summary>
        /// Validates the closing of the single checked lot. It stops with an information message
        /// when no row or more than one row is checked, when the lot has no Codice, or when a
        /// closed lot is already conserved. A failed validation shows the error file in a modal
        /// viewer.
        /// </summary>
        private void btnCheck_Click(object sender, EventArgs e)
        {
            string pathBO = "";
            int nRigheSelezionate = 0;
            ClsASLottiTestata objlotto = null;

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // EndEdit commits a checkbox still being edited, so the last click is counted in
                // the scan below.
                this.grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo row in grdLottiGestione.Rows)
                {
                    // A null or DBNull checkbox cell counts as unchecked, and any other value goes
                    // through Convert.ToBoolean.
                    if (row.Cells["Seleziona"].Value != null && row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value))
                    {
                        objlotto = (ClsASLottiTestata)row.DataBoundItem;
                        nRigheSelezionate++;

                        // Once a second checked row is found, the exact count no longer matters;
                        // the check below needs only to know that it is more than one.
                        if (nRigheSelezionate > 1)
                            break;
                    }
                }

                if (nRigheSelezionate == 0)
                {
                    ClsException.GestException(enumErrore.INT_SELEZIONARE_UN_LOTTO, enumErrorType.INFORMAZIONE);
                    return;
                }
                else if (nRigheSelezionate > 1)
                {
                    ClsException.GestException(enumErrore.INT_SELEZIONARE_UNA_SOLA_RIGA, enumErrorType.INFORMAZIONE);
                    return;
                }

                String userCodeCF = string.Empty;

                if (objlotto == null)
                {
                    ClsException.GestException(enumErrore.INT_SELEZIONARE_UN_LOTTO, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (objlotto.Codice == null)
                {
                    ClsException.GestException(enumErrore.INT_INDICIPACCHETTI_IDENTIFICATIVO_DA_PROPIETA_INVALORIZZATA_OBBLIGATORIO, enumErrorType.INFORMAZIONE);
                    return;
                }

                //Verifico stato del lotto 
                if (objlotto.Stato == "C")
                {
                    //Verifico se non ho gia conservato
                    if (objlotto.PDA_Stato == StatoPacchettoVersato.VELTADEX_CONVERSATO.ToString())
                    {
                        ClsException.GestException(enumErrore.NONVISUALIZZABILELOTTOCONSERVATO, enumErrorType.INFORMAZIONE);
                        return;
                    }

                }
                // Hands this form to the lot object before ValidaChiusuraLotto runs.
                objlotto.senderPerGestore = this;
                
                List<Documento> DocsValidati = new List<Documento>();
                // The parts have no zero padding and no seconds, and each comes from a separate
                // DateTime.Now read. For example, hour 9, minute 5 and millisecond 7 end as
                // "_9_5_7".
                String timeNowMiliSec = System.DateTime.Now.Year.ToString() + "_" + System.DateTime.Now.Month.ToString() + "_" + System.DateTime.Now.Day.ToString() + "_" + System.DateTime.Now.Hour.ToString() + "_" + System.DateTime.Now.Minute.ToString() + "_" + System.DateTime.Now.Millisecond.ToString();
                // pathBO is still "" at this point, so this branch runs on every call.
                if (String.IsNullOrEmpty(pathBO))
                {
                    pathBO = ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log");
                    // The name becomes LogChiusuraLotti_ plus the stamp plus ".log". It is passed
                    // by ref, so ValidaChiusuraLotto may change it before the error path is
                    // derived from it.
                    pathBO = pathBO + @"LogChiusuraLotti_" + timeNowMiliSec + @".log";

                }

                //Verifico se il lotto e valido
                if (!objlotto.ValidaChiusuraLotto(out DocsValidati, false, true, false, ref pathBO, out userCodeCF))
                {
                    // The error file path is derived by renaming the prefix in pathBO. userCodeCF
                    // from validation is written there and shown in frm_VisualizzaFile.
                    string pathErrori = pathBO.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");
                    ClsDebug.ScriviLog(pathErrori, userCodeCF);
                    frm_VisualizzaFile file = new frm_VisualizzaFile(pathErrori);
                    file.ShowDialog();
                    // A form shown with ShowDialog is not disposed when it closes, so it is
                    // disposed explicitly here.
                    file.Dispose();
                }
            }
            catch (Exception ex)
            {
                // Any failure is reported with the full exception text as ATTENZIONE.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "btnCheck_Click");
            }
            finally
            {
                objlotto = null;
                // The finally also runs after the early returns, so the wait cursor is always
                // reset.
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Applies the same single-row selection as btnCheck_Click. It then loads the Memory-type
        /// documents of the lot, grouped as lists of ids per key, and opens them in a modal viewer
        /// when any exist.
        /// </summary>
        private void btnVisualizzaIPdV_Click(object sender, EventArgs e)
        {
            int nRigheSelezionate = 0;
            ClsASLottiTestata objlotto = null;

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo row in grdLottiGestione.Rows)
                {
                    if (row.Cells["Seleziona"].Value != null && row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value))
                    {
                        objlotto = (ClsASLottiTestata)row.DataBoundItem;
                        nRigheSelezionate++;

                        if (nRigheSelezionate > 1)
                            break;
                    }
                }

                if (nRigheSelezionate == 0)
                {
                    ClsException.GestException(enumErrore.INT_SELEZIONARE_UN_LOTTO, enumErrorType.INFORMAZIONE);
                    return;
                }
                else if (nRigheSelezionate > 1)
                {
                    ClsException.GestException(enumErrore.INT_SELEZIONARE_UNA_SOLA_RIGA, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (objlotto.Codice == null)
                {
                    ClsException.GestException(enumErrore.INT_INDICIPACCHETTI_IDENTIFICATIVO_DA_PROPIETA_INVALORIZZATA_OBBLIGATORIO, enumErrorType.INFORMAZIONE);
                    return;
                }

                // Codice is read through .Value, so a lot without a code is stopped by the check
                // just above before reaching this call.
                Dictionary<Int32, List<Int32>> dicTipoCodice_ListaIdDoc = ClsAS_IndiciPacchetti.GetAllDocByCodicelottoTipo(objlotto.Codice.Value, ClsAS_IndiciPacchetti.TipoDoc.Memory.ToString());
                if (dicTipoCodice_ListaIdDoc.Count > 0)
                {
                    frm_Visualizzatore visualizzatore = new frm_Visualizzatore(dicTipoCodice_ListaIdDoc, true);
                    visualizzatore.WindowState = FormWindowState.Normal;
                    visualizzatore.ShowDialog();
                    visualizzatore.Dispose();
                }
                else
                {
                    // The text comes from GetErrorDescription and is passed as a message, not as
                    // an error code.
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.INT_NO_IPDV_PER_L_ELEMENTO_SELEZIONATO), enumErrorType.ATTENZIONE, "btnVisualizzaIPdV_Click");
                }
            }
            catch (Exception ex)
            {
                // Exceptions are reported under a fixed error code, with the exception text as the
                // third argument.
                ClsException.GestException(enumErrore.BF_VISUALIZZA_FILE_LOCALE_ERRORE, enumErrorType.ATTENZIONE, ex.ToString());
            }
            finally
            {
                objlotto = null;
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
    }
}
