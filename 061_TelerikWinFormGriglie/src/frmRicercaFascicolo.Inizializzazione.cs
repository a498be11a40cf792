/*
 * Sets up the file search form: InitializeDesignComponent fills every caption from GetMsg and sets
 * up the filter fields, then registers the VintaSoft component and builds the extra header fields.
 * The filter fields come in four groups: seven text, seven integer, seven decimal and five date
 * fields. Each field has an operator selector and an input box. The Caric* loaders fill these
 * selectors with fixed operator values and translated display texts. The loaders read the Msg_
 * fields, so they show translated texts only after InitializeDesignComponent has set them. The
 * button handlers open or hide the filter panel, run the search, and on close leave Fascicoli
 * empty.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.Layouts;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;


using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls.UI.Docking;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaFascicolo : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {

        // >>>>   Inizializzazione  <<<<<

        public void InitializeDesignComponent()
        {

            // The wait cursor is set back in the finally block. That covers the normal end, a
            // caught exception and the early return after a failed VintaSoft registration.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //Traduzioni --------
                Text = GetMsg("9901F143-4781-4429-B51C-12168A87B13E");
                // Each caption is looked up through GetMsg by a fixed identifier string. The form
                // title just above is set the same way.
                btnVisualizzaFascicolo.Text = GetMsg("EAF0802E-7DAB-4493-9765-2EE88DFB3E6B");
                chkBloccato.Text = GetMsg("51FA47EC-C647-4CC8-B605-34057EDD0895");
                chkCompleto.Text = GetMsg("12B4665C-9A74-4C5C-AFDF-3B552578521D");
                lblFiltroDocumenti.Text = GetMsg("592429AB-7E5C-4D9C-BFDA-45183863D540");

                radLabel1.Text = GetMsg("C881B25B-3AF9-4DBB-AAAA-EE8EFD6D05E5");
                radLabel10.Text = GetMsg("61D6996D-8B90-4095-9564-D4F93BD3F1EA");
                radLabel2.Text = GetMsg("CC625E70-B2AC-49D1-8AA0-B7CD4DCFD6BA");
                lblRecordTrovati.Text = GetMsg("C435F417-AC3B-4970-8582-EE2BDC3C714B");
                lblRecordVisualizzati.Text = GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                lblRecordVisibili.Text = GetMsg("AE355DEE-9DC0-4E8E-89A8-ED315FFE99D8");

                radLabel6.Text = GetMsg("565B1B21-7773-4E40-900D-D024CF6845A4");
                radLabel7.Text = GetMsg("39B3DFD1-F35C-4D6E-8A9D-93E9A9C18720");
                radLabel8.Text = GetMsg("CB1B9DB8-3A98-4DC0-B87A-8ADF4CC36B3F");
                radLabel9.Text = GetMsg("9EB878AF-07B4-411D-A431-628BBEE2C20A");

                btnCerca.Text = GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");
                btnRipristinaFiltri.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");

                twFiltri.Text = GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF");

                // These texts are kept in fields, not only on controls, because the combo loaders
                // below use them as display texts for their items. Only the display text is
                // translated; each item's value stays a fixed literal.
                Msg_Tutti = GetMsg("3EB168E4-DCF0-4384-B19D-6AB6BA02F3C1");
                Msg_Contiene = GetMsg("E3E28706-F013-4F91-80C8-D2B072BDE8C1");
                Msg_NonContiene = GetMsg("B2BAE4E4-0663-47C2-A6AE-5F64E30064CE");
                Msg_Da = GetMsg("D1B92F3B-D508-4C37-A047-00CBE144E7C9");
                Msg_A = GetMsg("5777B220-FD94-47A0-9C9F-D8A534DE7288");
                Msg_FascAssoDoc = GetMsg("C1D1EA76-D0B9-4315-9652-DE9CFD1F7A01");
                Msg_FascNonAssoDoc = GetMsg("6258730E-D0DD-469D-B255-BD3D5AECD14C");
                //--------------------

                //Inizializzazione campi filtro ---
                //DataApertura
                ddlDataAperturaA.Text = Msg_A;

                //DataChiusura
                ddlDataChiusuraA.Text = Msg_A;

                //ALFA

                // rendo uguale la larghezza dei campi alfa, numeri....
                dropAlfa1.Name = "dropAlfa1";
                // Every filter control gets an explicit Name made of its group prefix plus an
                // index. Text, integer and decimal fields run from 1 to 7; date fields run from 1
                // to 5.
                dropAlfa2.Name = "dropAlfa2";
                dropAlfa3.Name = "dropAlfa3";
                dropAlfa4.Name = "dropAlfa4";
                dropAlfa5.Name = "dropAlfa5";
                dropAlfa6.Name = "dropAlfa6";
                dropAlfa7.Name = "dropAlfa7";

                // Selectors, mask boxes and date inputs all share iWidthFilter, so the columns of
                // the filter panel line up.
                dropAlfa1.Width = iWidthFilter;
                dropAlfa2.Width = iWidthFilter;
                dropAlfa3.Width = iWidthFilter;
                dropAlfa4.Width = iWidthFilter;
                dropAlfa5.Width = iWidthFilter;
                dropAlfa6.Width = iWidthFilter;
                dropAlfa7.Width = iWidthFilter;

                textAlfa1.Name = "textAlfa1";
                textAlfa2.Name = "textAlfa2";
                textAlfa3.Name = "textAlfa3";
                textAlfa4.Name = "textAlfa4";
                textAlfa5.Name = "textAlfa5";
                textAlfa6.Name = "textAlfa6";
                textAlfa7.Name = "textAlfa7";

                // The free-text boxes are the only group sized with iWidthAlfa instead of
                // iWidthFilter.
                textAlfa1.Width = iWidthAlfa;
                textAlfa2.Width = iWidthAlfa;
                textAlfa3.Width = iWidthAlfa;
                textAlfa4.Width = iWidthAlfa;
                textAlfa5.Width = iWidthAlfa;
                textAlfa6.Width = iWidthAlfa;
                textAlfa7.Width = iWidthAlfa;

                // A caption equal to its bare placeholder becomes null, and any other text is
                // kept. For example, "Alfa1" returned for the first key ends as null, while any
                // other string is stored unchanged. The same rule repeats for all seven text
                // fields, each with its own placeholder.
                lblAlfa1 = GetMsg("98FD45F1-C2A8-4019-A92D-8A48F01FF9D8");
                if (lblAlfa1 == "Alfa1") lblAlfa1 = null;

                lblAlfa2 = GetMsg("506A4A88-2490-4DF8-8D71-4D60C31286E9");
                if (lblAlfa2 == "Alfa2") lblAlfa2 = null;

                lblAlfa3 = GetMsg("BCB4600E-2D8E-496C-846E-14081E770462");
                if (lblAlfa3 == "Alfa3") lblAlfa3 = null;

                lblAlfa4 = GetMsg("B8B2E280-E8B5-426E-8890-4D84E3D36FA9");
                if (lblAlfa4 == "Alfa4") lblAlfa4 = null;

                lblAlfa5 = GetMsg("DC9909F7-0B1B-4EBA-B1D1-77459A91DED2");
                if (lblAlfa5 == "Alfa5") lblAlfa5 = null;

                lblAlfa6 = GetMsg("8A5C61F8-C70C-4155-AB12-E39CA3553D8E");
                if (lblAlfa6 == "Alfa6") lblAlfa6 = null;

                lblAlfa7 = GetMsg("34A914EF-BB9A-4DF1-8879-9F87A1A59B64");
                if (lblAlfa7 == "Alfa7") lblAlfa7 = null;

                //NUMERO INTERO

                dropInt1.Name = "dropInt1";
                dropInt2.Name = "dropInt2";
                dropInt3.Name = "dropInt3";
                dropInt4.Name = "dropInt4";
                dropInt5.Name = "dropInt5";
                dropInt6.Name = "dropInt6";
                dropInt7.Name = "dropInt7";

                dropInt1.Width = iWidthFilter;
                dropInt2.Width = iWidthFilter;
                dropInt3.Width = iWidthFilter;
                dropInt4.Width = iWidthFilter;
                dropInt5.Width = iWidthFilter;
                dropInt6.Width = iWidthFilter;
                dropInt7.Width = iWidthFilter;

                // All seven integer selectors share one handler, which receives the specific
                // selector as sender. This lets one method serve every index.
                dropInt1.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt2.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt3.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt4.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt5.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt6.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);
                dropInt7.SelectedIndexChanged += new PositionChangedEventHandler(this.DropInt_SelectedIndexChanged);

                textmskInt1.Name = "textmskInt1";
                textmskInt2.Name = "textmskInt2";
                textmskInt3.Name = "textmskInt3";
                textmskInt4.Name = "textmskInt4";
                textmskInt5.Name = "textmskInt5";
                textmskInt6.Name = "textmskInt6";
                textmskInt7.Name = "textmskInt7";

                textmskInt1.Width = iWidthFilter;
                textmskInt2.Width = iWidthFilter;
                textmskInt3.Width = iWidthFilter;
                textmskInt4.Width = iWidthFilter;
                textmskInt5.Width = iWidthFilter;
                textmskInt6.Width = iWidthFilter;
                textmskInt7.Width = iWidthFilter;

                //intero
                textmskInt1.MaskType = MaskType.Numeric;
                // Numeric masks restrict the boxes to number input. The mask string set next
                // decides the format.
                textmskInt2.MaskType = MaskType.Numeric;
                textmskInt3.MaskType = MaskType.Numeric;
                textmskInt4.MaskType = MaskType.Numeric;
                textmskInt5.MaskType = MaskType.Numeric;
                textmskInt6.MaskType = MaskType.Numeric;
                textmskInt7.MaskType = MaskType.Numeric;

                // "D" is the .NET integer format, so these boxes take whole numbers only: 42 stays
                // 42, with no decimal part.
                textmskInt1.Mask = "D";
                textmskInt2.Mask = "D";
                textmskInt3.Mask = "D";
                textmskInt4.Mask = "D";
                textmskInt5.Mask = "D";
                textmskInt6.Mask = "D";
                textmskInt7.Mask = "D";

                // The integer boxes share Textmsk_Validating. Because this is a
                // CancelEventHandler, the handler can set Cancel to keep focus in a box whose
                // value it rejects.
                textmskInt1.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt2.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt3.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt4.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt5.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt6.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);
                textmskInt7.Validating += new System.ComponentModel.CancelEventHandler(this.Textmsk_Validating);

                // The placeholder rule here uses "Int1" to "Int7". A caption that comes back as
                // exactly that text is turned into null.
                lblmskInt1 = GetMsg("AD2EAB8E-0D1D-4C8B-8183-78D52357F1FE");
                if (lblmskInt1 == "Int1") lblmskInt1 = null;

                lblmskInt2 = GetMsg("4570AF38-BAE9-42C9-9DBB-B2CA89534EC2");
                if (lblmskInt2 == "Int2") lblmskInt2 = null;

                lblmskInt3 = GetMsg("615B25BE-1584-4A68-989E-38BF381040F7");
                if (lblmskInt3 == "Int3") lblmskInt3 = null;

                lblmskInt4 = GetMsg("44F9AE54-181D-438C-9516-4205ED0E5CF6");
                if (lblmskInt4 == "Int4") lblmskInt4 = null;

                lblmskInt5 = GetMsg("99AD0184-1806-42A5-A69A-113CE3581166");
                if (lblmskInt5 == "Int5") lblmskInt5 = null;

                lblmskInt6 = GetMsg("A4FE837E-1031-40B6-84A4-E4CADFFECCDA");
                if (lblmskInt6 == "Int6") lblmskInt6 = null;

                lblmskInt7 = GetMsg("D4971ACD-57CA-4D36-99B9-BCBBE16CA032");
                if (lblmskInt7 == "Int7") lblmskInt7 = null;

                //NUMERO DECIMALE

                dropDecimal1.Name = "dropDecimal1";
                dropDecimal2.Name = "dropDecimal2";
                dropDecimal3.Name = "dropDecimal3";
                dropDecimal4.Name = "dropDecimal4";
                dropDecimal5.Name = "dropDecimal5";
                dropDecimal6.Name = "dropDecimal6";
                dropDecimal7.Name = "dropDecimal7";

                dropDecimal1.Width = iWidthFilter;
                dropDecimal2.Width = iWidthFilter;
                dropDecimal3.Width = iWidthFilter;
                dropDecimal4.Width = iWidthFilter;
                dropDecimal5.Width = iWidthFilter;
                dropDecimal6.Width = iWidthFilter;
                dropDecimal7.Width = iWidthFilter;

                // The decimal selectors share DropDecimal_SelectedIndexChanged, which works the
                // same way as the integer group's shared handler.
                dropDecimal1.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal2.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal3.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal4.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal5.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal6.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);
                dropDecimal7.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDecimal_SelectedIndexChanged);

                textmskDecimal1.Name = "textmskDecimal1";
                textmskDecimal2.Name = "textmskDecimal2";
                textmskDecimal3.Name = "textmskDecimal3";
                textmskDecimal4.Name = "textmskDecimal4";
                textmskDecimal5.Name = "textmskDecimal5";
                textmskDecimal6.Name = "textmskDecimal6";
                textmskDecimal7.Name = "textmskDecimal7";

                textmskDecimal1.Width = iWidthFilter;
                textmskDecimal2.Width = iWidthFilter;
                textmskDecimal3.Width = iWidthFilter;
                textmskDecimal4.Width = iWidthFilter;
                textmskDecimal5.Width = iWidthFilter;
                textmskDecimal6.Width = iWidthFilter;
                textmskDecimal7.Width = iWidthFilter;

                //decimale
                textmskDecimal1.MaskType = MaskType.Numeric;
                textmskDecimal2.MaskType = MaskType.Numeric;
                textmskDecimal3.MaskType = MaskType.Numeric;
                textmskDecimal4.MaskType = MaskType.Numeric;
                textmskDecimal5.MaskType = MaskType.Numeric;
                textmskDecimal6.MaskType = MaskType.Numeric;
                textmskDecimal7.MaskType = MaskType.Numeric;

                // "f2" is the .NET fixed-point format with two decimals, so an input of 3.5 is
                // shown as 3.50.
                textmskDecimal1.Mask = "f2";
                textmskDecimal2.Mask = "f2";
                textmskDecimal3.Mask = "f2";
                textmskDecimal4.Mask = "f2";
                textmskDecimal5.Mask = "f2";
                textmskDecimal6.Mask = "f2";
                textmskDecimal7.Mask = "f2";

                // The decimal placeholders are "Float1" to "Float7". A caption matching its
                // placeholder becomes null.
                lblmskDecimal1 = GetMsg("F9873909-43EC-4CFA-AB3E-DC261E293F06");
                if (lblmskDecimal1 == "Float1") lblmskDecimal1 = null;

                lblmskDecimal2 = GetMsg("619F4531-BDB3-4646-AAB2-9F764BD01414");
                if (lblmskDecimal2 == "Float2") lblmskDecimal2 = null;

                lblmskDecimal3 = GetMsg("6F28139F-4BDC-4293-967C-D005CCE1C7A3");
                if (lblmskDecimal3 == "Float3") lblmskDecimal3 = null;

                lblmskDecimal4 = GetMsg("B683885C-F3FA-43A7-98E0-0345DFCC8072");
                if (lblmskDecimal4 == "Float4") lblmskDecimal4 = null;

                lblmskDecimal5 = GetMsg("9318A711-D69D-4CF8-A8E6-712BB11DD9DC");
                if (lblmskDecimal5 == "Float5") lblmskDecimal5 = null;

                lblmskDecimal6 = GetMsg("3661A46C-0E4C-4213-958B-A637AD8A2205");
                if (lblmskDecimal6 == "Float6") lblmskDecimal6 = null;

                lblmskDecimal7 = GetMsg("9BBF5059-C41A-4E48-BDC1-C35091BE43D5");
                if (lblmskDecimal7 == "Float7") lblmskDecimal7 = null;

                //DATETIME

                dropDateTime1.Name = "dropDateTime1";
                // The date group has five controls, not seven, so every date block below stops at
                // index 5.
                dropDateTime2.Name = "dropDateTime2";
                dropDateTime3.Name = "dropDateTime3";
                dropDateTime4.Name = "dropDateTime4";
                dropDateTime5.Name = "dropDateTime5";

                dropDateTime1.Width = iWidthFilter;
                dropDateTime2.Width = iWidthFilter;
                dropDateTime3.Width = iWidthFilter;
                dropDateTime4.Width = iWidthFilter;
                dropDateTime5.Width = iWidthFilter;

                // All five date selectors report to DropDateTime_SelectedIndexChanged.
                dropDateTime1.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDateTime_SelectedIndexChanged);
                dropDateTime2.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDateTime_SelectedIndexChanged);
                dropDateTime3.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDateTime_SelectedIndexChanged);
                dropDateTime4.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDateTime_SelectedIndexChanged);
                dropDateTime5.SelectedIndexChanged += new PositionChangedEventHandler(this.DropDateTime_SelectedIndexChanged);

                textDateTime1.Name = "textDateTime1";
                textDateTime2.Name = "textDateTime2";
                textDateTime3.Name = "textDateTime3";
                textDateTime4.Name = "textDateTime4";
                textDateTime5.Name = "textDateTime5";

                textDateTime1.Width = iWidthFilter;
                textDateTime2.Width = iWidthFilter;
                textDateTime3.Width = iWidthFilter;
                textDateTime4.Width = iWidthFilter;
                textDateTime5.Width = iWidthFilter;

                lblDateTime1 = GetMsg("13648386-CF4C-42B9-BCE0-GARDENIA0D722A128");
                if (lblDateTime1 == "DateTime1") lblDateTime1 = null;

                // The placeholder rule continues for the date captions: a returned "DateTime2"
                // becomes null, and any other text is kept.
                lblDateTime2 = GetMsg("B1F7D9C7-91E1-4216-AED4-59AB036EC2E4");
                if (lblDateTime2 == "DateTime2") lblDateTime2 = null;

                lblDateTime3 = GetMsg("DAD75A25-CAA8-49C2-A1FB-03ED441D35F0");
                if (lblDateTime3 == "DateTime3") lblDateTime3 = null;

                lblDateTime4 = GetMsg("05ECEA0A-CB68-4322-B661-40C25DECE0A2");
                if (lblDateTime4 == "DateTime4") lblDateTime4 = null;

                lblDateTime5 = GetMsg("4AE03661-B7B5-441F-97F6-382C5B97CACF");
                if (lblDateTime5 == "DateTime5") lblDateTime5 = null;

                //Regsitro vintasoft-------
                string sErr;

                // If registration fails, the error text from sErr is reported and the method
                // returns at once. CreateCampiAggiuntiviTestata is then not called and
                // InizializzaLayoutGrigliePers is not set, though finally still resets the cursor.
                if (!ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out sErr))
                {
                    ClsException.GestException(sErr, enumErrorType.ERRORE, "InitializeDesignComponent");
                    return;
                }

                // This runs only after registration has succeeded and after every caption field
                // above has been assigned.
                CreateCampiAggiuntiviTestata();

                // The flag is set last, so it turns true only when every earlier step finished
                // without an exception or an early return.
                InizializzaLayoutGrigliePers = true;
            }
            catch (Exception ex)
            {
                // Any exception is reported with its full ToString text under this method's name.
                // Steps after the failing line are skipped and the flag keeps its previous value.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region controlli e filtri

        //Carica combo ricerca  campi stringa
        private void CaricaCombo()
        {
            // The automatic-search flag is held false while the combos are cleared and refilled.
            // Its real value is read from the stored parameters only after every combo is loaded.
            paramRicercaAutomatica = false;

            // The five text filters get the same four operators, with "contiene" preselected.
            CaricaComboTesto(this.ddlFascicolo1);
            CaricaComboTesto(this.ddlNote);
            CaricaComboTesto(this.ddlRiferimento1);
            CaricaComboTesto(this.ddlRiferimento2);
            CaricaComboTesto(this.ddlRiferimento3);

            // The two date filters get the eight-item operator list, with the empty item
            // preselected.
            CaricaComboData(this.ddlDataApertura);
            CaricaComboData(this.ddlDataChiusura);

            CaricaFiltrodocumento();

            //Ripristino lo stato dell'applicativo
            ClsParametri oParams = ClsParametri.GetRecordParametri();

            // The flag is restored from the parameter record as the last step, after all items are
            // in place.
            paramRicercaAutomatica = oParams.RicercaAutomaticamenteFascicoli;
        }

        //Carica combo ricerca  tipo documento
        private void CaricaFiltrodocumento()
        {

            // The list is cleared first so that repeated calls replace the three items instead of
            // appending duplicates.
            this.ddlFiltroDocumento.Items.Clear();

            //Inizializzo con tutti
            RadListDataItem datitemTutti = new RadListDataItem(Msg_Tutti, "tutti");
            // Exactly one of the first two items ends up selected. With no docChiamante the
            // "tutti" item is chosen; otherwise the "DOC" item is.
            if (docChiamante == null)
            {
                datitemTutti.Selected = true;
            }
            this.ddlFiltroDocumento.Items.Add(datitemTutti);

            RadListDataItem datitemContiene = new RadListDataItem(Msg_FascAssoDoc, "DOC");
            if (docChiamante != null)
            {
                datitemContiene.Selected = true;
            }
            this.ddlFiltroDocumento.Items.Add(datitemContiene);

            // The "NODOC" item is added but never preselected.
            this.ddlFiltroDocumento.Items.Add(new RadListDataItem(Msg_FascNonAssoDoc, "NODOC"));
        }

        private void CaricaComboTesto(RadDropDownList ddl)
        {
            // Clearing first keeps the list at exactly four items on every call.
            ddl.Items.Clear();

            // The display text is translated while the value stays "contiene". Code that reads the
            // selected value therefore sees the same literal in every language.
            RadListDataItem datitemContiene = new RadListDataItem(Msg_Contiene, "contiene");
            datitemContiene.Selected = true;

            ddl.Items.Add(datitemContiene);
            ddl.Items.Add(new RadListDataItem(Msg_NonContiene, "non contiene"));
            // For "=" and "<>" the display text and the value are the same symbol.
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));


        }
        /// <summary>
        /// This fills eight items: an empty preselected entry, six comparison symbols and "da".
        /// "da" is the only item whose display text is translated, through Msg_Da.
        /// </summary>
        private void CaricaComboData(RadDropDownList ddl)
        {
            ddl.Items.Clear();

            RadListDataItem dataitem = new RadListDataItem("", "");
            dataitem.Selected = true;

            ddl.Items.Add(dataitem);

            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem(Msg_Da, "da"));


        }
        /// <summary>
        /// This builds the same eight values in the same order as CaricaComboData, so numeric and
        /// date selectors hold identical values and indexes.
        /// </summary>
        private void CaricaComboNumero(RadDropDownList ddl)
        {
            ddl.Items.Clear();

            RadListDataItem dataitem = new RadListDataItem("", "");
            dataitem.Selected = true;

            ddl.Items.Add(dataitem);

            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem(Msg_Da, "da"));

        }

        /// <summary>
        /// This loads a single item with value "a" and preselects it, so the combo always shows
        /// Msg_A.
        /// </summary>
        private void CaricaComboA(RadDropDownList ddl)
        {
            ddl.Items.Clear();

            RadListDataItem dataitem = new RadListDataItem(Msg_A, "a");
            dataitem.Selected = true;
            ddl.Items.Add(dataitem);

        }
        #endregion

        /// <summary>
        /// Show makes the filter window visible, setting DockState to Docked pins it open, and
        /// Select gives it focus. This runs inside the usual cursor and error-reporting pattern.
        /// </summary>
        private void btnApriFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //Filtri
                twFiltri.Show();
                twFiltri.DockState = DockState.Docked;
                twFiltri.Select();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnApriFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The order matters: the panel is auto-hidden, then the filters are reset, then the search
        /// runs again. The new results therefore reflect no filters.
        /// </summary>
        private void btnRimuoviFiltri_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                //Nascondi filtri
                twFiltri.DockState = DockState.AutoHide;

                //Elimino filtri
                ResetFiltri();

                //Viene rieseguita la ricerca
                this.Ricerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRimuoviFiltri_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Fascicoli is replaced with a new empty list before closing. Anything reading it after
        /// the form closes then finds no files instead of an earlier selection.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Fascicoli = new List<int>();
            this.Close();
        }

        /// <summary>
        /// The search runs under the wait cursor. Any exception is reported under this handler's
        /// name instead of reaching the caller, and the cursor is reset in finally.
        /// </summary>
        private void btnCerca_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Ricerca
                this.Ricerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCerca_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
