using System;
using System.Xml.Serialization;
using System.Xml;

namespace BusinessFile.ArchiviazioneBarcode
{
    #region classi per la generazione dell'XML con i parametri

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "", IsNullable = false)]
    public class parametri_barcode
    {
        private string utenteField;

        private string cod_dittaField;

        private string cartella_inputField;

        private string barcode_genericiField;

        private string barcode_personalizzatiField;

        private string spezza_fileField;

        private string cartella_di_lavoroField;

        private string archivia_fileField;

        private opzioniArchSeFilePresente opzione_arch_se_file_presenteField;

        private string salta_pagina_biancaField;

        private string invio_email_probl_archField;

        private string associazione_multicategoriaField;

        private string elimina_prima_pagina_pdfField;

        /// <remarks/>
        public string utente
        {
            get
            {
                return this.utenteField;
            }
            set
            {
                this.utenteField = value;
            }
        }

        /// <remarks/>
        public string cod_ditta
        {
            get
            {
                return this.cod_dittaField;
            }
            set
            {
                this.cod_dittaField = value;
            }
        }

        /// <remarks/>
        public string cartella_input
        {
            get
            {
                return this.cartella_inputField;
            }
            set
            {
                this.cartella_inputField = value;
            }
        }

        /// <remarks/>
        public string barcode_generici
        {
            get
            {
                return this.barcode_genericiField;
            }
            set
            {
                this.barcode_genericiField = value;
            }
        }

        /// <remarks/>
        public string barcode_personalizzati
        {
            get
            {
                return this.barcode_personalizzatiField;
            }
            set
            {
                this.barcode_personalizzatiField = value;
            }
        }

        /// <remarks/>
        public string spezza_file
        {
            get
            {
                return this.spezza_fileField;
            }
            set
            {
                this.spezza_fileField = value;
            }
        }

        /// <remarks/>
        public string cartella_di_lavoro
        {
            get
            {
                return this.cartella_di_lavoroField;
            }
            set
            {
                this.cartella_di_lavoroField = value;
            }
        }

        /// <remarks/>
        public string archivia_file
        {
            get
            {
                return this.archivia_fileField;
            }
            set
            {
                this.archivia_fileField = value;
            }
        }

        /// <remarks/>
        public opzioniArchSeFilePresente opzione_arch_se_file_presente
        {
            get
            {
                return this.opzione_arch_se_file_presenteField;
            }
            set
            {
                this.opzione_arch_se_file_presenteField = value;
            }
        }

        /// <remarks/>
        public string salta_pagina_bianca
        {
            get
            {
                return this.salta_pagina_biancaField;
            }
            set
            {
                this.salta_pagina_biancaField = value;
            }
        }

        /// <remarks/>
        public string invio_email_probl_arch
        {
            get
            {
                return this.invio_email_probl_archField;
            }
            set
            {
                this.invio_email_probl_archField = value;
            }
        }

        /// <remarks/>
        public string associazione_multicategoria
        {
            get
            {
                return this.associazione_multicategoriaField;
            }
            set
            {
                this.associazione_multicategoriaField = value;
            }
        }

        /// <remarks/>
        public string elimina_prima_pagina_pdf
        {
            get
            {
                return this.elimina_prima_pagina_pdfField;
            }
            set
            {
                this.elimina_prima_pagina_pdfField = value;
            }
        }
    }

    #endregion
}
