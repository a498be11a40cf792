/*
 * Builds a table of license modules at runtime inside the designer's group box, under its four
 * header labels. Each constructor initialises the designer controls and then, outside design mode,
 * creates the security helper and calls LoadModuli. LoadModuli reads the hide-enablement flag for
 * every row, so that flag must be set before the call. For each visible module, LoadModuli adds
 * one row of read-only text boxes and a checkbox, whose visibility depends on the flag, the
 * license and the module's PC-activation setting. A separate helper decrypts a string and parses
 * the result as a number, reporting failure through a bool and an error text.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class UC_ModuliAttivi : VELTADEX_UserControl
    {
        #region Fields
        /// <summary>
        /// Created in the constructor with this control. LoadModuli uses it for purchased user
        /// counts, enablement and license presence; it stays null in design mode.
        /// </summary>
        ClsSecurity sec;

        /// <summary>
        /// Defaults to true, so the parameterless constructor hides the enablement column and never
        /// queries per-module enablement.
        /// </summary>
        private bool _nascondiAbilitazioni = true;
        #endregion

        #region .ctor

        public UC_ModuliAttivi()
        {
            try
            {
                InitializeComponent();
                // In the designer the security helper and the module loading are skipped, so only
                // the header labels appear and sec stays null.
                if (!DesignMode)
                {
                    sec = new ClsSecurity(this);
                    LoadModuli();
                }
            }
            catch (Exception ex)
            {
                // The error is reported instead of rethrown, so the control is still created with
                // whatever rows were added before the failure.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        public UC_ModuliAttivi(bool nascondiAbilitazioni)
        {
            try
            {
                InitializeComponent();
                if (!DesignMode)
                {
                    sec = new ClsSecurity(this);
                    // Assigned before LoadModuli because every row built there reads it.
                    _nascondiAbilitazioni = nascondiAbilitazioni;
                    LoadModuli();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion

        // 23/10/2017 Metodo che carica le varie info relative all'anagrafica del modulo
        private void LoadModuli()
        {
            try
            {
                grpOpzioni.BeginInit();

                // 23/10/2017 Carica l'anagrafica dei moduli legata alla gestione licenze attuale (solo quelli attivabili)
                List<ClsAnagModulo> listModuli = ClsSecurity.CaricaAnagraficaModuli();
                // The first row starts below the header labels, which sit near y 21. Each visible
                // module moves y down by 30, so rows land at 50, 80, 110 and so on.
                int y = 50;     // Coordinate controlli ed inizializzazione Y
                // 23/10/2017 Cicla sulla lista moduli ed aggiunge i vari controlli (id modulo, descrizione, alla acquistato, abilitato)
                foreach (ClsAnagModulo mod in listModuli)
                {
                    // Hidden modules get no controls and do not advance y, so the visible rows
                    // stay contiguous.
                    if (mod.Visibile)
                    {
                        #region txtModulo
                        // Each control name is "txt" or "chk" plus the IdModulo text plus a column
                        // suffix from 1 to 5, which keeps names distinct per module and per
                        // column.
                        RadTextBox tmp = new RadTextBox() { Name = "txt" + mod.IdModulo.ToString() + "_" + 1, Text = mod.CodModulo, Location = new System.Drawing.Point(28, y), Width = 100 };
                        tmp.ReadOnly = true;
                        RadTextBox txtModulo = tmp;
                        #endregion

                        #region txtDescrizione
                        RadTextBox tmp2 = new RadTextBox() { Name = "txt" + mod.IdModulo.ToString() + "_" + 2, Text = mod.Descrizione, Width = 331, Location = new System.Drawing.Point(135, y) };
                        tmp2.ReadOnly = true;
                        RadTextBox txtDescrizione = tmp2;
                        #endregion

                        #region Num. Utenti Acquistati
                        string str = string.Empty;
                        // If the purchased-count lookup throws, only this cell is left empty and
                        // the rest of the row is still built.
                        try
                        {
                            str = sec.GetNumUtentiAcquistatiModulo(mod.CodModulo).ToString();
                        }
                        catch
                        {
                            str = string.Empty;
                        }

                        RadTextBox txtNumUtenti = new RadTextBox()
                        {
                            // 19/10/2017 Modulo ENTE da sempre come numero di utenti illimitato
                            Name = "txt" + mod.IdModulo.ToString() + "_" + 3,
                            Text = mod.IdModulo == Utility.ClsStrutture.enumModuli.MODENTE ? "0" : str,
                            Width = 34,
                            Location = new System.Drawing.Point(472, y),
                        };
                        txtNumUtenti.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
                        txtNumUtenti.ReadOnly = true;
                        #endregion

                        #region Num. Utenti (ABILITATO)
                        RadTextBox txtNumUtentiAbil = new RadTextBox()
                        {
                            Name = "txt" + mod.IdModulo.ToString() + "_" + 4,
                            Width = 34,
                            Location = new System.Drawing.Point(540, y),
                        };
                        txtNumUtentiAbil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
                        txtNumUtentiAbil.ReadOnly = true;
                        // This box starts hidden and is shown again only by the MODENTE branch of
                        // the PC-activation check further down.
                        txtNumUtentiAbil.Visible = false;
                        if (mod.IdModulo == Utility.ClsStrutture.enumModuli.MODENTE)
                        {
                            txtNumUtentiAbil.Text = "0";
                            txtNumUtentiAbil.Width = 34;
                            Visible = true;
                        }
                        #endregion

                        #region Check Abilitazione
                        RadCheckBox chkAbilita = new RadCheckBox()
                        {
                            Name = "chk" + mod.IdModulo.ToString() + "_" + 5,
                            Location = new System.Drawing.Point(640, y)
                        };
                        if (_nascondiAbilitazioni)
                        {
                            txtModulo.ReadOnly = true;
                            txtDescrizione.ReadOnly = true;
                            txtNumUtenti.ReadOnly = true;
                            txtNumUtentiAbil.Visible = false;
                            chkAbilita.Visible = false;
                            lblAbilitato.Visible = false;
                        }
                        else
                        {
                            // A module that is already enabled shows as checked and greyed out. A
                            // module that is not enabled shows as unchecked and editable.
                            bool enabled = sec.IsUtenteAbilitatoModuloB(sec.GetIdFromNomeModulo(mod.CodModulo), false);
                            if (enabled)
                            {
                                chkAbilita.Checked = true;
                                chkAbilita.Enabled = false;
                            }
                            else
                            {
                                chkAbilita.Checked = false;
                                chkAbilita.Enabled = true;
                            }
                            lblAbilitato.Visible = true;
                            chkAbilita.Visible = true;
                        }

                        // 20/10/2017 Modulo presente sulla licenza, modulo abilitato, ecc.
                        if (!sec.IsModuloPresenteSuLic(mod.IdModulo))
                        {
                            txtNumUtentiAbil.Visible = false;
                            chkAbilita.Visible = false;
                        }
                        // This runs after the license check. So for MODENTE with PC activation off
                        // and enablements shown, the count box reappears even when the module is
                        // not on the license.
                        if (!mod.AttivazionePc)
                        {
                            txtNumUtentiAbil.Visible = false;
                            chkAbilita.Visible = false;
                            if (mod.IdModulo == Utility.ClsStrutture.enumModuli.MODENTE && !_nascondiAbilitazioni) { txtNumUtentiAbil.Visible = true; }
                        }
                        #endregion

                        grpOpzioni.Controls.Add(txtModulo);
                        grpOpzioni.Controls.Add(txtDescrizione);
                        grpOpzioni.Controls.Add(txtNumUtenti);
                        grpOpzioni.Controls.Add(txtNumUtentiAbil);
                        grpOpzioni.Controls.Add(chkAbilita);
                        // Fixed 30-pixel row pitch, matched to the starting y of 50.
                        y = y + 30;
                    }
                }
                grpOpzioni.EndInit();
            }
            catch (Exception ex)
            {
                // Rows added before the exception stay in the group box.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LoadModuli");
            }
        }

        // 20/10/2017 Metodo per il decrypt del valore chiave ENCRYPTED_96_PATENTE (valore criptato che determina il numero totale di MB)
        private bool DecryptTotMega(string valoreCrypt, out double totMegabytes, out string errore)
        {
            // The out values are reset first, so every failure path leaves 0 and, unless set
            // later, an empty error text.
            errore = string.Empty;
            totMegabytes = 0;
            string strTot = string.Empty;
            double totMegaByte = 0;

            try
            {
                // If Decrypt returns false without throwing, control falls through to return false
                // with errore still empty.
                if (ClsCrypt.Decrypt(valoreCrypt, out strTot, false))
                {
                    // TryParse uses the current culture, so "1,5" gives 1.5 under an Italian
                    // culture but fails or reads differently elsewhere.
                    if (double.TryParse(strTot, out totMegaByte))
                    {
                        totMegabytes = totMegaByte;
                        return true;
                    }
                    else
                    {
                        // On a parse failure, the decrypted text itself is placed in the error
                        // message.
                        errore = "Errore DecryptTotMega(): " + strTot;
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception is turned into an error message, and the method then falls through
                // to return false.
                errore = "Errore DecryptTotMega(): " + ex.Message;
            }

            return false;
        }
    }
}
