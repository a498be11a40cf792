/*
 * Fills an about dialog with the version, producer, licence holder, reseller and expiry data. The
 * constructor sets fixed captions from GetMsg lookups, and the Load handler, hooked up in
 * InitializeComponent, fills in the data labels. Licence data comes from datiLicenzaExt if a
 * caller sets it before the form loads; otherwise it is read through ClsSecurity. When a
 * DATI_LIC_CLIENTE.xml file exists in the application folder, it overrides the holder's fields one
 * at a time, but not the reseller or expiry fields.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using DatiLicenza = Lanveren.Model.DB.KEY_DatiLicenza;

namespace InformazioniProdotto
{
    /// <summary>
    /// Parente: <see cref="VELTADEX_RadForm"/>
    /// </summary>
    public partial class Frm_Info : VELTADEX_RadForm
    {
        /// <summary>
        /// A caller sets this after construction and before Load to show that licence instead of
        /// reading one from the database; the constructor resets it to null.
        /// </summary>
        public ClsDatiLicenza datiLicenzaExt;

        public Frm_Info()
        {
            InitializeComponent();
            // Runs after InitializeComponent so the translated texts replace the captions the
            // designer set.
            this.InitializeDesignComponent();
            datiLicenzaExt = null;
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The looked-up message is a format string whose placeholder receives the program
                // title in upper case.
                this.Text = String.Format(GetMsg("931A7D9D-E3C5-4443-8789-9B6EB57DEF41"), ClsFramework.TitoloProgramma.ToUpper());
                lblProdottoDa.Text = GetMsg("B8AC5BFC-F86E-4EE5-AF9B-A7547045F8A0");
                radGroupBox1.Text = GetMsg("FA5E011A-5B72-4766-A4A5-90785FF21B84");
                radGroupBox2.Text = GetMsg("AA14B886-B783-4916-9EA9-6621403C4451");
            }
            catch (Exception ex)
            {
                // Any error is only reported as a notification, so captions not yet reached keep
                // their designer text and the form still opens.
                ClsException.GestException(ex.ToString(), enumErrorType.Notification, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Frm_Info_Load(object sender, EventArgs e)
        {
            lblVersione.Text = String.Format(GetMsg("8C2E036A-C48D-43CB-8BDA-F128271413EF"), ClsFramework.VersioneConFix_StringConPunto());
            lblVersione.Text = lblVersione.Text + ' ' + ClsFramework.PlatformType();
            lblProduttore.Text = "Software Esempio" + Environment.NewLine +
                                 "Via Esempio, 1" + Environment.NewLine +
                                 "00000 - Città (XX)" + Environment.NewLine +
                                 "tel. 000 0000000" + Environment.NewLine +
                                 "fax 000 0000000" + Environment.NewLine +
                                 "website: http://www.software-esempio.example ";
            // Only when no caller supplied data, the licence is read from the database, the form
            // is asked to close if that read reports failure, and the static infoLicenza is then
            // taken.
            if (datiLicenzaExt == null)
            {
                if (!new ClsSecurity(this).LeggiLicenzaDaDB())
                    Close();
                datiLicenzaExt = ClsSecurity.infoLicenza;
            }
            lbRSC.Text = datiLicenzaExt.RagSocCliente;
            // Joins town and province, so town "Roma" and province "RM" give "Roma (RM)".
            lbINDC.Text = datiLicenzaExt.ComuneCliente + "" + " (" + datiLicenzaExt.ProvCliente + ")";
            lbPIC.Text = GetMsg("A9A4A1A0-8509-4D81-924B-873F92640085") + datiLicenzaExt.PivaCliente;
            string PATH_FILECONFIG = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "DATI_LIC_CLIENTE.xml");
            if (File.Exists(PATH_FILECONFIG))
            {
                DatiLicenza puntatoreStruttura = (DatiLicenza)ClsUtilityXml.DeSerializeFromFile(PATH_FILECONFIG, typeof(DatiLicenza));
                // Each XML field replaces the label only when it is non-empty, and the province is
                // appended to whatever town text the label already holds.
                if (puntatoreStruttura.RagSocCliente != null && puntatoreStruttura.RagSocCliente != "")
                    lbRSC.Text = puntatoreStruttura.RagSocCliente;
                if (puntatoreStruttura.ComuneCliente != null && puntatoreStruttura.ComuneCliente != "")
                    lbINDC.Text = puntatoreStruttura.ComuneCliente.Trim();
                if (puntatoreStruttura.ProvCliente != null && puntatoreStruttura.ProvCliente != "")
                    lbINDC.Text = lbINDC.Text + " (" + puntatoreStruttura.ProvCliente.Trim() + ")";
                if (puntatoreStruttura.PartIvaCliente != null && puntatoreStruttura.PartIvaCliente != "")
                    lbPIC.Text = GetMsg("A9A4A1A0-8509-4D81-924B-873F92640085") + puntatoreStruttura.PartIvaCliente.Trim();
            }
            lbRSR.Text = datiLicenzaExt.RagSocRivenditore;
            lbindR.Text = datiLicenzaExt.ComuneRivenditore + "" + " (" + datiLicenzaExt.ProvRivenditore + ")";
            lbPIR.Text = GetMsg("1D70F7AE-1642-400D-ABDB-D9DE6A2C7D23") + datiLicenzaExt.PivaRivenditore;
            lblChangelog.Text = null;
            lblChangelog.Text = "<html><a href=https://helpdesk.software-esempio.example/businessfilev9/changelog/index.html>Note di versione" + System.Environment.NewLine + System.Environment.NewLine +
                                "<a href=https://helpdesk.software-esempio.example/businessfilev9/manuale/index.html>Guida</a>";

            // Only an exactly empty string hides the expiry label; any other value is shown after
            // a localized prefix.
            if (datiLicenzaExt.DataScadenza == "")
            {
                lbDatScad.Visible = false;
            }
            else
            {
                lbDatScad.Visible = true;
                lbDatScad.Text = GetMsg("2E9BB71E-7556-4B8E-A7FF-C66CE43E0685") + datiLicenzaExt.DataScadenza;
            }
        }
    }
}
