/*
 * Handles the security and save logic of the parameters form. ApplicaSicurezzaEstesa first clears
 * the shared security settings on ClsFramework. It then fills them again only when the box is
 * checked, the module is in the licence and the typed credentials pass the Impersonator check.
 * ValidaDati checks the signed-files folder, saves the parameter record and copies that folder
 * into the extended-archive parameters, or moves focus to the field it reports as wrong.
 * DirectoryHasPermission reads a folder's ACL for the current Windows user, and Dispose releases
 * the form's components.
 */
using System;
using System.Security.Permissions;
using System.Security.AccessControl;
using System.IO;
using System.Security.Principal;
using System.Data;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Frm_Parametri.
    /// </summary>
    public partial class Frm_Parametri : VELTADEX_RadForm
    {
        /// <summary>
        /// ApplicaSicurezzaEstesa.
        /// </summary>
        /// <returns>Bool.</returns>
        private bool ApplicaSicurezzaEstesa()
        {
            // The four shared values are cleared first, so an unchecked box or any failed check
            // below leaves security disabled with empty credentials.
            ClsFramework.SicurezzaAbilitata = false;
            ClsFramework.SicurezzaDominio = string.Empty;
            ClsFramework.SicurezzaPassword = string.Empty;
            ClsFramework.SicurezzaUtente = string.Empty;
            if (chkAbilitaSicurezza.Checked)
            {
                // Verifico Permessi
                var oSec = new ClsSecurity(this);
                // The licence is checked before any credentials are tried; without the module the
                // method warns and returns false, with the settings still cleared.
                if (!oSec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.SicurezzaEstesa, true))
                {
                    ClsException.GestException("Non è possibile attivare la Sicurezza estesa. Modulo non presente in licenza.", enumErrorType.ATTENZIONE, "ApplicaSicurezzaEstesa");
                    return false;
                }

                // The using block disposes the Impersonator as soon as its validity has been read.
                using (var i = new Impersonator(txtSicurezzaUtente.Text, txtSicurezzaDominio.Text, txtSicurezzaPassword.Text))
                {
                    if (i.bUtenteValido)
                    {
                        // The typed credentials are copied to the shared settings only on this
                        // path.
                        ClsFramework.SicurezzaAbilitata = true;
                        ClsFramework.SicurezzaDominio = txtSicurezzaDominio.Text;
                        ClsFramework.SicurezzaPassword = txtSicurezzaPassword.Text;
                        ClsFramework.SicurezzaUtente = txtSicurezzaUtente.Text;
                    }
                    else
                    {
                        ClsException.GestException("Sicurezza  Estesa: " + i.Error, enumErrorType.ATTENZIONE, "ApplicaSicurezzaEstesa");
                        // The checkbox and the parameter object are both turned off, so the form
                        // and the saved record agree that security is disabled.
                        chkAbilitaSicurezza.Checked = false;
                        param.SicurezzaAbilitata = false;
                        return false;
                    }
                }
            }

            // Reached when the box is unchecked or the credentials were valid.
            return true;
        }

        /// <summary>
        /// ValidaDati.
        /// </summary>
        private void ValidaDati()
        {
            string cmp = string.Empty;

            // An empty path skips the folder check. An invalid path warns and moves focus without
            // returning, so the save below is still attempted.
            if (!txtPathFirmati.Text.Equals(string.Empty) && !ClsGestoreFiles.EsistenzaCartella(txtPathFirmati.Text, true))
            {
                ClsException.GestException(enumErrore.CartellaNonValida, enumErrorType.ATTENZIONE, "Cartella file firmati", txtPathFirmati.Text);
                txtPathFirmati.Focus();
            }

            // On failure, cmp gets the name of the rejected field, which the else branch uses to
            // choose the control to focus.
            if (param.ValidaDati(ClsStrutture.enumOperazione.Update, oldCartellaBaseIndicizzati, txtMaxNumeroFileCartelle.Text, txtSogliaCompressione.Text, txtTopGriglia.Text, out cmp))
            {
                param.Update();
                ClsException.GestException(enumErrore.UpdateEseguita, enumErrorType.INFORMAZIONE);
                var paramASFD = new ClsASFDParametri(this);

                // Leggo configurazione ArchiviEstesi
                paramASFD = ClsASFDParametri.GetRecordParametri();
                // The extended-archive record is written only when one is found; its signed-files
                // folder takes the text box value.
                if (paramASFD != null)
                {
                    // Diversificare qui la cartella delle firme
                    paramASFD.senderPerGestore = null;
                    paramASFD.PathBaseFileFirmati = txtPathFirmati.Text;
                    paramASFD.Update(true);
                }
            }
            else
            {
                // The path boxes are Telerik controls, so focus goes through their hosted inner
                // text box. Both folder-related names select the same box.
                if (cmp.Equals("CartellaBaseFileIndicizzati")) ((RadHostItem)txtPathBaseFileSalvati.TextBoxElement.TextBoxItem).HostedControl.Select();
                if (cmp.Equals("PathBaseFileIndicizzati")) ((RadHostItem)txtPathBaseFileSalvati.TextBoxElement.TextBoxItem).HostedControl.Select();
                if (cmp.Equals("CartellaAggiornamenti")) ((RadHostItem)txtPathAggiornamenti.TextBoxElement.TextBoxItem).HostedControl.Select();
                if (cmp.Equals("MaxFileIndicizzatiSuCartella")) txtMaxNumeroFileCartelle.Focus();
                if (cmp.Equals("SogliaCompressione")) txtSogliaCompressione.Focus();
                if (cmp.Equals("TopGriglia")) txtTopGriglia.Focus();
            }
        }

        /// <summary>
        /// DirectoryHasPermission.
        /// </summary>
        /// <param name="DirectoryPath">DirectoryPath.</param>
        /// <param name="AccessRight">AccessRight.</param>
        /// <returns>Bool.</returns>
        public bool DirectoryHasPermission(string DirectoryPath, FileSystemRights AccessRight)
        {
            // A null or empty path returns false without reading any ACL.
            if (string.IsNullOrEmpty(DirectoryPath)) return false;

            // Any exception, such as a missing folder or an unreadable ACL, ends up returning
            // false.
            try
            {
                // Explicit and inherited rules are both read, with identities as SIDs so they can
                // be compared with the SIDs of the user's groups.
                AuthorizationRuleCollection acl = Directory.GetAccessControl(DirectoryPath).GetAccessRules(true, true, typeof(SecurityIdentifier));
                WindowsIdentity currentUser = WindowsIdentity.GetCurrent();
                foreach (FileSystemAccessRule rule in acl)
                {
                    if (currentUser.Groups.Contains(rule.IdentityReference))
                    {
                        // Every requested bit must be granted by the rule: asking for Read against
                        // a FullControl rule matches, while asking for Modify against a rule
                        // granting only Read does not.
                        if ((AccessRight & rule.FileSystemRights) == AccessRight)
                        {
                            if (rule.AccessControlType == AccessControlType.Allow)
                                return true;
                        }
                    }
                }
            }
            catch
            {
            }

            return false;
        }

        /// <summary>
        /// Dispose.
        /// </summary>
        /// <param name="disposing">Disposing.</param>
        protected override void Dispose(bool disposing)
        {
            // Managed components are disposed only on an explicit Dispose, not from the finalizer
            // path.
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }
    }
}
