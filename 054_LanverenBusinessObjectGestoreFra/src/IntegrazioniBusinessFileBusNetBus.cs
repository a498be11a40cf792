using System.Xml.Serialization;

[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
[System.SerializableAttribute()]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
public class IntegrazioniBusinessFileBusNetBus {
    
    private int iD_RILASCIOField;
    
    private string nOMEField;
    
    private string pathRelativoScriptField;
    
    private string pathRelativoDllField;
    
    private string pathRelativoImgField;
    
    private string pathRelativoReportField;
    
    private string descBreveField;
    
    public int ID_RILASCIO {
        get {
            return this.iD_RILASCIOField;
        }
        set {
            this.iD_RILASCIOField = value;
        }
    }
    
    public string NOME {
        get {
            return this.nOMEField;
        }
        set {
            this.nOMEField = value;
        }
    }
    
    public string PathRelativoScript {
        get {
            return this.pathRelativoScriptField;
        }
        set {
            this.pathRelativoScriptField = value;
        }
    }
    
    public string PathRelativoDll {
        get {
            return this.pathRelativoDllField;
        }
        set {
            this.pathRelativoDllField = value;
        }
    }
    
    public string PathRelativoImg {
        get {
            return this.pathRelativoImgField;
        }
        set {
            this.pathRelativoImgField = value;
        }
    }
    
    public string PathRelativoReport {
        get {
            return this.pathRelativoReportField;
        }
        set {
            this.pathRelativoReportField = value;
        }
    }
    
    [System.Xml.Serialization.XmlAttributeAttribute()]
    public string DescBreve {
        get {
            return this.descBreveField;
        }
        set {
            this.descBreveField = value;
        }
    }
}
