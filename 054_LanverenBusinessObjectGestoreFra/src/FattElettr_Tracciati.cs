using System;
using System.Xml.Serialization;

// Tracciati XML della fattura elettronica (ordinaria 1.1 e 1.2.1, semplificata 1.0.1), ridotti alle
// parti che ClsFE_Consolle legge all'importazione: il tipo documento del primo corpo e la firma
// XML (XAdES) se presente. Gli elementi non descritti qui vengono ignorati dalla lettura.

namespace Lanveren.BusinessObject.GestoreFramework.FattElettr_1_1
{
    /// <summary>
    /// Fattura elettronica, tracciato 1.1.
    /// </summary>
    [Serializable]
    [XmlRoot("FatturaElettronica", Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class FatturaElettronicaType
    {
        [XmlElement("FatturaElettronicaBody", Namespace = "")]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody { get; set; }

        [XmlElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }

        [XmlAttribute("versione")]
        public string versione { get; set; }
    }

    [Serializable]
    public partial class FatturaElettronicaBodyType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliType DatiGenerali { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>Codice del tipo documento (TD01, TD04...).</summary>
        [XmlElement(Namespace = "")]
        public string TipoDocumento { get; set; }

        [XmlElement(Namespace = "")]
        public string Divisa { get; set; }

        [XmlElement(Namespace = "", DataType = "date")]
        public DateTime Data { get; set; }

        [XmlElement(Namespace = "")]
        public string Numero { get; set; }
    }

    [Serializable]
    public partial class SignatureType
    {
        [XmlElement("SignatureValue", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureValueType SignatureValue { get; set; }
    }

    [Serializable]
    public partial class SignatureValueType
    {
        [XmlText(DataType = "base64Binary")]
        public byte[] Value { get; set; }
    }
}

namespace Lanveren.BusinessObject.GestoreFramework.FattElettr_1_2_1
{
    /// <summary>
    /// Fattura elettronica, tracciato 1.2.1.
    /// </summary>
    [Serializable]
    [XmlRoot("FatturaElettronica", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class FatturaElettronicaType
    {
        [XmlElement("FatturaElettronicaBody", Namespace = "")]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody { get; set; }

        [XmlElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }

        [XmlAttribute("versione")]
        public string versione { get; set; }
    }

    [Serializable]
    public partial class FatturaElettronicaBodyType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliType DatiGenerali { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>Codice del tipo documento (TD01, TD04...).</summary>
        [XmlElement(Namespace = "")]
        public string TipoDocumento { get; set; }

        [XmlElement(Namespace = "")]
        public string Divisa { get; set; }

        [XmlElement(Namespace = "", DataType = "date")]
        public DateTime Data { get; set; }

        [XmlElement(Namespace = "")]
        public string Numero { get; set; }
    }

    [Serializable]
    public partial class SignatureType
    {
        [XmlElement("SignatureValue", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureValueType SignatureValue { get; set; }
    }

    [Serializable]
    public partial class SignatureValueType
    {
        [XmlText(DataType = "base64Binary")]
        public byte[] Value { get; set; }
    }
}

namespace Lanveren.BusinessObject.GestoreFramework.FattElettr_Semplificata_1_0_1
{
    /// <summary>
    /// Fattura elettronica, tracciato semplificata 1.0.1.
    /// </summary>
    [Serializable]
    [XmlRoot("FatturaElettronicaSemplificata", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class FatturaElettronicaType
    {
        [XmlElement("FatturaElettronicaBody", Namespace = "")]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody { get; set; }

        [XmlElement("Signature", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature { get; set; }

        [XmlAttribute("versione")]
        public string versione { get; set; }
    }

    [Serializable]
    public partial class FatturaElettronicaBodyType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliType DatiGenerali { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliType
    {
        [XmlElement(Namespace = "")]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento { get; set; }
    }

    [Serializable]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>Codice del tipo documento (TD01, TD04...).</summary>
        [XmlElement(Namespace = "")]
        public string TipoDocumento { get; set; }

        [XmlElement(Namespace = "")]
        public string Divisa { get; set; }

        [XmlElement(Namespace = "", DataType = "date")]
        public DateTime Data { get; set; }

        [XmlElement(Namespace = "")]
        public string Numero { get; set; }
    }

    [Serializable]
    public partial class SignatureType
    {
        [XmlElement("SignatureValue", Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public SignatureValueType SignatureValue { get; set; }
    }

    [Serializable]
    public partial class SignatureValueType
    {
        [XmlText(DataType = "base64Binary")]
        public byte[] Value { get; set; }
    }
}
