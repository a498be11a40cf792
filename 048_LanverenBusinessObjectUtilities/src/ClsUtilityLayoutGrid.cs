/*
 * Saves and restores the layout of Telerik RadGridView controls on Windows Forms, and exports a
 * grid to an Excel or CSV file that is then opened. InizializzaLayoutGriglie and SaveLayoutGriglie
 * walk a form's whole control tree recursively, skipping forms whose trimmed, lowercased name is
 * in ElencoFormNonGestite. For each grid, the layout XML written by RadGridView.SaveLayout is
 * stored through ClsRecentLayout.SetLayout and read back through
 * ClsRecentLayout.GetLayoutByIdentificatore under a key built from the form name and the control
 * name. LoadLayoutPersonalizzato and SaveLayout with a non-null KeyOggetto add a "_KEY_" suffix,
 * so a grid can keep one layout per object beside its standard one. Exceptions while loading or
 * saving a single grid are swallowed.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

using System.Diagnostics;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Telerik.WinControls;
using Telerik.WinControls.Export;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.Data;

namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// Definisce i metodi per salvare e caricare i layout delle griglie sui form
    /// </summary>
    public static class ClsUtilityLayoutGrid
    {
        /// <summary>
        /// Elenco di form della vecchia gestione di BF con i quali non funziona la gestione del layout della griglia
        /// </summary>
        static List<string> ElencoFormNonGestite = new List<string>();

        /// <summary>
        /// Loads the per-object layout of one grid only, without visiting child controls. Example:
        /// form "FrmOrdini", grid "dgvRighe" and key "42" give "frmordini_dgvrighe_KEY_42". The key
        /// is handed back through the out parameter even when nothing is stored yet, so the caller
        /// can later pass the same KeyOggetto to SaveLayout and write under the same identifier.
        /// </summary>
        public static void LoadLayoutPersonalizzato(Control ctl, string NomeForm, string KeyOggetto, out string keyIdentifificativoLayout)
        {
            // The out parameter must be assigned on every path, and it stays empty when the
            // control is not a matching grid or when an exception is thrown before the key is
            // computed.
            keyIdentifificativoLayout = "";
            // The match is on the runtime type name, compared case-insensitively, so only types
            // named exactly RadGridView or VELTADEX_RadGridView are handled.
            if (ctl.GetType().Name.ToUpper() == "RadGridView".ToUpper() || ctl.GetType().Name.ToUpper() == "VELTADEX_RadGridView".ToUpper())
            {
                try
                {
                    RadGridView dgv = (RadGridView)ctl;

                    string nomeLayoutSalvato = GetNomeID_Pers(ctl, NomeForm, KeyOggetto);
                    string xmlStato = ClsRecentLayout.GetLayoutByIdentificatore(nomeLayoutSalvato);
                    keyIdentifificativoLayout = nomeLayoutSalvato;
                    // A null or empty result means no layout is stored for this key, so the grid
                    // keeps its designer layout.
                    if (!string.IsNullOrEmpty(xmlStato))
                    {
                        // The stored XML is turned back into UTF-8 bytes because LoadLayout reads
                        // from a stream.
                        using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(xmlStato)))
                        {
                            dgv.LoadLayout(ms);
                        }

                        // The loaded key replaces whatever Tag held before, including a "RESET"
                        // marker that SaveLayout would otherwise read.
                        dgv.Tag = nomeLayoutSalvato;
                        // Filters that came back with the layout are removed, so the grid opens
                        // unfiltered while the rest of the saved layout stays applied.
                        dgv.FilterDescriptors.Clear();
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Applies the standard (non per-object) layout to every grid on the form. It also rebuilds
        /// the exclusion list that SaveLayoutGriglie relies on, so this must run before
        /// SaveLayoutGriglie can skip any form.
        /// </summary>
        public static void InizializzaLayoutGriglie(Form parent)
        {
            // Clearing first keeps the list from growing each time another form is initialised.
            ElencoFormNonGestite.Clear();
            ElencoFormNonGestite.Add("frm_dirittigruppo".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_selezionavalorecampo".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_visualizzatore".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_associacategorielink".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_associatabellebase".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_associautenti".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_associaditte".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_fe_dataentry".Trim().ToLower());
            ElencoFormNonGestite.Add("frmricercaestesodettagliofiltro".Trim().ToLower());
            ElencoFormNonGestite.Add("frmwf_modgestione".Trim().ToLower());
            ElencoFormNonGestite.Add("frmwf_taskgestione".Trim().ToLower());
            ElencoFormNonGestite.Add("frmpacchettodistribuzione".Trim().ToLower());
            ElencoFormNonGestite.Add("frmimpostazioniconnessioni".Trim().ToLower());
            ElencoFormNonGestite.Add("fmarchiviazioneconbarcode".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_diffassociacategorielink".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_elaboralink".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_schedula".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_visualizzalog".Trim().ToLower());
            ElencoFormNonGestite.Add("fmgeneraimpronta".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_aggiornadb".Trim().ToLower());
            ElencoFormNonGestite.Add("impostascanner".Trim().ToLower());
            ElencoFormNonGestite.Add("parametriscanner".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_parametridb".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_parametriiniziali".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_info".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_cambiopassword".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_cambioditta".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_cambiopassword".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_manager".Trim().ToLower());
            ElencoFormNonGestite.Add("frmimpostazioni".Trim().ToLower());
            ElencoFormNonGestite.Add("frmvisulaizzalog".Trim().ToLower());
            ElencoFormNonGestite.Add("frmaggiornamenti".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_parametriconnessione".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_registrazione".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_alimentatabellabase".Trim().ToLower());
            ElencoFormNonGestite.Add("frmassociazionemultiplaespansa".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_gruppo".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_dirittigruppiditta".Trim().ToLower());
            ElencoFormNonGestite.Add("frmaggiornabf".Trim().ToLower());
            ElencoFormNonGestite.Add("frminfocompatibilitadisponibili".Trim().ToLower());
            ElencoFormNonGestite.Add("frmfiltrodinamico".Trim().ToLower());
            ElencoFormNonGestite.Add("frmviewcampitabbase".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_tabellebaseoggetti".Trim().ToLower());
            ElencoFormNonGestite.Add("frmcategoriatabbase".Trim().ToLower());
            ElencoFormNonGestite.Add("frmassociazionemultipla".Trim().ToLower());
            ElencoFormNonGestite.Add("frmviewcampitabbase".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_associazionegruppoutenti".Trim().ToLower());
            ElencoFormNonGestite.Add("frmricercafascicolo".Trim().ToLower());
            ElencoFormNonGestite.Add("frm_filtro".Trim().ToLower());
            
            // Both sides are trimmed and lowercased, so a form named "Frm_Info" matches the entry
            // "frm_info".
            if (ElencoFormNonGestite.Contains(parent.Name.Trim().ToLower()))
            {
                return;
            }

            //Inizializzo la prima volta il layout di tutte le griglie presenti sul form
            foreach (Control ctl in parent.Controls)
            {
                InizializzaLayout(ctl, parent.Name);
            }
        }

        /// <summary>
        /// Saves every grid on the form under its standard key, mirroring InizializzaLayoutGriglie
        /// so that the next initialisation finds the same identifiers.
        /// </summary>
        public static void SaveLayoutGriglie(Form FormPadre)
        {
            // Until InizializzaLayoutGriglie has run at least once the list is empty, and no form
            // is skipped.
            if (ElencoFormNonGestite.Contains(FormPadre.Name.Trim().ToLower()))
            {
                return;
            }

            //Salvo il layout di tutte le griglie presenti sul form
            foreach (Control ctl in FormPadre.Controls)
            {
                SaveLayout(ctl, FormPadre.Name);
            }
        }

        #region Metodi Privati

        /// <summary>
        /// Save layout personalizzato
        /// </summary>
        /// <param name="ctl"></param>
        /// <param name="NomeForm"></param>
        public static void SaveLayout(Control ctl, string NomeForm, string KeyOggetto)
        {
            // Only matching grid types are serialised, but the recursion further down runs for
            // every control, so grids inside panels or tab pages are reached too.
            if (ctl.GetType().Name.ToUpper() == "RadGridView".ToUpper() || ctl.GetType().Name.ToUpper() == "VELTADEX_RadGridView".ToUpper())
            {
                try
                {
                    RadGridView dgv = (RadGridView)ctl;

                    string nomeLayoutSalvato = null;
                    // A null key produces the same identifier InizializzaLayout reads; a non-null
                    // key produces the one LoadLayoutPersonalizzato reads. Using a different key
                    // on save and on load means the layout is not found again.
                    if (KeyOggetto == null)
                    {
                        nomeLayoutSalvato = GetNomeCtl(ctl, NomeForm);
                    }
                    else
                    {
                        nomeLayoutSalvato = GetNomeID_Pers(ctl, NomeForm, KeyOggetto);
                    }

                    MemoryStream ms = new MemoryStream();
                    dgv.SaveLayout(ms);
                    // The stream is left at its end after SaveLayout writes, so it is rewound;
                    // without this ReadToEnd would return an empty string.
                    ms.Position = 0;
                    string xmlStato = new StreamReader(ms).ReadToEnd();

                    // The reset flag is true only while Tag holds the exact string "RESET",
                    // because both load paths overwrite Tag with the layout key.
                    bool resetStato = dgv.Tag != null && dgv.Tag.Equals("RESET");

                    ClsRecentLayout.SetLayout(nomeLayoutSalvato, xmlStato, resetStato);
                }
                catch
                {
                }
            }

            // Children are saved through the two-argument overload, which passes a null key, so
            // nested grids always use the standard key even when KeyOggetto was given for this
            // control.
            if (ctl.Controls.Count > 0)
            {
                for (int i = 0; i < ctl.Controls.Count; i++)
                {
                    SaveLayout(ctl.Controls[i], NomeForm);
                }
            }
        }

        /// <summary>
        /// Writes the visible columns of the grid to ExportGridToExcel.xlsx in the user's local
        /// root folder, then opens that file. The fixed file name means each export replaces the
        /// previous one.
        /// </summary>
        public static void ExportToExcel(RadGridView rgv)
        {
            var path = Path.Combine(ClsFramework.PATH_LOCAL_USER_ROOT, "ExportGridToExcel.xlsx");
            using (var destinationStream = new MemoryStream())
            {
                var spreadExport = new GridViewSpreadExport(rgv);
                var renderer = new SpreadExportRenderer();

                // Hidden columns are left out of the spreadsheet.
                spreadExport.HiddenColumnOption = Telerik.WinControls.UI.Export.HiddenOption.DoNotExport;
                // The export is rendered into memory first and only copied to disk once it has
                // completed.
                spreadExport.RunExport(destinationStream, renderer);

                // FileMode.Create truncates an existing file of the same name.
                using (FileStream fileStream = new FileStream(path, FileMode.Create, FileAccess.Write))
                {
                    destinationStream.WriteTo(fileStream);
                }
            }

            Process.Start(path);
        }
        
        /// <summary>
        /// Same flow as ExportToExcel, but ExportToCSV writes directly to ExportGridToCsv.csv,
        /// which is then opened; the fixed name is overwritten on every export.
        /// </summary>
        public static void ExportToCsv(RadGridView rgv)
        { 
            var path = Path.Combine(ClsFramework.PATH_LOCAL_USER_ROOT, "ExportGridToCsv.csv");
            Telerik.WinControls.UI.Export.ExportToCSV csvConverter = new Telerik.WinControls.UI.Export.ExportToCSV(rgv);
            csvConverter.HiddenColumnOption = Telerik.WinControls.UI.Export.HiddenOption.DoNotExport;
            csvConverter.RunExport(path);

            Process.Start(path);
        }

        /// <summary>
        /// Recursive counterpart of SaveLayout for loading: every matching grid in the subtree gets
        /// its standard-key layout, with filters cleared and Tag set to that key.
        /// </summary>
        private static void InizializzaLayout(Control ctl, string NomeForm)
        {
            if (ctl.GetType().Name.ToUpper() == "RadGridView".ToUpper() || ctl.GetType().Name.ToUpper() == "VELTADEX_RadGridView".ToUpper())
            {
                try
                {
                    RadGridView dgv = (RadGridView)ctl;
                    string nomeCtrl = GetNomeCtl(ctl, NomeForm);
                    string xmlStato = ClsRecentLayout.GetLayoutByIdentificatore(nomeCtrl);
                    if (!string.IsNullOrEmpty(xmlStato))
                    {
                        using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(xmlStato)))
                        {
                            dgv.LoadLayout(ms);
                        }

                        dgv.Tag = nomeCtrl;
                        dgv.FilterDescriptors.Clear();
                    }
                }
                catch
                {
                }
            }

            // The recursion runs after the control's own layout has been handled, and also runs
            // for grids, so controls contained in a grid are visited too.
            if (ctl.Controls.Count > 0)
            {
                for (int i = 0; i < ctl.Controls.Count; i++)
                {
                    InizializzaLayout(ctl.Controls[i], NomeForm);
                }
            }

        }

        /// <summary>
        /// Salva il layout con la chiave standard
        /// </summary>
        /// <param name="ctl"></param>
        /// <param name="NomeForm"></param>
        private static void SaveLayout(Control ctl, string NomeForm)
        {
            // Passing a null key selects the standard identifier built by GetNomeCtl.
            SaveLayout(ctl, NomeForm, null);
        }

        //SALVATAGGIO LAYOUT - prendo il nome della griglia con il nome form
        private static string GetNomeCtl(Control ctl, string NomeForm)
        {
            // Example: form "FrmOrdini" and control "dgvRighe" give "frmordini_dgvrighe". Trim
            // only removes outer whitespace, so spaces inside the names are kept.
            return (NomeForm.ToString() + "_" + ctl.Name).Trim().ToLower();
        }

        private static string GetNomeID_Pers(Control ctl, string NomeForm, string KeyOggetto)
        {
            // KeyOggetto is appended exactly as given, neither trimmed nor lowercased, so "ABC"
            // and "abc" address different stored layouts.
            return GetNomeCtl(ctl, NomeForm) + "_KEY_" + KeyOggetto;
        }

        #endregion
    }
}
