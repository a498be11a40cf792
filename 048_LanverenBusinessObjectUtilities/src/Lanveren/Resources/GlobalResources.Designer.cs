namespace Lanveren.Resources {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class GlobalResources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;

        internal GlobalResources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Lanveren.BusinessObject.Utilities.GlobalResources", typeof(GlobalResources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        public static System.Drawing.Bitmap _282828_crea_ricerca
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_crea_ricerca", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_crea_ricerca_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_crea_ricerca_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_crea_ricerca_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_crea_ricerca_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_acquisisci_da_scanner
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_acquisisci_da_scanner", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_acquisisci_da_scanner_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_acquisisci_da_scanner_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_acquisisci_da_scanner_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_acquisisci_da_scanner_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna_attributi
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna_attributi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna_attributi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna_attributi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_aggiorna_attributi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_aggiorna_attributi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_annulla_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_annulla_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_annulla_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_annulla_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_annulla_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_annulla_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_apri_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_apri_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_apri_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_apri_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_apri_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_apri_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_archivia_documento
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_archivia_documento", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_archivia_documento_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_archivia_documento_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_archivia_documento_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_archivia_documento_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_arrow_open
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_arrow_open", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_associa_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_associa_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_associa_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_associa_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_associa_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_associa_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_avanti_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_avanti_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_avanti_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_avanti_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_avanti_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_avanti_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_base
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_base", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_base_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_base_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_base_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_base_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_custom
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_custom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_custom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_custom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_campi_custom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_campi_custom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cartella
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cartella", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cartella_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cartella_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cartella_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cartella_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_categorie
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_categorie", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_categorie_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_categorie_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_categorie_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_categorie_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cerca_documenti
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cerca_documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cerca_documenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cerca_documenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_cerca_documenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_cerca_documenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_tab
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_tab", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_tab_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_tab_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_chiudi_tab_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_chiudi_tab_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_collassa
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_collassa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_collassa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_collassa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_collassa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_collassa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_copia_testo_negli_appunti
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_copia_testo_negli_appunti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_copia_testo_negli_appunti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_copia_testo_negli_appunti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_copia_testo_negli_appunti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_copia_testo_negli_appunti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_crea_zip
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_crea_zip", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_crea_zip_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_crea_zip_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_crea_zip_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_crea_zip_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_firmato
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_firmato", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_firmato_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_firmato_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_firmato_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_firmato_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_generico
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_generico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_generico_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_generico_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_documento_generico_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_documento_generico_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_dropdown
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_dropdown", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_dropdown_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_dropdown_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_dropdown_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_dropdown_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_elimina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_elimina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_espandi
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_espandi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_espandi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_espandi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_espandi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_espandi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_esporta
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_esporta", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_esporta_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_esporta_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_esporta_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_esporta_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fascicola
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fascicola", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fascicola_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fascicola_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fascicola_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fascicola_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fattura_elettronica
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fattura_elettronica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fattura_elettronica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fattura_elettronica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_fattura_elettronica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_fattura_elettronica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtra_colonna
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtra_colonna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtra_colonna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtra_colonna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtra_colonna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtra_colonna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_gdpr
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_gdpr", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_gdpr_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_gdpr_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_gdpr_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_gdpr_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_griglia
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_griglia", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_griglia_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_griglia_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_griglia_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_griglia_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_guida
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_guida", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_guida_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_guida_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_guida_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_guida_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_home
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_home", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_home_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_home_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_home_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_home_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_indietro_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_indietro_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_indietro_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_indietro_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_indietro_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_indietro_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lista
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lista", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lista_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lista_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lista_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lista_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_aperto
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_aperto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_aperto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_aperto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_aperto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_aperto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_chiuso
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_chiuso", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_chiuso_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_chiuso_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_lucchetto_chiuso_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_lucchetto_chiuso_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_minimizza_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_minimizza_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_minimizza_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_minimizza_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_minimizza_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_minimizza_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_modifica
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_modifica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_modifica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_modifica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_modifica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_modifica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nome_file
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nome_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nome_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nome_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nome_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nome_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuova_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuova_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuova_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuova_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuova_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuova_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuovo
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuovo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuovo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuovo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_nuovo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_nuovo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_pacchetto_distribuzione
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_pacchetto_distribuzione", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_pacchetto_distribuzione_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_pacchetto_distribuzione_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_pacchetto_distribuzione_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_pacchetto_distribuzione_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_personalizza
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_personalizza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_personalizza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_personalizza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_personalizza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_personalizza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_protocollo
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_protocollo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_protocollo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_protocollo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_protocollo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_protocollo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ricerche_create
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ricerche_create", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ricerche_create_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ricerche_create_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ricerche_create_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ricerche_create_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_ripristina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_ripristina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_salva
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_salva", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_salva_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_salva_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_salva_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_salva_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_sblocca_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_sblocca_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_sblocca_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_sblocca_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_sblocca_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_sblocca_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_stampa
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_stampa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_stampa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_stampa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_stampa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_stampa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_strumenti
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_strumenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_strumenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_strumenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_strumenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_strumenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_a_schermo
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_a_schermo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_a_schermo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_a_schermo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_a_schermo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_a_schermo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_altezza
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_altezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_altezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_altezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_altezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_altezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_larghezza
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_larghezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_larghezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_larghezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_adatta_in_larghezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_adatta_in_larghezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_aggiungi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_aggiungi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_aggiungi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_aggiungi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_aggiungi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_aggiungi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_apri_con_programma_predefinito
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_apri_con_programma_predefinito", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_apri_con_programma_predefinito_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_apri_con_programma_predefinito_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_apri_con_programma_predefinito_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_apri_con_programma_predefinito_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_dimensioni_reali
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_dimensioni_reali", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_dimensioni_reali_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_dimensioni_reali_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_dimensioni_reali_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_dimensioni_reali_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_info_sul_file
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_info_sul_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_info_sul_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_info_sul_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_info_sul_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_info_sul_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_rimuovi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_rimuovi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_rimuovi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_rimuovi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_rimuovi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_rimuovi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_destra
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_destra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_destra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_destra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_destra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_destra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_sinistra
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_sinistra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_sinistra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_sinistra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_ruota_a_sinistra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_ruota_a_sinistra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_salta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_salta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_salta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_salta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_salta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_salta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina_corrente
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina_corrente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina_corrente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina_corrente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_sposta_la_pagina_corrente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_sposta_la_pagina_corrente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_pagina_precedente
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_pagina_precedente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_pagina_precedente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_pagina_precedente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_pagina_precedente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_pagina_precedente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prossima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prossima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prossima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prossima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_prossima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_prossima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_ultima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_ultima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_ultima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_ultima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_vai_a_ultima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_vai_a_ultima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom_out
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom_out_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom_out_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_toolbar_zoom_out_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_toolbar_zoom_out_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_primo
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_primo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_primo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_primo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_primo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_primo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_ultimo
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_ultimo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_ultimo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_ultimo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_vai_ultimo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_vai_ultimo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_verifica_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_verifica_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_verifica_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_verifica_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_verifica_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_verifica_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_warning
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_warning", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_warning_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_warning_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_warning_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_warning_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_workflow
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_workflow", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_workflow_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_workflow_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _282828_icon_workflow_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_282828_icon_workflow_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_crea_ricerca
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_crea_ricerca", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_crea_ricerca_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_crea_ricerca_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_crea_ricerca_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_crea_ricerca_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_account_background
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_account_background", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_acquisisci_da_scanner
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_acquisisci_da_scanner", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_acquisisci_da_scanner_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_acquisisci_da_scanner_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_acquisisci_da_scanner_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_acquisisci_da_scanner_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna_attributi
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna_attributi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna_attributi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna_attributi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_aggiorna_attributi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_aggiorna_attributi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_annulla_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_annulla_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_annulla_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_annulla_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_annulla_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_annulla_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_apri_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_apri_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_apri_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_apri_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_apri_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_apri_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_archivia_documento
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_archivia_documento", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_archivia_documento_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_archivia_documento_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_archivia_documento_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_archivia_documento_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_arrow_open
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_arrow_open", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_associa_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_associa_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_associa_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_associa_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_associa_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_associa_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_avanti_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_avanti_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_avanti_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_avanti_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_avanti_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_avanti_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_avviso_documenti
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_avviso_documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_avviso_documenti_alert
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_avviso_documenti_alert", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_base
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_base", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_base_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_base_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_base_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_base_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_custom
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_custom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_custom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_custom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_campi_custom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_campi_custom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cartella
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cartella", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cartella_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cartella_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cartella_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cartella_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_categorie
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_categorie", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_categorie_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_categorie_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_categorie_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_categorie_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cerca_documenti
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cerca_documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cerca_documenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cerca_documenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_cerca_documenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_cerca_documenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_tab
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_tab", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_tab_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_tab_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_chiudi_tab_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_chiudi_tab_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_collassa
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_collassa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_collassa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_collassa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_collassa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_collassa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_copia_testo_negli_appunti
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_copia_testo_negli_appunti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_copia_testo_negli_appunti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_copia_testo_negli_appunti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_copia_testo_negli_appunti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_copia_testo_negli_appunti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_crea_zip
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_crea_zip", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_crea_zip_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_crea_zip_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_crea_zip_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_crea_zip_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_firmato
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_firmato", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_firmato_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_firmato_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_firmato_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_firmato_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_generico
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_generico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_generico_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_generico_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_documento_generico_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_documento_generico_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_dropdown
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_dropdown", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_dropdown_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_dropdown_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_dropdown_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_dropdown_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_elimina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_elimina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_espandi
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_espandi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_espandi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_espandi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_espandi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_espandi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_esporta
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_esporta", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_esporta_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_esporta_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_esporta_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_esporta_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fascicola
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fascicola", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fascicola_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fascicola_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fascicola_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fascicola_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fattura_elettronica
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fattura_elettronica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fattura_elettronica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fattura_elettronica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_fattura_elettronica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_fattura_elettronica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtra_colonna
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtra_colonna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtra_colonna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtra_colonna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtra_colonna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtra_colonna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_gdpr
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_gdpr", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_gdpr_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_gdpr_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_gdpr_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_gdpr_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_griglia
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_griglia", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_griglia_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_griglia_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_griglia_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_griglia_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_guida
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_guida", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_guida_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_guida_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_guida_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_guida_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_home
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_home", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_home_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_home_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_home_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_home_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_indietro_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_indietro_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_indietro_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_indietro_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_indietro_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_indietro_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lista
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lista", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lista_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lista_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lista_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lista_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_aperto
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_aperto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_aperto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_aperto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_aperto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_aperto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_chiuso
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_chiuso", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_chiuso_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_chiuso_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_lucchetto_chiuso_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_lucchetto_chiuso_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_menu_separator
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_menu_separator", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_minimizza_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_minimizza_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_minimizza_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_minimizza_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_minimizza_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_minimizza_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_modifica
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_modifica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_modifica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_modifica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_modifica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_modifica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nome_file
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nome_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nome_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nome_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nome_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nome_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuova_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuova_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuova_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuova_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuova_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuova_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuovo
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuovo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuovo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuovo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_nuovo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_nuovo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_pacchetto_distribuzione
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_pacchetto_distribuzione", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_pacchetto_distribuzione_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_pacchetto_distribuzione_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_pacchetto_distribuzione_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_pacchetto_distribuzione_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_personalizza
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_personalizza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_personalizza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_personalizza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_personalizza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_personalizza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_protocollo
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_protocollo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_protocollo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_protocollo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_protocollo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_protocollo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ricerche_create
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ricerche_create", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ricerche_create_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ricerche_create_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ricerche_create_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ricerche_create_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_ripristina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_ripristina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_salva_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_salva_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_sblocca_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_sblocca_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_sblocca_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_sblocca_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_sblocca_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_sblocca_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_stampa
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_stampa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_stampa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_stampa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_stampa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_stampa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_strumenti
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_strumenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_strumenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_strumenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_strumenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_strumenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_a_schermo
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_a_schermo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_a_schermo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_a_schermo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_a_schermo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_a_schermo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_altezza
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_altezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_altezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_altezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_altezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_altezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_larghezza
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_larghezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_larghezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_larghezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_adatta_in_larghezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_adatta_in_larghezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_aggiungi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_aggiungi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_aggiungi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_aggiungi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_aggiungi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_aggiungi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_apri_con_programma_predefinito
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_apri_con_programma_predefinito", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_apri_con_programma_predefinito_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_apri_con_programma_predefinito_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_apri_con_programma_predefinito_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_apri_con_programma_predefinito_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_dimensioni_reali
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_dimensioni_reali", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_dimensioni_reali_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_dimensioni_reali_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_dimensioni_reali_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_dimensioni_reali_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_info_sul_file
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_info_sul_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_info_sul_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_info_sul_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_info_sul_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_info_sul_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_rimuovi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_rimuovi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_rimuovi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_rimuovi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_rimuovi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_rimuovi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_destra
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_destra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_destra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_destra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_destra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_destra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_sinistra
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_sinistra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_sinistra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_sinistra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_ruota_a_sinistra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_ruota_a_sinistra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_salta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_salta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_salta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_salta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_salta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_salta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_alto
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_alto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_alto1
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_alto1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_basso
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_basso", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_basso1
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_basso1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina_corrente
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina_corrente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina_corrente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina_corrente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_sposta_la_pagina_corrente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_sposta_la_pagina_corrente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_pagina_precedente
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_pagina_precedente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_pagina_precedente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_pagina_precedente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_pagina_precedente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_pagina_precedente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prossima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prossima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prossima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prossima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_prossima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_prossima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_ultima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_ultima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_ultima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_ultima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vai_a_ultima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vai_a_ultima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_vinta_office
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_vinta_office", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom_out
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom_out_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom_out_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_toolbar_zoom_out_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_toolbar_zoom_out_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_primo
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_primo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_primo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_primo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_primo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_primo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_ultimo
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_ultimo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_ultimo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_ultimo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_vai_ultimo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_vai_ultimo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_verifica_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_verifica_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_verifica_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_verifica_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_verifica_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_verifica_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_warning
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_warning", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_warning_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_warning_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_warning_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_warning_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_workflow
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_workflow", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_workflow_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_workflow_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap _777777_icon_workflow_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("_777777_icon_workflow_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap background_login
        {
            get
            {
                object obj = ResourceManager.GetObject("background_login", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap background_splashscreen
        {
            get
            {
                object obj = ResourceManager.GetObject("background_splashscreen", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Icon favicon
        {
            get
            {
                object obj = ResourceManager.GetObject("favicon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_account_background
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_account_background", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_acquisisci_da_scanner
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_acquisisci_da_scanner", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_acquisisci_da_scanner_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_acquisisci_da_scanner_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_acquisisci_da_scanner_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_acquisisci_da_scanner_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna_attributi
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna_attributi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna_attributi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna_attributi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_aggiorna_attributi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_aggiorna_attributi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_annulla_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_annulla_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_annulla_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_annulla_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_annulla_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_annulla_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_apri_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_apri_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_apri_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_apri_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_apri_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_apri_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_archivia_documento
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_archivia_documento", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_archivia_documento_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_archivia_documento_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_archivia_documento_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_archivia_documento_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_arrow_open
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_arrow_open", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_associa_lotto
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_associa_lotto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_associa_lotto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_associa_lotto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_associa_lotto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_associa_lotto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_avanti_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_avanti_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_avanti_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_avanti_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_avanti_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_avanti_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_avviso_documenti
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_avviso_documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_avviso_documenti_alert
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_avviso_documenti_alert", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_base
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_base", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_base_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_base_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_base_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_base_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_custom
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_custom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_custom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_custom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_campi_custom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_campi_custom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cartella
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cartella", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cartella_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cartella_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cartella_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cartella_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_categorie
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_categorie", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_categorie_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_categorie_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_categorie_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_categorie_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cerca_documenti
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cerca_documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cerca_documenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cerca_documenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_cerca_documenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_cerca_documenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_tab
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_tab", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_tab_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_tab_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_chiudi_tab_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_chiudi_tab_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_collassa
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_collassa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_collassa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_collassa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_collassa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_collassa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_copia_testo_negli_appunti
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_copia_testo_negli_appunti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_copia_testo_negli_appunti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_copia_testo_negli_appunti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_copia_testo_negli_appunti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_copia_testo_negli_appunti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_ricerca
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_ricerca", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_ricerca_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_ricerca_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_ricerca_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_ricerca_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_zip
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_zip", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_zip_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_zip_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_crea_zip_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_crea_zip_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_firmato
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_firmato", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_firmato_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_firmato_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_firmato_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_firmato_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_generico
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_generico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_generico_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_generico_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_documento_generico_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_documento_generico_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_dropdown
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_dropdown", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_dropdown_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_dropdown_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_dropdown_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_dropdown_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_elimina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_elimina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_espandi
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_espandi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_espandi_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_espandi_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_espandi_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_espandi_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_esporta
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_esporta", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_esporta_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_esporta_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_esporta_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_esporta_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fascicola
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fascicola", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fascicola_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fascicola_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fascicola_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fascicola_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fattura_elettronica
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fattura_elettronica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fattura_elettronica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fattura_elettronica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_fattura_elettronica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_fattura_elettronica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtra_colonna
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtra_colonna", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtra_colonna_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtra_colonna_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtra_colonna_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtra_colonna_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtri
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtri", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtri_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtri_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_filtri_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_filtri_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_gdpr
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_gdpr", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_gdpr_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_gdpr_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_gdpr_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_gdpr_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_griglia
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_griglia", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_griglia_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_griglia_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_griglia_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_griglia_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_guida
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_guida", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_guida_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_guida_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_guida_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_guida_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_home
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_home", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_home_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_home_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_home_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_home_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_indietro_di_uno
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_indietro_di_uno", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_indietro_di_uno_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_indietro_di_uno_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_indietro_di_uno_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_indietro_di_uno_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lista
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lista", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lista_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lista_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lista_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lista_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_aperto
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_aperto", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_aperto_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_aperto_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_aperto_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_aperto_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_chiuso
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_chiuso", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_chiuso_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_chiuso_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_lucchetto_chiuso_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_lucchetto_chiuso_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_menu_separator
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_menu_separator", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_minimizza_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_minimizza_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_minimizza_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_minimizza_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_minimizza_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_minimizza_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_modifica
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_modifica", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_modifica_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_modifica_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_modifica_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_modifica_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nome_file
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nome_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nome_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nome_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nome_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nome_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuova_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuova_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuova_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuova_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuova_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuova_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuovo
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuovo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuovo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuovo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_nuovo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_nuovo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_pacchetto_distribuzione
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_pacchetto_distribuzione", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_pacchetto_distribuzione_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_pacchetto_distribuzione_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_pacchetto_distribuzione_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_pacchetto_distribuzione_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_personalizza
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_personalizza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_personalizza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_personalizza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_personalizza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_personalizza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_protocollo
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_protocollo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_protocollo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_protocollo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_protocollo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_protocollo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ricerche_create
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ricerche_create", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ricerche_create_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ricerche_create_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ricerche_create_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ricerche_create_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_ripristina_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_ripristina_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva_riga
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva_riga", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva_riga_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva_riga_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_salva_riga_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_salva_riga_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_sblocca_finestra
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_sblocca_finestra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_sblocca_finestra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_sblocca_finestra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_sblocca_finestra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_sblocca_finestra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_stampa
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_stampa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_stampa_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_stampa_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_stampa_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_stampa_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_strumenti
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_strumenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_strumenti_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_strumenti_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_strumenti_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_strumenti_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_a_schermo
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_a_schermo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_a_schermo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_a_schermo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_a_schermo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_a_schermo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_altezza
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_altezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_altezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_altezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_altezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_altezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_larghezza
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_larghezza", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_larghezza_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_larghezza_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_adatta_in_larghezza_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_adatta_in_larghezza_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_aggiungi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_aggiungi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_aggiungi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_aggiungi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_aggiungi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_aggiungi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_apri_con_programma_predefinito
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_apri_con_programma_predefinito", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_apri_con_programma_predefinito_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_apri_con_programma_predefinito_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_apri_con_programma_predefinito_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_apri_con_programma_predefinito_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_dimensioni_reali
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_dimensioni_reali", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_dimensioni_reali_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_dimensioni_reali_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_dimensioni_reali_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_dimensioni_reali_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_info_sul_file
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_info_sul_file", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_info_sul_file_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_info_sul_file_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_info_sul_file_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_info_sul_file_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_rimuovi_pagine
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_rimuovi_pagine", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_rimuovi_pagine_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_rimuovi_pagine_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_rimuovi_pagine_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_rimuovi_pagine_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_destra
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_destra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_destra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_destra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_destra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_destra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_sinistra
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_sinistra", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_sinistra_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_sinistra_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_ruota_a_sinistra_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_ruota_a_sinistra_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_salta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_salta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_salta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_salta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_salta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_salta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina_corrente
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina_corrente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina_corrente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina_corrente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_sposta_la_pagina_corrente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_sposta_la_pagina_corrente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_pagina_precedente
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_pagina_precedente", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_pagina_precedente_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_pagina_precedente_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_pagina_precedente_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_pagina_precedente_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prossima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prossima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prossima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prossima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_prossima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_prossima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_ultima_pagina
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_ultima_pagina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_ultima_pagina_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_ultima_pagina_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_vai_a_ultima_pagina_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_vai_a_ultima_pagina_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom_out
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom_out_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom_out_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_toolbar_zoom_out_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_toolbar_zoom_out_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_primo
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_primo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_primo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_primo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_primo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_primo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_ultimo
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_ultimo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_ultimo_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_ultimo_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_vai_ultimo_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_vai_ultimo_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_verifica_barcode
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_verifica_barcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_verifica_barcode_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_verifica_barcode_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_verifica_barcode_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_verifica_barcode_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_warning
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_warning", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_warning_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_warning_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_warning_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_warning_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_workflow
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_workflow", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_workflow_2x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_workflow_2x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap ffffff_icon_workflow_3x
        {
            get
            {
                object obj = ResourceManager.GetObject("ffffff_icon_workflow_3x", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        public static System.Drawing.Bitmap logo_bf
        {
            get
            {
                object obj = ResourceManager.GetObject("logo_bf", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
