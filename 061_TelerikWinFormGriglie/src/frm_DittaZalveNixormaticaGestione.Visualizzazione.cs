/*
 * Loads one company record into the form by binding each editor to a property of the Ditta object
 * and, when bModuloFE is on, to a property of the DittaFE parameters object. VisualizzaDitta does
 * this in one pass. It clears and re-adds every control's binding, takes a copy of the three
 * attached documents and their file names, fills the shared FormaGiuridica and Sesso lists into
 * the combos, then loads the delegates grid and the provider combo. The bGestisciEditabilita flag
 * stays false from the start of the pass until the delegates grid has loaded. Any exception is
 * reported through ClsException and skips every binding after the failing one.
 */
using System;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.Data;
using Telerik.WinControls;
using System.Runtime.CompilerServices;
using System;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Telerik.ReportViewer.WinForms;
using Telerik.Charting;
using Telerik.WinControls.Styles;
using Telerik.WinControls.RadDock;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaZalveNixormaticaGestione : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Metodo per caricare le informazioni di una Ditta nelle varie textbox e gli altri controlli del form
        /// </summary>
        private void VisualizzaDitta()
        {
            // A single try covers the whole pass, so an exception in any step skips all later
            // steps. Controls already processed keep their new bindings, and the rest keep
            // whatever they were bound to before.
            try
            {
                // Kept false while the bindings are rebuilt and the delegates grid loads. It
                // becomes true again only after LoadGrdDelegati, or in the catch block if
                // something throws.
                bGestisciEditabilita = false;
                // Clear comes before each Add because WinForms refuses a second binding on the
                // same control property. Without it, calling this method a second time, for
                // example for another company, would throw on the first control and leave the form
                // half rebound.
                txtCodice.DataBindings.Clear();
                // Binds Text in both directions to Ditta.Codice. With this Add overload the update
                // mode defaults to OnValidation, so edits reach Ditta when the textbox validates
                // rather than on each keystroke.
                txtCodice.DataBindings.Add("Text", Ditta, "Codice");
                txtDescrizione.DataBindings.Clear();
                txtDescrizione.DataBindings.Add("Text", Ditta, "Descrizione");
                // TitContab identity fields follow the same clear-then-add pattern, each bound to
                // the Ditta property of the same name. The property strings must match Ditta
                // exactly, since an unknown name makes Add throw.
                txtTitContab_CodFiscale.DataBindings.Clear();
                txtTitContab_CodFiscale.DataBindings.Add("Text", Ditta, "TitContab_CodFiscale");
                txtTitContab_PartIva.DataBindings.Clear();
                txtTitContab_PartIva.DataBindings.Add("Text", Ditta, "TitContab_PartitaIva");
                txtTitContab_Cognome.DataBindings.Clear();
                txtTitContab_Cognome.DataBindings.Add("Text", Ditta, "TitContab_Cognome");
                txtTitContab_Nome.DataBindings.Clear();
                txtTitContab_Nome.DataBindings.Add("Text", Ditta, "TitContab_Nome");
                txtTitContab_ComuneStatoNascita.DataBindings.Clear();
                txtTitContab_ComuneStatoNascita.DataBindings.Add("Text", Ditta, "TitContab_ComuneStatoNascita");
                txtTitContab_Provincia.DataBindings.Clear();
                txtTitContab_Provincia.DataBindings.Add("Text", Ditta, "TitContab_Provincia");
                txtTitContab_Denominazione.DataBindings.Clear();
                txtTitContab_Denominazione.DataBindings.Add("Text", Ditta, "TitContab_Denominazione");
                // Fiscal address fields of TitContab, bound one to one like the fields above.
                txtTitContab_DomFisc_ComuneStato.DataBindings.Clear();
                txtTitContab_DomFisc_ComuneStato.DataBindings.Add("Text", Ditta, "TitContab_DomFisc_ComuneStato");
                txtTitContab_DomFisc_Provincia.DataBindings.Clear();
                txtTitContab_DomFisc_Provincia.DataBindings.Add("Text", Ditta, "TitContab_DomFisc_Provincia");
                txtTitContab_DomFisc_FrazVia.DataBindings.Clear();
                txtTitContab_DomFisc_FrazVia.DataBindings.Add("Text", Ditta, "TitContab_DomFisc_FrazVia");
                txtTitContab_DomFisc_NumCivico.DataBindings.Clear();
                txtTitContab_DomFisc_NumCivico.DataBindings.Add("Text", Ditta, "TitContab_DomFisc_NumCivico");
                txtTitContab_DomFisc_Cap.DataBindings.Clear();
                txtTitContab_DomFisc_Cap.DataBindings.Add("Text", Ditta, "TitContab_DomFisc_Cap");
                txtTitContab_CodiceUnivoco.DataBindings.Clear();
                txtTitContab_CodiceUnivoco.DataBindings.Add("Text", Ditta, "TitContab_CodiceUnivoco");
                // The label's text follows the stored file name, so it shows which document is
                // attached without exposing the document itself.
                lblTitContab_RelevantDocument_NomeFile.DataBindings.Clear();
                lblTitContab_RelevantDocument_NomeFile.DataBindings.Add("Text", Ditta, "TitContab_RelevantDocument_NomeFile");
                // Visibility is computed once from Ditta at load time. A null or "" name hides the
                // label, and a name such as "doc.pdf" shows it. Later changes to the bound name do
                // not update Visible through this line.
                lblTitContab_RelevantDocument_NomeFile.Visible = !(String.IsNullOrEmpty(Ditta.TitContab_RelevantDocument_NomeFile));
                // Keeps the document content and its file name as they were when the record was
                // loaded, before the user can pick another file. Both values stay in these fields
                // after the method returns.
                restore_TitContab_RelevantDocument = Ditta.TitContab_RelevantDocument;
                restore_lblTitContab_RelevantDocument = Ditta.TitContab_RelevantDocument_NomeFile;
                // Empties the file editor so each company starts with no file chosen. The attached
                // file's name is shown by the label above, not by this editor.
                edTitContab_RelevantDocument.Value = "";
                // Same pattern for the RespConserv document: bind the name label, show it only
                // when the name is non-empty, copy content and name into the restore_ fields, and
                // clear the editor.
                lblRespConserv_RelevantDocument_NomeFile.DataBindings.Clear();
                lblRespConserv_RelevantDocument_NomeFile.DataBindings.Add("Text", Ditta, "RespConserv_RelevantDocument_NomeFile");
                lblRespConserv_RelevantDocument_NomeFile.Visible = !(String.IsNullOrEmpty(Ditta.RespConserv_RelevantDocument_NomeFile));
                restore_RespConserv_RelevantDocument = Ditta.RespConserv_RelevantDocument;
                restore_lblRespConserv_RelevantDocument = Ditta.RespConserv_RelevantDocument_NomeFile;
                edRespConserv_RelevantDocument.Value = "";
                // Same pattern again for the AutorizedSigned document, with its own label,
                // restore_ fields and editor.
                lblAutorizedSigned_RelevantDocument_NomeFile.DataBindings.Clear();
                lblAutorizedSigned_RelevantDocument_NomeFile.DataBindings.Add("Text", Ditta, "AutorizedSigned_RelevantDocument_NomeFile");
                lblAutorizedSigned_RelevantDocument_NomeFile.Visible = !(String.IsNullOrEmpty(Ditta.AutorizedSigned_RelevantDocument_NomeFile));
                restore_AutorizedSigned_RelevantDocument = Ditta.AutorizedSigned_RelevantDocument;
                restore_lblAutorizedSigned_RelevantDocument = Ditta.AutorizedSigned_RelevantDocument_NomeFile;
                edAutorizedSigned_RelevantDocument.Value = "";
                chTitContab_FatturazioneElettronica.DataBindings.Clear();
                // Checked is bound to a Ditta property, so ticking the box writes that property
                // back to Ditta.
                chTitContab_FatturazioneElettronica.DataBindings.Add("Checked", Ditta, "TitContab_FatturazioneElettronica");
                txtTitContab_DataNascita.DataBindings.Clear();
                // This date picker uses OnValidation, so Ditta.TitContab_DataNascita changes only
                // when the picker validates. The other date pickers in this method use
                // OnPropertyChanged and write on every change. Passing false disables formatting,
                // so the Value is passed through without format strings.
                txtTitContab_DataNascita.DataBindings.Add("Value", Ditta, "TitContab_DataNascita", false, DataSourceUpdateMode.OnValidation);
                // DataSource is set before the SelectedValue binding so that the bound value can
                // be matched against loaded items. Each item shows its Value and stores its Key:
                // an item with Key 1 and Value "A" displays "A" and writes 1 to Ditta.
                ddlTitContab_TipoSoggetto.DataSource = FormaGiuridica;
                ddlTitContab_TipoSoggetto.DisplayMember = "Value";
                ddlTitContab_TipoSoggetto.ValueMember = "Key";
                // The binding is rebuilt only after DisplayMember and ValueMember are set, so
                // TitContab_TipoSoggetto holds a Key, never the displayed text.
                ddlTitContab_TipoSoggetto.DataBindings.Clear();
                ddlTitContab_TipoSoggetto.DataBindings.Add("SelectedValue", Ditta, "TitContab_TipoSoggetto");
                // Sesso is loaded the same way, with Key as the stored value and Value as the
                // shown text.
                ddlTitContab_Sesso.DataSource = Sesso;
                ddlTitContab_Sesso.DisplayMember = "Value";
                ddlTitContab_Sesso.ValueMember = "Key";
                ddlTitContab_Sesso.DataBindings.Clear();
                ddlTitContab_Sesso.DataBindings.Add("SelectedValue", Ditta, "TitContab_Sesso");
                radAnnoImpostaInfrannuale.DataBindings.Clear();
                // The Checked state of radAnnoImpostaInfrannuale is bound to
                // IntermediarioTrasm_Usato, so toggling this control writes that Ditta property.
                radAnnoImpostaInfrannuale.DataBindings.Add("Checked", Ditta, "IntermediarioTrasm_Usato");
                // RespConserv fields, bound to Ditta in the same way as the TitContab block.
                txtRespConserv_CodFisc.DataBindings.Clear();
                txtRespConserv_CodFisc.DataBindings.Add("Text", Ditta, "RespConserv_CodFiscale");
                txtRespConserv_Cognome.DataBindings.Clear();
                txtRespConserv_Cognome.DataBindings.Add("Text", Ditta, "RespConserv_Cognome");
                txtRespConserv_Nome.DataBindings.Clear();
                txtRespConserv_Nome.DataBindings.Add("Text", Ditta, "RespConserv_Nome");
                txtRespConserv_ComuneStatoNascita.DataBindings.Clear();
                txtRespConserv_ComuneStatoNascita.DataBindings.Add("Text", Ditta, "RespConserv_ComuneStatoNascita");
                txtRespConserv_Provincia.DataBindings.Clear();
                txtRespConserv_Provincia.DataBindings.Add("Text", Ditta, "RespConserv_Provincia");
                txtRespConserv_Denominazione.DataBindings.Clear();
                txtRespConserv_Denominazione.DataBindings.Add("Text", Ditta, "RespConserv_Denominazione");
                txtRespConserv_DomFisc_ComuneStato.DataBindings.Clear();
                txtRespConserv_DomFisc_ComuneStato.DataBindings.Add("Text", Ditta, "RespConserv_DomFisc_ComuneStato");
                txtRespConserv_DomFisc_Provincia.DataBindings.Clear();
                txtRespConserv_DomFisc_Provincia.DataBindings.Add("Text", Ditta, "RespConserv_DomFisc_Provincia");
                txtRespConserv_DomFisc_FrazVia.DataBindings.Clear();
                txtRespConserv_DomFisc_FrazVia.DataBindings.Add("Text", Ditta, "RespConserv_DomFisc_FrazVia");
                txtRespConserv_DomFisc_NumCivico.DataBindings.Clear();
                txtRespConserv_DomFisc_NumCivico.DataBindings.Add("Text", Ditta, "RespConserv_DomFisc_NumCivico");
                txtRespConserv_DomFisc_Cap.DataBindings.Clear();
                txtRespConserv_DomFisc_Cap.DataBindings.Add("Text", Ditta, "RespConserv_DomFisc_Cap");
                txtRespConserv_DataNascita.DataBindings.Clear();
                // The RespConserv birth date writes to Ditta on every value change, unlike the
                // TitContab date above.
                txtRespConserv_DataNascita.DataBindings.Add("Value", Ditta, "RespConserv_DataNascita", false, DataSourceUpdateMode.OnPropertyChanged);
                // The same FormaGiuridica and Sesso sources are assigned again here and later for
                // AutorizedSigned, each with the Key/Value mapping.
                ddlRespConserv_TipoSoggetto.DataSource = FormaGiuridica;
                ddlRespConserv_TipoSoggetto.DisplayMember = "Value";
                ddlRespConserv_TipoSoggetto.ValueMember = "Key";
                ddlRespConserv_TipoSoggetto.DataBindings.Clear();
                ddlRespConserv_TipoSoggetto.DataBindings.Add("SelectedValue", Ditta, "RespConserv_TipoSoggetto");
                ddlRespConserv_Sesso.DataSource = Sesso;
                ddlRespConserv_Sesso.DisplayMember = "Value";
                ddlRespConserv_Sesso.ValueMember = "Key";
                ddlRespConserv_Sesso.DataBindings.Clear();
                ddlRespConserv_Sesso.DataBindings.Add("SelectedValue", Ditta, "RespConserv_Sesso");
                // Intermediary transmission fields. The commitment date below also writes on each
                // change.
                txtIntermediarioTrasm_CodFisc.DataBindings.Clear();
                txtIntermediarioTrasm_CodFisc.DataBindings.Add("Text", Ditta, "IntermediarioTrasm_CodFisc");
                txtIntermediarioTrasm_NumIscrCaf.DataBindings.Clear();
                txtIntermediarioTrasm_NumIscrCaf.DataBindings.Add("Text", Ditta, "IntermediarioTrasm_NumIscrCaf");
                txtIntermediarioTrasm_ImpegnoTrasm.DataBindings.Clear();
                txtIntermediarioTrasm_ImpegnoTrasm.DataBindings.Add("Text", Ditta, "IntermediarioTrasm_ImpegnoTrasm");
                // DatiTrasm_SoggettoObbTrasm is a plain text binding on Ditta, placed among the
                // intermediary fields.
                txtDatiTrasm_SoggettoObbTrasm.DataBindings.Clear();
                txtDatiTrasm_SoggettoObbTrasm.DataBindings.Add("Text", Ditta, "DatiTrasm_SoggettoObbTrasm");
                dtIntermediarioTrasm_DataImpegno.DataBindings.Clear();
                dtIntermediarioTrasm_DataImpegno.DataBindings.Add("Value", Ditta, "IntermediarioTrasm_DataImpegno", false, DataSourceUpdateMode.OnPropertyChanged);
                // LuogoCons address fields, bound one to one to Ditta.
                txtLuogoCons_ComuneStato.DataBindings.Clear();
                txtLuogoCons_ComuneStato.DataBindings.Add("Text", Ditta, "LuogoCons_ComuneStato");
                txtLuogoCons_Provincia.DataBindings.Clear();
                txtLuogoCons_Provincia.DataBindings.Add("Text", Ditta, "LuogoCons_Provincia");
                txtLuogoCons_FrazVia.DataBindings.Clear();
                txtLuogoCons_FrazVia.DataBindings.Add("Text", Ditta, "LuogoCons_FrazVia");
                txtLuogoCons_NumCivico.DataBindings.Clear();
                txtLuogoCons_NumCivico.DataBindings.Add("Text", Ditta, "LuogoCons_NumCivico");
                txtLuogoCons_Cap.DataBindings.Clear();
                txtLuogoCons_Cap.DataBindings.Add("Text", Ditta, "LuogoCons_Cap");
                // FE bindings are rebuilt only when bModuloFE is true. Otherwise these controls
                // are left as they are, and DittaFE is neither read nor created.
                if (bModuloFE)
                {
                    // Creates an empty ClsFE_Parametri when none is loaded, so every binding below
                    // has an object to read and the fields start from its defaults. The new object
                    // stays in DittaFE after the method ends.
                    if (DittaFE == null)
                    {
                        DittaFE = new ClsFE_Parametri();
                    }
                    // Each property string must match a property on ClsFE_Parametri character for
                    // character. A name the object lacks makes Add throw, which ends the pass in
                    // the catch block with the rest of the FE controls unbound.
                    txtFE_Tramisttente_IdCodice.DataBindings.Clear();
                    txtFE_Tramisttente_IdCodice.DataBindings.Add("Text", DittaFE, "Tramisttente_IdCodice");

                    txtFE_Tramisttente_IdPaese.DataBindings.Clear();
                    txtFE_Tramisttente_IdPaese.DataBindings.Add("Text", DittaFE, "Tramisttente_IdPaese");

                    txtFE_Trasmittente_Email.DataBindings.Clear();
                    txtFE_Trasmittente_Email.DataBindings.Add("Text", DittaFE, "Trasmittente_Email");

                    txtFE_Trasmittente_Telefono.DataBindings.Clear();
                    txtFE_Trasmittente_Telefono.DataBindings.Add("Text", DittaFE, "Trasmittente_Telefono");

                    txtFE_ProgressivoInvio.DataBindings.Clear();
                    // ProgressivoInvio is edited through Text like the other fields in this block.
                    txtFE_ProgressivoInvio.DataBindings.Add("Text", DittaFE, "ProgressivoInvio");

                    // Cedente fields, bound to DittaFE. Unlike the earlier blocks, blank lines
                    // separate each control here.
                    txtFE_Cedente_AlboProfessionale.DataBindings.Clear();
                    txtFE_Cedente_AlboProfessionale.DataBindings.Add("Text", DittaFE, "Cedente_AlboProfessionale");

                    txtFE_Cedente_Cap.DataBindings.Clear();
                    txtFE_Cedente_Cap.DataBindings.Add("Text", DittaFE, "Cedente_Cap");

                    txtFE_Cedente_CodiceFiscale.DataBindings.Clear();
                    txtFE_Cedente_CodiceFiscale.DataBindings.Add("Text", DittaFE, "Cedente_CodiceFiscale");

                    txtFE_Cedente_Cognome.DataBindings.Clear();
                    txtFE_Cedente_Cognome.DataBindings.Add("Text", DittaFE, "Cedente_Cognome");

                    txtFE_Cedente_Comune.DataBindings.Clear();
                    txtFE_Cedente_Comune.DataBindings.Add("Text", DittaFE, "Cedente_Comune");

                    txtFE_Cedente_Denominazione.DataBindings.Clear();
                    txtFE_Cedente_Denominazione.DataBindings.Add("Text", DittaFE, "Cedente_Denominazione");

                    txtFE_Cedente_IdCodice.DataBindings.Clear();
                    txtFE_Cedente_IdCodice.DataBindings.Add("Text", DittaFE, "Cedente_IdCodice");

                    txtFE_Cedente_IdPaese.DataBindings.Clear();
                    txtFE_Cedente_IdPaese.DataBindings.Add("Text", DittaFE, "Cedente_IdPaese");

                    txtFE_Cedente_Indirizzo.DataBindings.Clear();
                    txtFE_Cedente_Indirizzo.DataBindings.Add("Text", DittaFE, "Cedente_Indirizzo");

                    txtFE_Cedente_Nazione.DataBindings.Clear();
                    txtFE_Cedente_Nazione.DataBindings.Add("Text", DittaFE, "Cedente_Nazione");

                    txtFE_Cedente_NumeroCivico.DataBindings.Clear();
                    txtFE_Cedente_NumeroCivico.DataBindings.Add("Text", DittaFE, "Cedente_NumeroCivico");

                    txtFE_Cedente_NumeroIscrizioneAlbo.DataBindings.Clear();
                    txtFE_Cedente_NumeroIscrizioneAlbo.DataBindings.Add("Text", DittaFE, "Cedente_NumeroIscrizioneAlbo");

                    txtFE_Cedente_Provincia.DataBindings.Clear();
                    txtFE_Cedente_Provincia.DataBindings.Add("Text", DittaFE, "Cedente_Provincia");

                    txtFE_Cedente_ProvinciaAlbo.DataBindings.Clear();
                    txtFE_Cedente_ProvinciaAlbo.DataBindings.Add("Text", DittaFE, "Cedente_ProvinciaAlbo");

                    txtFE_Cedente_Titolo.DataBindings.Clear();
                    txtFE_Cedente_Titolo.DataBindings.Add("Text", DittaFE, "Cedente_Titolo");

                    txtFE_Cedente_Nome.DataBindings.Clear();
                    txtFE_Cedente_Nome.DataBindings.Add("Text", DittaFE, "Cedente_Nome");

                    txtFE_Cedente_CodEori.DataBindings.Clear();
                    txtFE_Cedente_CodEori.DataBindings.Add("Text", DittaFE, "Cedente_CodEori");

                    dtFE_Cedente_DataIscrizioneAlbo.DataBindings.Clear();
                    // Date of registration writes to DittaFE on every change, with formatting
                    // disabled.
                    dtFE_Cedente_DataIscrizioneAlbo.DataBindings.Add("Value", DittaFE, "Cedente_DataIscrizioneAlbo", false, DataSourceUpdateMode.OnPropertyChanged);

                    ddlFE_Cedente_RegimeFiscale.DataBindings.Clear();
                    // No DataSource is assigned to this combo in this method, so SelectedValue can
                    // only match items already present in its list when the binding is made.
                    ddlFE_Cedente_RegimeFiscale.DataBindings.Add("SelectedValue", DittaFE, "Cedente_RegimeFiscale");

                    // Organiz group: the check box comes first, then the fields it governs.
                    chkFE_Cedente_Organiz_Presente.DataBindings.Clear();
                    chkFE_Cedente_Organiz_Presente.DataBindings.Add("Checked", DittaFE, "Cedente_Organiz_Presente");

                    txtFE_Cedente_Organiz_Cap.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Cap.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_Cap");

                    txtFE_Cedente_Organiz_Comune.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Comune.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_Comune");

                    txtFE_Cedente_Organiz_Indirizzo.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Indirizzo.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_Indirizzo");

                    txtFE_Cedente_Organiz_Nazione.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Nazione.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_Nazione");

                    txtFE_Cedente_Organiz_NumeroCivico.DataBindings.Clear();
                    txtFE_Cedente_Organiz_NumeroCivico.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_NumeroCivico");

                    txtFE_Cedente_Organiz_Provincia.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Provincia.DataBindings.Add("Text", DittaFE, "Cedente_Organiz_Provincia");

                    // Called after the check box and all its group's fields are bound, so the
                    // check box already carries the loaded Cedente_Organiz_Presente value when it
                    // is passed in.
                    ImposteEditFE(chkFE_Cedente_Organiz_Presente);

                    // Rea group, in the same order: presence check box, its fields, then
                    // ImposteEditFE.
                    chkFE_Cedente_Rea_Presente.DataBindings.Clear();
                    chkFE_Cedente_Rea_Presente.DataBindings.Add("Checked", DittaFE, "Cedente_Rea_Presente");

                    txtFE_Cedente_Rea_Capitale.DataBindings.Clear();
                    txtFE_Cedente_Rea_Capitale.DataBindings.Add("Text", DittaFE, "Cedente_Rea_Capitale");

                    txtFE_Cedente_Rea_Numero.DataBindings.Clear();
                    txtFE_Cedente_Rea_Numero.DataBindings.Add("Text", DittaFE, "Cedente_Rea_Numero");

                    txtFE_Cedente_Rea_Ufficio.DataBindings.Clear();
                    txtFE_Cedente_Rea_Ufficio.DataBindings.Add("Text", DittaFE, "Cedente_Rea_Ufficio");

                    ddlFE_Cedente_Rea_SocioUnico.DataBindings.Clear();
                    // Like the regime combo, the two Rea combos get no DataSource here and rely on
                    // their existing items.
                    ddlFE_Cedente_Rea_SocioUnico.DataBindings.Add("SelectedValue", DittaFE, "Cedente_Rea_SocioUnico");

                    ddlFE_Cedente_Rea_StatoLiquidazione.DataBindings.Clear();
                    ddlFE_Cedente_Rea_StatoLiquidazione.DataBindings.Add("SelectedValue", DittaFE, "Cedente_Rea_StatoLiquidazione");

                    // Receives the Rea check box only once its value and its fields are bound.
                    ImposteEditFE(chkFE_Cedente_Rea_Presente);

                    // Contatti group. RifAmministrazione is bound before ImposteEditFE is called
                    // with the Contatti check box.
                    chkFE_Cedente_Contatti_Presente.DataBindings.Clear();
                    chkFE_Cedente_Contatti_Presente.DataBindings.Add("Checked", DittaFE, "Cedente_Contatti_Presente");

                    txtFE_Cedente_Contatti_Email.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Email.DataBindings.Add("Text", DittaFE, "Cedente_Contatti_Email");

                    txtFE_Cedente_Contatti_Fax.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Fax.DataBindings.Add("Text", DittaFE, "Cedente_Contatti_Fax");

                    txtFE_Cedente_Contatti_Telefono.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Telefono.DataBindings.Add("Text", DittaFE, "Cedente_Contatti_Telefono");

                    txtFE_Cedente_RifAmministrazione.DataBindings.Clear();
                    txtFE_Cedente_RifAmministrazione.DataBindings.Add("Text", DittaFE, "Cedente_RifAmministrazione");
                    // Called after every Contatti field, including RifAmministrazione, is bound.
                    ImposteEditFE(chkFE_Cedente_Contatti_Presente);

                    // Rappresent group, bound to DittaFE with the same check-box-first order.
                    chkFE_Rappresent_Presente.DataBindings.Clear();
                    chkFE_Rappresent_Presente.DataBindings.Add("Checked", DittaFE, "Rappresent_Presente");

                    txtFE_Rappresent_CodEori.DataBindings.Clear();
                    txtFE_Rappresent_CodEori.DataBindings.Add("Text", DittaFE, "Rappresent_CodEori");

                    txtFE_Rappresent_CodiceFiscale.DataBindings.Clear();
                    txtFE_Rappresent_CodiceFiscale.DataBindings.Add("Text", DittaFE, "Rappresent_CodiceFiscale");

                    txtFE_Rappresent_Cognome.DataBindings.Clear();
                    txtFE_Rappresent_Cognome.DataBindings.Add("Text", DittaFE, "Rappresent_Cognome");

                    txtFE_Rappresent_Denominazione.DataBindings.Clear();
                    txtFE_Rappresent_Denominazione.DataBindings.Add("Text", DittaFE, "Rappresent_Denominazione");

                    txtFE_Rappresent_IdCodice.DataBindings.Clear();
                    txtFE_Rappresent_IdCodice.DataBindings.Add("Text", DittaFE, "Rappresent_IdCodice");

                    txtFE_Rappresent_IdPaese.DataBindings.Clear();
                    txtFE_Rappresent_IdPaese.DataBindings.Add("Text", DittaFE, "Rappresent_IdPaese");

                    txtFE_Rappresent_Nome.DataBindings.Clear();
                    txtFE_Rappresent_Nome.DataBindings.Add("Text", DittaFE, "Rappresent_Nome");

                    txtFE_Rappresent_Titolo.DataBindings.Clear();
                    txtFE_Rappresent_Titolo.DataBindings.Add("Text", DittaFE, "Rappresent_Titolo");
                    // Receives the Rappresent check box after its fields are bound.
                    ImposteEditFE(chkFE_Rappresent_Presente);

                    // Terzo group, same structure as Rappresent.
                    chkFE_Terzo_Presente.DataBindings.Clear();
                    chkFE_Terzo_Presente.DataBindings.Add("Checked", DittaFE, "Terzo_Presente");

                    txtFE_Terzo_CodEori.DataBindings.Clear();
                    txtFE_Terzo_CodEori.DataBindings.Add("Text", DittaFE, "Terzo_CodEori");

                    txtFE_Terzo_CodiceFiscale.DataBindings.Clear();
                    txtFE_Terzo_CodiceFiscale.DataBindings.Add("Text", DittaFE, "Terzo_CodiceFiscale");

                    txtFE_Terzo_Cognome.DataBindings.Clear();
                    txtFE_Terzo_Cognome.DataBindings.Add("Text", DittaFE, "Terzo_Cognome");

                    txtFE_Terzo_Denominazione.DataBindings.Clear();
                    txtFE_Terzo_Denominazione.DataBindings.Add("Text", DittaFE, "Terzo_Denominazione");

                    txtFE_Terzo_IdCodice.DataBindings.Clear();
                    txtFE_Terzo_IdCodice.DataBindings.Add("Text", DittaFE, "Terzo_IdCodice");

                    txtFE_Terzo_IdPaese.DataBindings.Clear();
                    txtFE_Terzo_IdPaese.DataBindings.Add("Text", DittaFE, "Terzo_IdPaese");

                    txtFE_Terzo_Nome.DataBindings.Clear();
                    txtFE_Terzo_Nome.DataBindings.Add("Text", DittaFE, "Terzo_Nome");

                    txtFE_Terzo_Titolo.DataBindings.Clear();
                    txtFE_Terzo_Titolo.DataBindings.Add("Text", DittaFE, "Terzo_Titolo");
                    // Last ImposteEditFE call. It runs after the Terzo fields and before the PEC
                    // settings, which have no presence check box.
                    ImposteEditFE(chkFE_Terzo_Presente);

                    // PEC connection settings. Addresses, ports, sizes and credentials are all
                    // bound through Text to DittaFE properties.
                    txtFE_PEC_imapAddress.DataBindings.Clear();
                    txtFE_PEC_imapAddress.DataBindings.Add("Text", DittaFE, "imapAddress");

                    txtFE_PEC_imapPort.DataBindings.Clear();
                    txtFE_PEC_imapPort.DataBindings.Add("Text", DittaFE, "imapPort");

                    txtFE_PEC_indirizzoMittente.DataBindings.Clear();
                    txtFE_PEC_indirizzoMittente.DataBindings.Add("Text", DittaFE, "indirizzoMittente");

                    txtFE_PEC_indirizzoPecSdi.DataBindings.Clear();
                    txtFE_PEC_indirizzoPecSdi.DataBindings.Add("Text", DittaFE, "indirizzoPecSdi");

                    txtFE_PEC_mailbox.DataBindings.Clear();
                    txtFE_PEC_mailbox.DataBindings.Add("Text", DittaFE, "mailbox");

                    txtFE_PEC_mailboxArchivio.DataBindings.Clear();
                    txtFE_PEC_mailboxArchivio.DataBindings.Add("Text", DittaFE, "mailboxArchivio");

                    txtFE_PEC_maxDimInBytes.DataBindings.Clear();
                    txtFE_PEC_maxDimInBytes.DataBindings.Add("Text", DittaFE, "maxDimInBytes");

                    txtFE_PEC_nomeXMLAllegatoCertificazione.DataBindings.Clear();
                    txtFE_PEC_nomeXMLAllegatoCertificazione.DataBindings.Add("Text", DittaFE, "nomeXMLAllegatoCertificazione");

                    txtFE_PEC_passwordPec.DataBindings.Clear();
                    txtFE_PEC_passwordPec.DataBindings.Add("Text", DittaFE, "passwordPec");

                    txtFE_PEC_portaPec.DataBindings.Clear();
                    txtFE_PEC_portaPec.DataBindings.Add("Text", DittaFE, "portaPec");

                    txtFE_PEC_smtpServer.DataBindings.Clear();
                    txtFE_PEC_smtpServer.DataBindings.Add("Text", DittaFE, "smtpServer");

                    txtFE_PEC_userNamePec.DataBindings.Clear();
                    txtFE_PEC_userNamePec.DataBindings.Add("Text", DittaFE, "userNamePec");

                    // The property name here starts in lower case, and it must match the casing on
                    // ClsFE_Parametri exactly.
                    txtFE_PEC_TestoPreavvisoIsNonConsegna.DataBindings.Clear();
                    txtFE_PEC_TestoPreavvisoIsNonConsegna.DataBindings.Add("Text", DittaFE, "testoPreavvisoIsNonConsegna");

                    cmbProtConnessioneSmtp.DataBindings.Clear();
                    // The SMTP protocol combo binds SelectedValue without a DataSource set here,
                    // so it matches against whatever items the combo already holds.
                    cmbProtConnessioneSmtp.DataBindings.Add("SelectedValue", DittaFE, "ProtSMTP");

                    // DocEasy account fields, bound as text to DittaFE.
                    txtUserDocEasy.DataBindings.Clear();
                    txtUserDocEasy.DataBindings.Add("Text", DittaFE, "userDocEasy");

                    txtPasswordDocEasy.DataBindings.Clear();
                    txtPasswordDocEasy.DataBindings.Add("Text", DittaFE, "passwordDocEasy");

                    txtDominioDocEasy.DataBindings.Clear();
                    txtDominioDocEasy.DataBindings.Add("Text", DittaFE, "dominioDocEasy");

                    // DocEasy API settings: user, password, key, secret and URL, each a text
                    // binding on DittaFE.
                    txtUsernameApi.DataBindings.Clear();
                    txtUsernameApi.DataBindings.Add("Text", DittaFE, "UtenteDocEasyApi");

                    txtPasswordApi.DataBindings.Clear();
                    txtPasswordApi.DataBindings.Add("Text", DittaFE, "PasswordDocEasyApi");

                    txtApiKey.DataBindings.Clear();
                    txtApiKey.DataBindings.Add("Text", DittaFE, "DocEasyApiKey");

                    txtApiSecret.DataBindings.Clear();
                    txtApiSecret.DataBindings.Add("Text", DittaFE, "DocEasyApiSecret");

                    txtApiUrl.DataBindings.Clear();
                    txtApiUrl.DataBindings.Add("Text", DittaFE, "DocEasyUrlApi");

                    // These three RespFormPdV fields bind to Ditta, not DittaFE, but they sit
                    // inside the bModuloFE block. They are therefore rebound only when the module
                    // is on.
                    radTxtRespFormPdV_CodFiscale.DataBindings.Clear();
                    radTxtRespFormPdV_CodFiscale.DataBindings.Add("Text", Ditta, "RespFormPdV_CodFiscale");

                    radTxtRespFormPdV_Cognome.DataBindings.Clear();
                    radTxtRespFormPdV_Cognome.DataBindings.Add("Text", Ditta, "RespFormPdV_Cognome");

                    radTxtRespFormPdV_Nome.DataBindings.Clear();
                    radTxtRespFormPdV_Nome.DataBindings.Add("Text", Ditta, "RespFormPdV_Nome");

                    // Arancia identifier and its description, both stored on DittaFE.
                    radtxtIdentificativoArancia.DataBindings.Clear();
                    radtxtIdentificativoArancia.DataBindings.Add("Text", DittaFE, "IdentificativoCnpClientArancia");

                    radtxtDescrizioneIdentificativoArancia.DataBindings.Clear();
                    radtxtDescrizioneIdentificativoArancia.DataBindings.Add("Text", DittaFE, "DescrizioneCnpClientArancia");

                    // A second set of PEC settings under the Passive_ prefix, mirroring the fields
                    // above on separate DittaFE properties.
                    txtPassive_CodDest.DataBindings.Clear();
                    txtPassive_CodDest.DataBindings.Add("Text", DittaFE, "Passive_CodDest");

                    txtPassive_IndirizzoPecSdi.DataBindings.Clear();
                    txtPassive_IndirizzoPecSdi.DataBindings.Add("Text", DittaFE, "Passive_IndirizzoPecSdi");

                    txtPassive_IndirizzoPec.DataBindings.Clear();
                    txtPassive_IndirizzoPec.DataBindings.Add("Text", DittaFE, "Passive_IndirizzoPec");

                    txtPassive_UsernamePec.DataBindings.Clear();
                    txtPassive_UsernamePec.DataBindings.Add("Text", DittaFE, "Passive_UsernamePec");

                    txtPassive_PasswordPec.DataBindings.Clear();
                    txtPassive_PasswordPec.DataBindings.Add("Text", DittaFE, "Passive_PasswordPec");

                    txtPassive_Mailbox.DataBindings.Clear();
                    txtPassive_Mailbox.DataBindings.Add("Text", DittaFE, "Passive_Mailbox");

                    txtPassive_MailboxArchivio.DataBindings.Clear();
                    txtPassive_MailboxArchivio.DataBindings.Add("Text", DittaFE, "Passive_MailboxArchivio");

                    txtPassive_SmtpPec.DataBindings.Clear();
                    txtPassive_SmtpPec.DataBindings.Add("Text", DittaFE, "Passive_SmtpPec");

                    txtPassive_PortaPec.DataBindings.Clear();
                    txtPassive_PortaPec.DataBindings.Add("Text", DittaFE, "Passive_PortaPec");

                    cmbPassive_ProtocolloSmtp.DataBindings.Clear();
                    // Same as the other protocol combo: SelectedValue is bound with no DataSource
                    // assigned in this method.
                    cmbPassive_ProtocolloSmtp.DataBindings.Add("SelectedValue", DittaFE, "Passive_ProtocolloSmtp");

                    txtPassive_ImapAddress.DataBindings.Clear();
                    txtPassive_ImapAddress.DataBindings.Add("Text", DittaFE, "Passive_ImapAddress");

                    txtPassive_ImapPort.DataBindings.Clear();
                    txtPassive_ImapPort.DataBindings.Add("Text", DittaFE, "Passive_ImapPort");

                    txtPassive_MaxDimFattInBytes.DataBindings.Clear();
                    txtPassive_MaxDimFattInBytes.DataBindings.Add("Text", DittaFE, "Passive_MaxDimFattInBytes");

                    txtPassive_NomeAllegatoCert.DataBindings.Clear();
                    txtPassive_NomeAllegatoCert.DataBindings.Add("Text", DittaFE, "Passive_NomeAllegatoCert");

                    txtPassive_PreavvisoIsNonConsegna.DataBindings.Clear();
                    txtPassive_PreavvisoIsNonConsegna.DataBindings.Add("Text", DittaFE, "Passive_PreavvisoIsNonConsegna");

                }

                // Runs after every binding above exists and while bGestisciEditabilita is still
                // false.
                LoadGrdDelegati();
                // Set back to true before LoadComboProvider and the AutorizedSigned bindings, so
                // those steps run with the flag on.
                bGestisciEditabilita = true;
                LoadComboProvider();

                // AutorizedSigned fields are bound after the flag reset and outside the bModuloFE
                // block, so they are rebound for every company.
                txtAutorizedSigned_CodFiscale.DataBindings.Clear();
                txtAutorizedSigned_CodFiscale.DataBindings.Add("Text", Ditta, "AutorizedSigned_CodFiscale");
                // Reuses FormaGiuridica, with DataSource set before the SelectedValue binding as
                // for the other TipoSoggetto combos.
                ddlAutorizedSigned_TipoSoggetto.DataSource = FormaGiuridica;
                ddlAutorizedSigned_TipoSoggetto.DisplayMember = "Value";
                ddlAutorizedSigned_TipoSoggetto.ValueMember = "Key";
                ddlAutorizedSigned_TipoSoggetto.DataBindings.Clear();
                ddlAutorizedSigned_TipoSoggetto.DataBindings.Add("SelectedValue", Ditta, "AutorizedSigned_TipoSoggetto");
                txtAutorizedSigned_Cognome.DataBindings.Clear();
                txtAutorizedSigned_Cognome.DataBindings.Add("Text", Ditta, "AutorizedSigned_Cognome");
                txtAutorizedSigned_Nome.DataBindings.Clear();
                txtAutorizedSigned_Nome.DataBindings.Add("Text", Ditta, "AutorizedSigned_Nome");
                // Reuses Sesso with the same Key/Value mapping.
                ddlAutorizedSigned_Sesso.DataSource = Sesso;
                ddlAutorizedSigned_Sesso.DisplayMember = "Value";
                ddlAutorizedSigned_Sesso.ValueMember = "Key";
                ddlAutorizedSigned_Sesso.DataBindings.Clear();
                ddlAutorizedSigned_Sesso.DataBindings.Add("SelectedValue", Ditta, "AutorizedSigned_Sesso");
                txtAutorizedSigned_ComuneStatoNascita.DataBindings.Clear();
                txtAutorizedSigned_ComuneStatoNascita.DataBindings.Add("Text", Ditta, "AutorizedSigned_ComuneStatoNascita");
                txtAutorizedSigned_Provincia.DataBindings.Clear();
                txtAutorizedSigned_Provincia.DataBindings.Add("Text", Ditta, "AutorizedSigned_Provincia");
                dtAutorizedSigned_DataNascita.DataBindings.Clear();
                // The birth date writes on every change, like the RespConserv date.
                dtAutorizedSigned_DataNascita.DataBindings.Add("Value", Ditta, "AutorizedSigned_DataNascita", false, DataSourceUpdateMode.OnPropertyChanged);
                txtAutorizedSigned_Denominazione.DataBindings.Clear();
                txtAutorizedSigned_Denominazione.DataBindings.Add("Text", Ditta, "AutorizedSigned_Denominazione");
                // AutorizedSigned fiscal address fields. These are the last bindings of the pass.
                txtAutorizedSigned_DomFisc_ComuneStato.DataBindings.Clear();
                txtAutorizedSigned_DomFisc_ComuneStato.DataBindings.Add("Text", Ditta, "AutorizedSigned_DomFisc_ComuneStato");
                txtAutorizedSigned_DomFisc_FrazVia.DataBindings.Clear();
                txtAutorizedSigned_DomFisc_FrazVia.DataBindings.Add("Text", Ditta, "AutorizedSigned_DomFisc_FrazVia");
                txtAutorizedSigned_DomFisc_NumCivico.DataBindings.Clear();
                txtAutorizedSigned_DomFisc_NumCivico.DataBindings.Add("Text", Ditta, "AutorizedSigned_DomFisc_NumCivico");
                txtAutorizedSigned_DomFisc_Cap.DataBindings.Clear();
                txtAutorizedSigned_DomFisc_Cap.DataBindings.Add("Text", Ditta, "AutorizedSigned_DomFisc_Cap");
                txtAutorizedSigned_DomFisc_Provincia.DataBindings.Clear();
                txtAutorizedSigned_DomFisc_Provincia.DataBindings.Add("Text", Ditta, "AutorizedSigned_DomFisc_Provincia");
            }
            catch (Exception ex)
            {
                // Reports the full exception text, stack trace included, with the ERRORE type and
                // this method's name. The method then returns normally, so the caller never sees
                // the exception.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VisualizzaDitta");
                // Without this line, an exception thrown before the reset above would leave
                // bGestisciEditabilita false after the method returns.
                bGestisciEditabilita = true;
            }
        }
    }
}
