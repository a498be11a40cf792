// Simplified FatturaPA 1.0.1 (FSM10) as XmlSerializer types: the schema's elements the code reads and writes.
using System;
using System.Xml.Serialization;

namespace FattElettr_Semplificata_1_0_1
{
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    [XmlRoot("FatturaElettronicaSemplificata", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0", IsNullable = false)]
    public partial class FatturaElettronicaType
    {
        /// <summary>
        /// Unqualified form reads and writes this child with no namespace, so it sits as a bare
        /// FatturaElettronicaHeader under the namespaced root; a namespaced header in the input
        /// would not match and the field would stay null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaHeaderType FatturaElettronicaHeader;
        /// <summary>
        /// With no wrapper element, each array entry becomes its own sibling FatturaElettronicaBody
        /// element: three entries give three consecutive elements, and a null array writes none.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
        /// <summary>
        /// As a non-nullable enum with no versioneSpecified flag, this attribute is written on
        /// every serialization; an unset field holds the enum's first member, so a new object
        /// writes versione="FSM10".
        /// </summary>
        [XmlAttribute]
        public FormatoTrasmissioneType versione;
        /// <summary>
        /// A null string leaves the attribute out of the output, and it stays null on read when the
        /// attribute is absent.
        /// </summary>
        [XmlAttribute]
        public string SistemaEmittente;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class FatturaElettronicaHeaderType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiTrasmissioneType DatiTrasmissione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CedentePrestatoreType CedentePrestatore;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CessionarioCommittenteType CessionarioCommittente;
        /// <summary>
        /// XmlSerializer writes SoggettoEmittente only when SoggettoEmittenteSpecified is true, and
        /// sets that flag on read when the element is present; setting the enum alone does not emit
        /// it.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SoggettoEmittenteType SoggettoEmittente;
        [XmlIgnore]
        public bool SoggettoEmittenteSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiTrasmissioneType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdTrasmittente;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ProgressivoInvio;
        /// <summary>
        /// With no Specified flag this element is always written, defaulting like versione to FSM10
        /// when unset.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FormatoTrasmissioneType FormatoTrasmissione;
        /// <summary>
        /// Null strings are skipped on write, so a header carries CodiceDestinatario and
        /// PECDestinatario only as far as the caller fills them.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PECDestinatario;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class IdFiscaleType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class CedentePrestatoreType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        /// <summary>
        /// Choice group: each string in Items is written under the element name at the same index
        /// in ItemsElementName, e.g. Items {"X","Y"} with names {Nome, Cognome} writes
        /// &lt;Nome&gt;X&lt;/Nome&gt;&lt;Cognome&gt;Y&lt;/Cognome&gt;; on read both arrays are
        /// filled in pairs by index.
        /// </summary>
        [XmlElement("Denominazione", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Nome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Cognome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        /// <summary>
        /// XmlIgnore keeps this array from being an element itself; it only carries the element
        /// name for each Items entry, and its enum must contain every name listed in the XmlElement
        /// attributes on Items.
        /// </summary>
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType3[] ItemsElementName;
        /// <summary>
        /// Sede and StabileOrganizzazione share IndirizzoType, so both use the same address layout;
        /// a null StabileOrganizzazione is left out.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleType RappresentanteFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IscrizioneREAType IscrizioneREA;
        /// <summary>
        /// No Specified flag, so RegimeFiscale is always emitted, as RF01 when unset; reading a
        /// code that RegimeFiscaleType does not list makes Deserialize throw.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RegimeFiscaleType RegimeFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class IndirizzoType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Indirizzo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroCivico;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAP;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Comune;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Provincia;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Nazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class RappresentanteFiscaleType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        /// <summary>
        /// Same choice pattern as CedentePrestatoreType.Items, with element names taken by index
        /// from the ItemsChoiceType4 array below.
        /// </summary>
        [XmlElement("Denominazione", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Nome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Cognome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType4[] ItemsElementName;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class IscrizioneREAType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Ufficio;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroREA;
        /// <summary>
        /// The decimal is written in invariant format, e.g. 10000.5m becomes "10000.5", and only
        /// when CapitaleSocialeSpecified is true; otherwise the element is omitted whatever the
        /// value.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal CapitaleSociale;
        [XmlIgnore]
        public bool CapitaleSocialeSpecified;
        /// <summary>
        /// SocioUnico is emitted only when SocioUnicoSpecified is true, and on read the flag tells
        /// whether the element was present.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SocioUnicoType SocioUnico;
        [XmlIgnore]
        public bool SocioUnicoSpecified;
        /// <summary>
        /// StatoLiquidazione has no flag, so every written IscrizioneREA carries it, LS when unset.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public StatoLiquidazioneType StatoLiquidazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class CessionarioCommittenteType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdentificativiFiscaliType IdentificativiFiscali;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AltriDatiIdentificativiType AltriDatiIdentificativi;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class IdentificativiFiscaliType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class AltriDatiIdentificativiType
    {
        /// <summary>
        /// Same choice pattern again, names paired by index with the ItemsChoiceType5 array below.
        /// </summary>
        [XmlElement("Denominazione", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Nome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Cognome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType5[] ItemsElementName;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleType RappresentanteFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class FatturaElettronicaBodyType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliType DatiGenerali;
        /// <summary>
        /// Each DatiBeniServizi entry becomes one inline sibling element with the same singular
        /// name, so a body with two lines writes two DatiBeniServizi elements.
        /// </summary>
        [XmlElement("DatiBeniServizi", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiBeniServiziType[] DatiBeniServizi;
        /// <summary>
        /// A null Allegati array writes no attachment elements; on read it stays null when none are
        /// present.
        /// </summary>
        [XmlElement("Allegati", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AllegatiType[] Allegati;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiGeneraliType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiFatturaRettificataType DatiFatturaRettificata;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>
        /// Always written, as TD01 when unset; any other code on read makes Deserialize throw.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TipoDocumentoType TipoDocumento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Divisa;
        /// <summary>
        /// DataType "date" writes only the calendar part as yyyy-MM-dd and drops the time; an unset
        /// field is written as 0001-01-01.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime Data;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Numero;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BolloVirtualeType BolloVirtuale;
        /// <summary>
        /// BolloVirtualeType has the single member SI, so this flag alone decides whether
        /// BolloVirtuale appears.
        /// </summary>
        [XmlIgnore]
        public bool BolloVirtualeSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiFatturaRettificataType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroFR;
        /// <summary>
        /// Same date format as Data; once DatiFatturaRettificata is non-null, DataFR is written
        /// even if never assigned, giving 0001-01-01.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataFR;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ElementiRettificati;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiBeniServiziType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Descrizione;
        /// <summary>
        /// Importo has no flag and is always written, 0 when unset.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Importo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiIVAType DatiIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        /// <summary>
        /// Natura is written only when NaturaSpecified is true; otherwise the element is omitted
        /// and the enum value is ignored.
        /// </summary>
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoNormativo;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class DatiIVAType
    {
        /// <summary>
        /// Imposta and Aliquota each have their own flag, so a DatiIVA may carry either, both or
        /// neither.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Imposta;
        [XmlIgnore]
        public bool ImpostaSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Aliquota;
        [XmlIgnore]
        public bool AliquotaSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public partial class AllegatiType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NomeAttachment;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AlgoritmoCompressione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FormatoAttachment;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DescrizioneAttachment;
        /// <summary>
        /// The byte array is written as base64 text and decoded back into raw bytes on read; a null
        /// array omits the element.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "base64Binary")]
        public byte[] Attachment;
    }

    /// <summary>
    /// Enum members serialize as their own names, so renaming a member changes the XML text it
    /// reads and writes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum FormatoTrasmissioneType
    {
        /// <summary>
        /// The only member, and so also the default value of every field of this type.
        /// </summary>
        FSM10,
    }

    /// <summary>
    /// Only the listed members are accepted on read; any other text in SoggettoEmittente makes
    /// Deserialize throw.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum SoggettoEmittenteType
    {
        CC,
        TZ,
    }

    /// <summary>
    /// Each member's name is the exact text in RegimeFiscale; an unset field writes the first
    /// member.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum RegimeFiscaleType
    {
        RF01,
        RF02,
        RF04,
        RF05,
        RF06,
        RF07,
        RF08,
        RF09,
        RF10,
        RF11,
        RF12,
        RF13,
        RF14,
        RF15,
        RF16,
        RF17,
        RF18,
        RF19,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum SocioUnicoType
    {
        SU,
        SM,
    }

    /// <summary>
    /// Read and written by member name, with LS as the default of an unset field.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum StatoLiquidazioneType
    {
        LS,
        LN,
    }

    /// <summary>
    /// TipoDocumento accepts only these members; any other value on read makes Deserialize throw.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum TipoDocumentoType
    {
        TD01,
        TD07,
        TD08,
        TD09,
    }

    /// <summary>
    /// Used only when NaturaSpecified is true; otherwise the value is not written.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum NaturaType
    {
        N1,
        N2,
        N3,
        N4,
        N5,
        N6,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")]
    public enum BolloVirtualeType
    {
        /// <summary>
        /// With one member, the presence of BolloVirtuale is decided by BolloVirtualeSpecified, not
        /// by this value.
        /// </summary>
        SI,
    }

    /// <summary>
    /// IncludeInSchema=false keeps this enum out of a generated schema; it only names the choice
    /// elements of CedentePrestatoreType.Items, matched by member name, so the member order does
    /// not matter.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0", IncludeInSchema = false)]
    public enum ItemsChoiceType3
    {
        Cognome,
        Denominazione,
        Nome,
    }

    /// <summary>
    /// Naming enum for RappresentanteFiscaleType.Items, with the same three names as its Items
    /// attributes.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0", IncludeInSchema = false)]
    public enum ItemsChoiceType4
    {
        Cognome,
        Denominazione,
        Nome,
    }

    /// <summary>
    /// Naming enum for AltriDatiIdentificativiType.Items; adding an element name to that choice
    /// needs a matching member here.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0", IncludeInSchema = false)]
    public enum ItemsChoiceType5
    {
        Cognome,
        Denominazione,
        Nome,
    }

}
