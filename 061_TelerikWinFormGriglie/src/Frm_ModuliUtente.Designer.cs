using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ModuliUtente : VELTADEX_RadForm
    {
        #region Variabili

        private const string NomeClasse = "Frm_ModuliUtente";

        private OpenFileDialog openFileDialog1;

        ClsRecent rec = new ClsRecent();
        ClsSecurity sec;

        #endregion

        #region Metodi Form

        /// <summary>
        /// Costruttore
        /// </summary>
        public Frm_ModuliUtente()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
                sec = new ClsSecurity(this);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// ridisegna la maschera
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("2CADDF83-106B-4B16-B9DF-EFBEDC70EBEB"); //moduli utente
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.MODUU) == Utility.DialogResultBF.SI)
                {
                    List<ClsAnagModulo> ListaModuli = ClsSecurity.CaricaAnagraficaModuli();
                    Boolean updd = true;
                    Boolean updnt = true;
                    Boolean FQ_Archivio = true;
                    Boolean FQ_Protocollo = true;
                    Boolean FQ = false;
                    foreach (var modulo in ListaModuli)
                    {
                        Control[] cnt = this.ucModuliAttivi1.Controls.Find("txt" + modulo.IdModulo.ToString() + "_1", true);
                        if (cnt != null && cnt.Length > 0)
                        {
                            Control c = (RadTextBox)cnt[0];
                            Control[] cnt2 = this.ucModuliAttivi1.Controls.Find("chk" + modulo.IdModulo.ToString() + "_5", true);
                            RadCheckBox chk = new RadCheckBox();
                            if (cnt2 != null)
                                chk = (RadCheckBox)cnt2[0];

                            if (c.Visible && sec.GetIdFromNomeModulo(modulo.CodModulo) == Utility.ClsStrutture.enumModuli.ProtocolloInformatico && chk.Checked == false)
                                updd = false;
                            if (c.Visible && sec.GetIdFromNomeModulo(modulo.CodModulo) == Utility.ClsStrutture.enumModuli.GalraRioRecuperi && chk.Checked == false)
                                updnt = false;
                            if (c.Visible && sec.GetIdFromNomeModulo(modulo.CodModulo) == Utility.ClsStrutture.enumModuli.FirmaQualificataArchivio && chk.Checked == false)
                                FQ_Archivio = false;
                            if (c.Visible && sec.GetIdFromNomeModulo(modulo.CodModulo) == Utility.ClsStrutture.enumModuli.FirmaQualificataProtocollo && chk.Checked == false)
                                FQ_Protocollo = false;
                        }
                    }
                    FQ = FQ_Archivio || FQ_Protocollo;

                    if (!updd && !updnt && !FQ)
                    {
                        ClsSecurity mPassword = new ClsSecurity(null);
                        Utility.ClsException.GestException(Utility.enumErrore.MODUO, Utility.enumErrorType.ATTENZIONE, mPassword.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.ProtocolloInformatico),
                                                                                                                     mPassword.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.FirmaQualificataArchivio),
                                                                                                                     mPassword.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.FirmaQualificataProtocollo));
                        return;
                    }

                    if (updd && updnt)
                    {
                        ClsSecurity mPassword = new ClsSecurity(null);
                        Utility.ClsException.GestException(Utility.enumErrore.MODUO2, Utility.enumErrorType.ATTENZIONE, mPassword.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.GalraRioRecuperi),
                                                                                                                     mPassword.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.ProtocolloInformatico));
                        return;
                    }

                    if (FQ)
                    {
                        foreach (var modulo in ListaModuli)
                        {
                            Control[] cnt = this.ucModuliAttivi1.Controls.Find("txt" + modulo.IdModulo.ToString() + "_1", true);
                            if (cnt != null && cnt.Length > 0)
                            {
                                RadTextBox txt = (RadTextBox)cnt[0];
                                Control[] cnt2 = this.ucModuliAttivi1.Controls.Find("chk" + modulo.IdModulo.ToString() + "_5", true);
                                RadCheckBox chk = new RadCheckBox();
                                if (cnt2 != null)
                                    chk = (RadCheckBox)cnt2[0];

                                if (txt.Visible && chk.Checked == true)
                                {
                                    if (FQ_Archivio == true)
                                    {
                                        Utility.ClsStrutture.enumModuli lModuli = sec.GetIdFromNomeModulo(modulo.CodModulo);
                                        if (lModuli == Utility.ClsStrutture.enumModuli.FirmaDigitale || lModuli == Utility.ClsStrutture.enumModuli.FirmaQualificataProtocolloNODES)
                                        {
                                            Utility.ClsException.GestException(Utility.enumErrore.MODULO, Utility.enumErrorType.ATTENZIONE);
                                            return;
                                        }
                                    }

                                    if (FQ_Protocollo == true && sec.GetIdFromNomeModulo(modulo.CodModulo) == Utility.ClsStrutture.enumModuli.FirmaQualificataProtocolloNODES)
                                    {
                                        Utility.ClsException.GestException(Utility.enumErrore.MODULO, Utility.enumErrorType.ATTENZIONE);
                                        return;
                                    }
                                }
                            }
                        }
                    }

                    if (updd || updnt || FQ)
                    {
                        List<ClsAnagModulo> ListaModuliselezionati = new List<ClsAnagModulo>();
                        foreach (var modulo in ListaModuli)
                        {
                            Control[] cnt = this.ucModuliAttivi1.Controls.Find("txt" + modulo.IdModulo.ToString() + "_1", true);
                            if (cnt != null && cnt.Length > 0)
                            {
                                RadTextBox txt = (RadTextBox)cnt[0];
                                Control[] cnt2 = this.ucModuliAttivi1.Controls.Find("chk" + modulo.IdModulo.ToString() + "_5", true);
                                RadCheckBox chk = new RadCheckBox();
                                if (cnt2 != null)
                                    chk = (RadCheckBox)cnt2[0];

                                if (updd == true && txt.Visible && chk.Checked == true)
                                {
                                    Utility.ClsStrutture.enumModuli lModuli = sec.GetIdFromNomeModulo(modulo.CodModulo);
                                    if (lModuli != Utility.ClsStrutture.enumModuli.ProtocolloPec && lModuli != Utility.ClsStrutture.enumModuli.ProtocolloInformatico)
                                    {
                                        Utility.ClsException.GestException(Utility.enumErrore.MODUOPERPROTO, Utility.enumErrorType.ATTENZIONE);
                                        return;
                                    }
                                }

                                if (txt.Visible && chk.Checked == true && chk.Enabled)
                                    ListaModuliselezionati.Add(modulo);
                                //aggiungo solo i moduli spuntati e abilitati
                            }
                        }

                        ClsKEYModuliAttivati a = new ClsKEYModuliAttivati();
                        if (!a.AbilitaModuloSuUtenteAutenticato(ListaModuliselezionati))
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.ATTERR, Utility.enumErrorType.ERRORE);
                            return;
                        }

                        this.Close();
                    }
                }

            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            if (!sec.IsUtenteAbilitatoModulo(Utility.ClsStrutture.enumModuli.GalraRioRecuperi, false) &&
                !sec.IsUtenteAbilitatoModulo(Utility.ClsStrutture.enumModuli.ProtocolloInformatico, false))
            {
                Utility.ClsException.GestException(Utility.enumErrore.MODUOBB, Utility.enumErrorType.ERRORE,
                    sec.GetNomeModuloFromId(Utility.ClsStrutture.enumModuli.ProtocolloInformatico));
                Application.Exit();
            }
            this.Close();
        }
    }
}
