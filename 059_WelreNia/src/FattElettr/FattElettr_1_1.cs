// FatturaPA 1.1 as XmlSerializer types: the elements the code reads (document type, attachments).
using System;
using System.Xml.Serialization;

namespace FattElettr_1_1
{
    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    [XmlRoot("FatturaElettronica", Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1", IsNullable = false)]
    public partial class FatturaElettronicaType
    {
        /// <summary>
        /// Form Unqualified on this and every other child element means only the root
        /// FatturaElettronica element carries the v1.1 namespace. Its children are read and written
        /// without a namespace.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaHeaderType FatturaElettronicaHeader;
        /// <summary>
        /// The element name is set explicitly so each repeated FatturaElettronicaBody element
        /// becomes one array entry. There is no wrapper element around them, so one file can carry
        /// several bodies.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
        /// <summary>
        /// The version attribute is read as plain text. Nothing here checks that it matches the
        /// v1.1 namespace.
        /// </summary>
        [XmlAttribute]
        public string versione;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class FatturaElettronicaBodyType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliType DatiGenerali;
        /// <summary>
        /// The array works like the body array: zero or more sibling Allegati elements inside one
        /// body, each mapped to one AllegatiType.
        /// </summary>
        [XmlElement("Allegati", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AllegatiType[] Allegati;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class DatiGeneraliType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>
        /// XmlSerializer matches the element text to the enum member names exactly. A document type
        /// outside TD01 to TD06 makes deserialization throw an InvalidOperationException instead of
        /// returning a value.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TipoDocumentoType TipoDocumento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Divisa;
        /// <summary>
        /// DataType date maps an xs:date value. For example, 2015-03-10 becomes a DateTime at
        /// midnight. Because the field is not nullable, a missing element leaves the default
        /// DateTime.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime Data;
        /// <summary>
        /// The number stays a string so that letters, separators and leading zeros survive
        /// unchanged.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Numero;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class AllegatiType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NomeAttachment;
        /// <summary>
        /// The compression and format names are kept as text only. No member here decompresses or
        /// interprets the Attachment bytes.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AlgoritmoCompressione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FormatoAttachment;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DescrizioneAttachment;
        /// <summary>
        /// DataType base64Binary makes XmlSerializer decode the element text into raw bytes on
        /// reading and encode them back to base64 on writing.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "base64Binary")]
        public byte[] Attachment;
    }

    // The header's elements the code reads: recipient code, VAT number and tax code of supplier and customer.
    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class FatturaElettronicaHeaderType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiTrasmissioneType DatiTrasmissione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CedentePrestatoreType CedentePrestatore;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CessionarioCommittenteType CessionarioCommittente;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class DatiTrasmissioneType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class CedentePrestatoreType
    {
        /// <summary>
        /// The supplier and the customer share DatiAnagraficiType, so any change to that type
        /// affects both parties.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiType DatiAnagrafici;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class CessionarioCommittenteType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiType DatiAnagrafici;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class DatiAnagraficiType
    {
        /// <summary>
        /// The VAT identifier is a nested element with its own country and code parts.
        /// CodiceFiscale beside it is a single flat string.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public partial class IdFiscaleType
    {
        /// <summary>
        /// The country part and the code part are kept separate, so a full VAT number has to be
        /// built by joining IdPaese and IdCodice.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    /// <summary>
    /// The member names themselves are the values written in the XML. Renaming or
    /// reordering-by-name would break reading existing documents.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum TipoDocumentoType
    {
        TD01,
        TD02,
        TD03,
        TD04,
        TD05,
        TD06,
    }

}
