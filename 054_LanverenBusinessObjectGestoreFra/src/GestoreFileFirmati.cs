using System;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{ 
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public class ExporDocumenti {
        
        private string dataField;
        
        private string pathField;
        
        private ImpostazioniCategoria categoriaField;
        
        private ImpostazioniTabellaBase tabellaBaseField;


        public string data {
            get {
                return this.dataField;
            }
            set {
                this.dataField = value;
            }
        }
        
        public string path {
            get {
                return this.pathField;
            }
            set {
                this.pathField = value;
            }
        }
        
        public ImpostazioniCategoria categoria {
            get {
                return this.categoriaField;
            }
            set {
                this.categoriaField = value;
            }
        }
        
        public ImpostazioniTabellaBase tabellaBase {
            get {
                return this.tabellaBaseField;
            }
            set {
                this.tabellaBaseField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public class ImpostazioniCategoria {
        
        private int codiceField;
        
        private int numAttributoField;
        
        private string[] valoriField;
        private string tipoFiltro;

        public int codice {
            get {
                return this.codiceField;
            }
            set {
                this.codiceField = value;
            }
        }
        
        public int numAttributo {
            get {
                return this.numAttributoField;
            }
            set {
                this.numAttributoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayItemAttribute("valore", IsNullable=false)]
        public string[] valori {
            get {
                return this.valoriField;
            }
            set {
                this.valoriField = value;
            }
        }

        public string TipoFiltro
        {
            get
            {
                return tipoFiltro;
            }

            set
            {
                tipoFiltro = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public class ImpostazioniTabellaBase {
        
        private int codiceField;
        
        private int numCampoField;
        
        private string[] valoriField;
        private string tipoFiltro;

        public int codice {
            get {
                return this.codiceField;
            }
            set {
                this.codiceField = value;
            }
        }
        
        public int numCampo {
            get {
                return this.numCampoField;
            }
            set {
                this.numCampoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayItemAttribute("valore", IsNullable=false)]
        public string[] valori {
            get {
                return this.valoriField;
            }
            set {
                this.valoriField = value;
            }
        }


        public string TipoFiltro
        {
            get
            {
                return tipoFiltro;
            }

            set
            {
                tipoFiltro = value;
            }
        }
    }
}
