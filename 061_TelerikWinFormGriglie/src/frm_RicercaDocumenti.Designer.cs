using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using System.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaDocumenti : VELTADEX_RadForm
    {
        #region Initializes

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                radMenu1.BeginInit();
                btnInsFascicolo.Image = ClsUtilityTelerik.GetResourceIcon("icon_fascicola");
                btnInsLotto.Image = ClsUtilityTelerik.GetResourceIcon("icon_associa_lotto");
                btnApriRicerche.Image = ClsUtilityTelerik.GetResourceIcon("icon_ricerche_create");
                radMenu1.EndInit();

                menuListView.BeginInit();

                btnIconViewMenu.Image = ClsUtilityTelerik.GetResourceIcon("icon_griglia");
                btnDetailsViewMenu.Image = ClsUtilityTelerik.GetResourceIcon("icon_lista");
                btnListViewMenu.Image = ClsUtilityTelerik.GetResourceIcon("icon_strumenti");

                menuListView.EndInit();

                #region Traduzioni

                this.Text = GetMsg("2C28DBE4-C97B-4675-A487-EEF073B69DEB");
                btnApriRicerche.Text = GetMsg("8D094F08-8B44-4F01-8EC0-9E3474C072C3");
                btnInsFascicolo.Text = GetMsg("67D1FA8D-913C-4B02-9E04-6063E013B63F");
                btnInsLotto.Text = GetMsg("00E5234D-447B-4CEA-AAD1-7F0D89FC437F");

                lblRicercaEstesa.Text = GetMsg("D5310055-39D3-4F83-982D-272B2962F0F1");
                lblTitolo.Text = GetMsg("427B044F-0B1F-4D33-A558-EEE8655A2149");
                radLabelCategorie.Text = GetMsg("65226486-E566-4CAE-A2A9-7A7DC4145E4A");
                radPageAttributiDocumento.Text = GetMsg("D2F29505-099E-4C23-B287-A97E429D4834");
                radPageFiltriExtra.Text = GetMsg("50AE40ED-CD30-4392-B94E-B37D410A3630");
                twRicercaCategoria.Text = GetMsg("53B4373B-758E-4AB7-BB2B-23F87FFAF161");
                twRicercaEstesa.Text = GetMsg("18F79FB2-8252-4C02-B2CA-21F544C01164");
                twRicercaTestuale.Text = GetMsg("DB067DA9-6B4B-4F30-9175-A1CE7BE4F677");

                txtCercaTesto.NullText = GetMsg("9D192E27-B67D-46ED-833D-ED300557CE51");
                cmbCategoriaFiltro.NullText = GetMsg("9D192E27-B67D-46ED-833D-ED300557CE51");

                btnApriVisualizzatore.Text = GetMsg("71CB1B34-7444-4F4B-B5DB-5EC531602EE3");

                btnCerca.Text = GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");
                btnAnnullaFiltri.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                btnFiltriAnnullaFiltro.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                btnFiltriApplicaFiltro.Text = GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");

                btnRicercaEstsesaCerca.Text = GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");

                btnIconViewMenu.ToolTipText = GetMsg("67831BAE-B16C-4E9D-A924-B4F0B7509324");
                btnDetailsViewMenu.ToolTipText = GetMsg("76582D2C-0830-4D40-89F0-091EF53133E4");
                btnListViewMenu.ToolTipText = GetMsg("693769D2-D080-4EA0-951F-1DDD9C73299F");

                lblOrdinaMenu.Text = GetMsg("7DB4D587-9BA3-4B39-AF84-33B7B0DC38E6");
                lblRaggruppaMenu.Text = GetMsg("7E7F8E24-CC3E-4ACB-86F0-258D5B82F4A4");

                btnSelezionaTutti.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");
                btnDeselezionaTutti.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");

                lblRecordTrovati.Text = GetMsg("C435F417-AC3B-4970-8582-EE2BDC3C714B");
                lblRecordVisualizzati.Text = GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                btnEliminaRiga.ButtonElement.ToolTipText = GetMsg("B5E4F655-938C-4305-8357-1D98E00AB376");

                chkVisualizzaScaduti.Text = GetMsg("183B2E80-BB37-4FD5-896E-AC4D0C817FC0");
                chkFiltraFileFirmati.Text = GetMsg("C99F3605-3C23-4711-B9D8-0360A44BEDEE");
                chkFileNonFirmati.Text = GetMsg("81F15D81-C647-4F4A-94F8-1118761A9F0D");
                chkVisualizzaNoInLotto.Text = GetMsg("228ED79D-1A0F-4E94-A3AD-D31C422DBD82");
                chkVisualizzaVersioni.Text = GetMsg("9BCFD31B-EA77-4952-959E-789D7AB01820");

                ckScaduti.Text = GetMsg("183B2E80-BB37-4FD5-896E-AC4D0C817FC0");
                radCheckBox1.Text = GetMsg("9BCFD31B-EA77-4952-959E-789D7AB01820");
                ckFirmati.Text = GetMsg("C99F3605-3C23-4711-B9D8-0360A44BEDEE");
                ckNonFirmati.Text = GetMsg("81F15D81-C647-4F4A-94F8-1118761A9F0D");
                radLabel5.Text = GetMsg("0BF4D4DF-6978-439E-B2B4-F55BAAE9BEE8");
                radLabel4.Text = GetMsg("BFF52C84-0524-4A60-9131-0A161C75E1AD");
                radLabel6.Text = GetMsg("0BF4D4DF-6978-439E-B2B4-F55BAAE9BEE8");

                lblMetadato.Text = GetMsg("5DADA12D-0057-432E-B4CC-9E57C457F663");
                btnNuovaRicerca.Text = GetMsg("C18A9B34-64ED-4B26-8AF6-9920F23194C8");
                btnElaboraRicerca.Text = GetMsg("E26EE5ED-DAFF-437F-A5AE-14596EC5F9CC");
                btnAggiornaAttributi.Text = GetMsg("779519C7-4708-48DA-B4AA-86A5A2C16D1E");
                btnAggiornaAttributiFEXml.Text = GetMsg("53FE520F-C2D4-4BA0-9D5B-5E68841953C2");
                #endregion

                this.rlwRicercaRet.AllowEdit = false;
                this.rlwRicercaRet.AllowRemove = false;
                this.rlwRicercaRet.AllowDrop = false;

                this.grdRisulati.AllowDeleteRow = false;
                this.grdRisulati.AllowAddNewRow = false;
                this.grdRisulati.AllowDrop = false;

                rlwRicercaRet.MultiSelect = true;
                rlwRicercaRet.ShowCheckBoxes = true;
                rlwRicercaRet.Items.Clear();

                twRicercaTestuale.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
                twRicercaCategoria.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
                twRicercaEstesa.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;

                btnApriRicerche.Enabled = true;
                txtTop.Text = "0";
                if (ClsParametri.GetTopGriglia().HasValue)
                {
                    string sTop = ClsParametri.GetTopGriglia().Value.ToString();
                    txtTop.Text = sTop;
                }

                InizializzaLayoutGrigliePers = true;

                this.grdRisultatiRicercaEstesa.AutoGenerateColumns = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion Initializes


         List<Documento> GetDocumentiSelezionati()
        {
            List<Documento> ltRet = new List<Documento>();

            if (rlwRicercaRet.Visible)
            {
                foreach (var item in rlwRicercaRet.Items)
                {
                    if (item.CheckState ==Telerik.WinControls.Enumerations.ToggleState.On)
                    {
                      var dr = (DataRow)((DataRowView)item.DataBoundItem).Row;
                        GetInfoDocSel(ltRet, dr);
                       
                    }
                }
            }

            if (grdRisulati.Visible )
            {
                this.grdRisulati.EndEdit();
                foreach (var riga in grdRisulati.Rows)
                {
                    if (riga.Cells["IsSel"].Value != null && riga.Cells["IsSel"].Value !=DBNull.Value && Convert.ToBoolean(riga.Cells["IsSel"].Value))
                    {
                        DataRow dr = (DataRow)((DataRowView)riga.DataBoundItem).Row;
                        GetInfoDocSel(ltRet, dr);
                    }
                }
            }

            return ltRet;
        }

        private static void GetInfoDocSel(List<Documento> ltRet, DataRow dr)
        {
            Documento docSel = new Documento();
            int i = 0;
            if (int.TryParse(dr["CodiceSchedaCategoria"].ToString(), out i))
            {
                docSel.idCategoria = i;
                if (int.TryParse(dr["IdCampo"].ToString(), out i))
                {
                    docSel.idDocumento = i;

                    ltRet.Add(docSel);
                }
            }
        }

        private bool LoadComboCategoria()
        {
            try
            {
                CategorieVisibili = ClsCategoria.ControllaCategorie(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false));
                TestaCategoria tc = new TestaCategoria();
                tc.Codice = -1;
                tc.Descrizione = "";

                if (CategorieVisibili != null)
                {
                    CategorieVisibili.Insert(0, tc);
                }

                cmbCatagorie.DisplayMember = "Descrizione";
                cmbCatagorie.ValueMember = "Codice";
                cmbCatagorie.DataSource = CategorieVisibili;
                cmbCatagorie.SelectedIndex = 0;

                CategorieVisibiliFiltri = ClsCategoria.ControllaCategorie(ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false));
                TestaCategoria tcb = new TestaCategoria();
                tcb.Codice = -1;
                tcb.Descrizione = "";
                if (CategorieVisibiliFiltri != null)
                {
                    CategorieVisibiliFiltri.Insert(0, tcb);
                }

                this.cmbCategoriaFiltro.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.CmbCategoriaFiltro_SelectedIndexChanged); 
                this.cmbCategoriaFiltro.DataSource = CategorieVisibiliFiltri;
                this.cmbCategoriaFiltro.DisplayMember = "Descrizione";
                this.cmbCategoriaFiltro.ValueMember = "Codice";
                this.cmbCategoriaFiltro.BindingContext = this.BindingContext;
                this.cmbCategoriaFiltro.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.CmbCategoriaFiltro_SelectedIndexChanged); 

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadComboCategoria");
                return false;
            }
        }

        private bool GetFiltroBase(List<ClsFiltroGenerico> lstFiltri)
        {
            ClsFiltroGenerico lstFiltro = new ClsFiltroGenerico();
            lstFiltro.NomeFiltro = "CodiceDitta";
            lstFiltro.Operatore = "=";
            lstFiltro.Valore = ClsFramework.CodiceDitta;
            lstFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
            lstFiltri.Add(lstFiltro);


            if (!chkVisualizzaVersioni.Checked)
            {
                ClsFiltroGenerico lstFiltro1 = new ClsFiltroGenerico();
                lstFiltro1.NomeFiltro = "Ultima Revisione";
                lstFiltro1.Tipo = Tipo.GetTipoGenericByLettera("A");
                lstFiltro1.Operatore = "=";
                lstFiltro1.Valore = "S";
                lstFiltri.Add(lstFiltro1);
            }

            if (chkFiltraFileFirmati.Checked)
            {
                ClsFiltroGenerico lstFiltro1 = new ClsFiltroGenerico();
                lstFiltro1.NomeFiltro = "FirmaDigitale";
                lstFiltro1.Tipo = Tipo.GetTipoGenericByLettera("A");
                lstFiltro1.Operatore = "=";
                lstFiltro1.Valore = "S";
                lstFiltri.Add(lstFiltro1);
            }

            if (chkFileNonFirmati.Checked)
            {
                ClsFiltroGenerico lstFiltro1 = new ClsFiltroGenerico();
                lstFiltro1.NomeFiltro = "FirmaDigitale";
                lstFiltro1.Tipo = Tipo.GetTipoGenericByLettera("A");
                lstFiltro1.Operatore = "=";
                lstFiltro1.Valore = "N";
                lstFiltri.Add(lstFiltro1);
            }

            if (chkVisualizzaNoInLotto.Checked)
            {
                ClsFiltroGenerico lstFiltro1 = new ClsFiltroGenerico();
                lstFiltro1.NomeFiltro = "ASLotti.Ricerca";
                lstFiltro1.Tipo = Tipo.GetTipoGenericByLettera("A");
                lstFiltro1.Operatore = "=";
                lstFiltro1.Valore = "";
                lstFiltri.Add(lstFiltro1);
            }
            return true;
        }

        private void FiltroCategoria()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (cmbCategoriaFiltro.SelectedValue == null)
                {
                    return;
                }
                
                int iCodCat;
                if (!int.TryParse(cmbCategoriaFiltro.SelectedValue.ToString(), out iCodCat))
                {
                    return;
                }
                if (iCodCat == 0 || iCodCat == -1)
                {
                    return;
                }

                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                GetFiltroBase(lstFiltri);

                List<ClsFiltroGenerico> lstFiltro = uC_Filtro.FiltriImpostati;
                foreach (ClsFiltroGenerico filBase in lstFiltri)
                {
                    lstFiltro.Add(filBase);
                }


                if (!uC_Filtro.ElencoCampi.Contains("IdCampo"))
                    uC_Filtro.ElencoCampi.Insert(0, "IdCampo");

                ClsCategoria cBase = new ClsCategoria(this);
                cBase.ValorizzaClasseCategoriaByCodice(iCodCat);

                if (this.chkVisualizzaScaduti.Checked && cBase.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                {
                    DateTime dataMax = DateTime.Today.AddMonths(-cBase.TestataCAT.NumeroMesiValiditaDocumenti);

                    ClsFiltroGenerico lstFiltro1 = new ClsFiltroGenerico();
                    lstFiltro1.NomeFiltro = "DataCreazione";
                    lstFiltro1.Tipo = Tipo.GetTipoGenericByLettera("D");
                    lstFiltro1.Operatore = "<=";
                    lstFiltro1.Valore = dataMax.ToShortDateString();
                    lstFiltro.Add(lstFiltro1);

                }
                string sCampiVisibili = string.Join(",", uC_Filtro.ElencoCampi.ToArray());

                int iTop = 0;
                int.TryParse(txtTop.Text, out iTop);

                if (sCampiVisibili.Length > 0)
                {
                    sCampiVisibili = sCampiVisibili + ",[PathFile]";
                }

                List<string> al = new List<string>();
                al.Add("DataUltimaModifica");
                _ultimaRicercaAttiva = new Ricerca(Ricerca.TipoRicerca.FiltroCategoria, iCodCat, false, iTop, lstFiltro, " AND ", al.ToArray(), sCampiVisibili);

                
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FiltroCategoria");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void AggiornaRicerca()
        {
            try
            {
                if (isListView)
                {
                    rlwRicercaRet.Visible = true;
                    grdRisulati.Visible = false;
       
                    rlwRicercaRet.DataSource = null;

                }
                else
                {
                    rlwRicercaRet.Visible = false;
                    grdRisulati.Visible = false;

                    grdRisulati.DataSource = null;
                }

                if (_ultimaRicercaAttiva == null)
                {
                    return;
                }

                this.cmbOrdinamentoListView.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOrdinamentoListView_SelectedIndexChanged); 
                this.cmbRaggruppaListView.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbRaggruppaListView_SelectedIndexChanged); 

                //valorizzo il top della ricerca
                int iTop = 0;
                if (int.TryParse(txtTop.Text, out iTop))
                {
                    _ultimaRicercaAttiva.iTop = iTop;
                }

                DataTable dt = null;
                string sError = "";
                if (_ultimaRicercaAttiva.tipoRicerca == Ricerca.TipoRicerca.FiltroTestuale)
                {
                    //ricerca testuale
                    this.Text = GetMsg("2C28DBE4-C97B-4675-A487-EEF073B69DEB") + " : " + GetMsg("427B044F-0B1F-4D33-A558-EEE8655A2149").ToLower();

                    if (_ultimaRicercaAttiva.testoRicerca.Length < 1 && cmbCatagorie.SelectedIndex ==0)
                    {
                        this.txtCercaTesto.Focus();
                        return;
                    }

                    if (!ClsDocumento.GetDocumentiRicercaLike(_ultimaRicercaAttiva.testoRicerca, _ultimaRicercaAttiva.codiceCategoria, _ultimaRicercaAttiva.iTop, false, ref dt, ref sError))
                    {
                        ClsException.GestException(sError, enumErrorType.ERRORE, "AggiornaRicerca");
                        return;
                    }

                    if (dt != null && dt.Rows.Count > 0)
                    {
                        if (_ultimaRicercaAttiva.iTop == 0 || dt.Rows.Count < _ultimaRicercaAttiva.iTop)
                        {
                            _ultimaRicercaAttiva.numElementiTrovati = dt.Rows.Count;
                        }
                        else
                        {
                            DataTable dtTotale = new DataTable();
                            if (!ClsDocumento.GetDocumentiRicercaLike(_ultimaRicercaAttiva.testoRicerca, _ultimaRicercaAttiva.codiceCategoria, _ultimaRicercaAttiva.iTop, true, ref dtTotale, ref sError))
                            {
                                _ultimaRicercaAttiva.numElementiTrovati = dt.Rows.Count;
                            }
                            else
                            {
                                _ultimaRicercaAttiva.numElementiTrovati = 0;
                                if (dtTotale != null)
                                {
                                    foreach (DataRow dr in dtTotale.Rows)
                                    {
                                        _ultimaRicercaAttiva.numElementiTrovati = _ultimaRicercaAttiva.numElementiTrovati + (int)dr[0];
                                    }
                                }
                            }
                            
                        }

                    }
                    else
                    {
                        _ultimaRicercaAttiva.numElementiTrovati = 0;
                    }
                }

                if (_ultimaRicercaAttiva.tipoRicerca == Ricerca.TipoRicerca.FiltroCategoria)
                {
                    ////ricerca per filtro
                    this.Text = GetMsg("2C28DBE4-C97B-4675-A487-EEF073B69DEB") + " : " + GetMsg("65226486-E566-4CAE-A2A9-7A7DC4145E4A").ToLower();

                    ClsCategoria cBase = new ClsCategoria(this);
                    cBase.ValorizzaClasseCategoriaByCodice(_ultimaRicercaAttiva.codiceCategoria);

                    dt = cBase.GetRecordCategoria(_ultimaRicercaAttiva.bIsPaginato, _ultimaRicercaAttiva.iTop, _ultimaRicercaAttiva.lstFiltro, _ultimaRicercaAttiva.filtroAndOr, _ultimaRicercaAttiva.ordinamento, _ultimaRicercaAttiva.campiVisibili);

                    if (dt != null &&  dt.Rows.Count > 0)
                    {
                        if (_ultimaRicercaAttiva.iTop == 0 || dt.Rows.Count < _ultimaRicercaAttiva.iTop)
                        {
                            _ultimaRicercaAttiva.numElementiTrovati = dt.Rows.Count;
                        }
                        else
                        {
                            DataTable dtTotale = new DataTable();
                            dtTotale = cBase.GetRecordCategoria(_ultimaRicercaAttiva.bIsPaginato, _ultimaRicercaAttiva.iTop, _ultimaRicercaAttiva.lstFiltro, _ultimaRicercaAttiva.filtroAndOr, _ultimaRicercaAttiva.ordinamento, _ultimaRicercaAttiva.campiVisibili, true);
                            _ultimaRicercaAttiva.numElementiTrovati = 0;
                            if (dtTotale != null && dtTotale.Rows.Count>0)
                            {
                                _ultimaRicercaAttiva.numElementiTrovati = (int)dtTotale.Rows[0][0];
                            }
                        }

                    }
                    else
                    {
                        _ultimaRicercaAttiva.numElementiTrovati = 0;
                    }

                    if (dt != null && dt.Columns != null && !dt.Columns.Contains("CodiceSchedaCategoria"))
                    {
                        DataColumn col = new DataColumn("CodiceSchedaCategoria", Type.GetType("System.Int64")); //per come è fatta la classe base questo campo sarà sempre vuoto nel datatable restituito mi rendo univoco il risultato aggiungendolo
                        col.DefaultValue = _ultimaRicercaAttiva.codiceCategoria;
                        dt.Columns.Add(col);
                    }
                }

                if (_ultimaRicercaAttiva.tipoRicerca == Ricerca.TipoRicerca.FiltroEsteso)
                {
                    ////ricerca per filtro esteso 
                    this.Text = GetMsg("2C28DBE4-C97B-4675-A487-EEF073B69DEB") + " : " + GetMsg("D5310055-39D3-4F83-982D-272B2962F0F1").ToLower();

                    List<ClsRicercaRisultati> _ricercaRisultati = _ultimaRicercaAttiva.ricercaEsesaTestata.EseguiRicerca(false, _ultimaRicercaAttiva.codiceCategoria, _ultimaRicercaAttiva.iTop, true);

                    if (_ricercaRisultati != null && _ricercaRisultati.Count>0)
                    {
                        dt = _ricercaRisultati[0].dtCategoria;
                        if (!dt.Columns.Contains("CodiceSchedaCategoria"))
                        {
                            DataColumn col = new DataColumn("CodiceSchedaCategoria", Type.GetType("System.Int64")); //per come è fatta la classe base questo campo sarà sempr vuoto nel datatable restituito mi rendo univoco il risultato aggiungendolo
                            col.DefaultValue = _ultimaRicercaAttiva.codiceCategoria;
                            dt.Columns.Add(col);
                        }
                    }
                }

                docAppoggio = null;




                if (_ultimaRicercaAttiva.codiceCategoria > 0)
                {
                    docAppoggio = ClsDocumento.GetDocumentoById(_ultimaRicercaAttiva.codiceCategoria, 0);
                }

                txtNumeroFiltrati.Text = _ultimaRicercaAttiva.numElementiTrovati.ToString();

                if (isListThumbnailPreview)
                {
                    ClsGestoreFiles.LeggiThumbnail(dt, isListThumbnailPreview);
                }


                if (dt != null && dt.Columns.Count > 0 && dt.Columns.Contains("File Collegato"))
                {
                    dt.Columns.Remove("File Collegato");
                }

                if (isListView)
                {
                if (dt != null)
                {
                    rlwRicercaRet.DataMember = dt.TableName;

                    rlwRicercaRet.ValueMember = CATEGORIA_KEY;
                    rlwRicercaRet.DisplayMember = CATEGORIA_KEY;
                }
                    
                    rlwRicercaRet.DataSource = dt;

                }
                else
                {
                    this.grdRisulati.AutoGenerateColumns = true;

                    if (dt != null)
                    {
                        grdRisulati.DataMember = dt.TableName;
                    }
                       
                    grdRisulati.DataSource = dt;

                grdRisulati.MasterTemplate.BestFitColumns();
                    grdRisulati.Visible = true;
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaRicerca");
            }
            
        }

        private bool FiltroTesto()
        {
            try
            {

                int categoriaSelected = -1;


                if (cmbCatagorie.SelectedValue != null && cmbCatagorie.SelectedIndex!=-1)
                    categoriaSelected = (int)cmbCatagorie.SelectedValue;

                int iTop = 0;
                int.TryParse(this.txtTop.Text, out iTop);

                _ultimaRicercaAttiva = new Ricerca(Ricerca.TipoRicerca.FiltroTestuale, txtCercaTesto.Text, categoriaSelected, iTop);


                AggiornaRicerca();

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FiltroTesto");
            }
            return false;
        }

        


    }
}
