// The invoice exchange model the plug-ins fill and GenerazioneFatturaElettronica (058) turns into FatturaPA 1.2.1 or the simplified invoice: the FatturaPA 1.2 structure, codes as text.
using System;
using System.Xml.Serialization;

namespace FattElettrScambio
{
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    [XmlRoot("FatturaElettronica", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IsNullable = false)]
    public partial class FatturaElettronicaType
    {
        /// <summary>
        /// XmlSerializer writes fields in declaration order, so the header always comes before the
        /// bodies. Reordering fields here, or in any class below, changes the element order in the
        /// output. Form Unqualified writes child elements with no namespace, so only the root
        /// FatturaElettronica element carries the namespace declared on the class.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaHeaderType FatturaElettronicaHeader;
        /// <summary>
        /// Each array item becomes its own FatturaElettronicaBody element directly under the root,
        /// with no wrapper element. Items are written in array order. A null or empty array writes
        /// no body element at all.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
        /// <summary>
        /// An enum attribute with no Specified companion is always written, using the member name
        /// as text. A freshly created object holds the first member, so it writes versione="FPA12"
        /// unless this field is set.
        /// </summary>
        [XmlAttribute]
        public FormatoTrasmissioneType versione;
        /// <summary>
        /// A string attribute is left out when null. An empty string still writes
        /// SistemaEmittente="".
        /// </summary>
        [XmlAttribute]
        public string SistemaEmittente;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class FatturaElettronicaHeaderType
    {
        /// <summary>
        /// Null reference fields, nested objects and strings alike, are omitted on write rather
        /// than written as empty or nil elements. Leaving a section null is therefore the way to
        /// skip it.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiTrasmissioneType DatiTrasmissione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CedentePrestatoreType CedentePrestatore;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleType RappresentanteFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CessionarioCommittenteType CessionarioCommittente;
        /// <summary>
        /// The element name comes from the field name, TerzoIntermediarioOSoggettoEmittente, not
        /// from the type name.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TerzoIntermediarioSoggettoEmittenteType TerzoIntermediarioOSoggettoEmittente;
        /// <summary>
        /// SoggettoEmittente is written only while SoggettoEmittenteSpecified is true. On read, the
        /// serializer sets that flag when the element is present. Without the flag, the enum
        /// default CC would be written into every header.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SoggettoEmittenteType SoggettoEmittente;
        /// <summary>
        /// XmlSerializer links this flag to SoggettoEmittente only through its name, which is the
        /// field name plus Specified. Renaming either field breaks the link, and the enum would
        /// then be written every time.
        /// </summary>
        [XmlIgnore]
        public bool SoggettoEmittenteSpecified;
        /// <summary>
        /// A plain bool with no Specified companion is always serialized as true or false. An
        /// untouched header therefore still writes ClientePrivato as false, right after
        /// SoggettoEmittente.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ClientePrivato;
        /// <summary>
        /// This CodiceDestinatario is a separate element from DatiTrasmissione.CodiceDestinatario.
        /// Setting one does not fill the other, and each is written only when non-null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PECClientePrivato;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoAmministrazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiTrasmissioneType
    {
        /// <summary>
        /// IdTrasmittente reuses IdFiscaleType, the same IdPaese/IdCodice pair that the
        /// IdFiscaleIVA fields use further down.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdTrasmittente;
        /// <summary>
        /// Kept as a string, so the text is written exactly as given, leading zeros included.
        /// Nothing here checks its length or characters.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ProgressivoInvio;
        /// <summary>
        /// FormatoTrasmissioneType is used both here and by the root versione attribute. Nothing
        /// keeps the two equal, and either one left unset writes FPA12.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FormatoTrasmissioneType FormatoTrasmissione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ContattiTrasmittenteType ContattiTrasmittente;
        /// <summary>
        /// PECDestinatario is declared, and therefore written, after ContattiTrasmittente. It is
        /// omitted when null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string PECDestinatario;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class IdFiscaleType
    {
        /// <summary>
        /// Both parts are free text, written unchanged with no case or length rule applied.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class ContattiTrasmittenteType
    {
        /// <summary>
        /// ContattiTrasmittenteType has no Fax field, unlike ContattiType, so the two contact types
        /// are not interchangeable.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Telefono;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Email;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class CedentePrestatoreType
    {
        /// <summary>
        /// Sede and StabileOrganizzazione share IndirizzoType, so both write the same child
        /// elements in the same order. StabileOrganizzazione is omitted when left null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiCedenteType DatiAnagrafici;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IscrizioneREAType IscrizioneREA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ContattiType Contatti;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoAmministrazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiAnagraficiCedenteType
    {
        /// <summary>
        /// An IdFiscaleIVA left null is skipped and CodiceFiscale follows directly. Nothing here
        /// requires either identifier to be present.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        /// <summary>
        /// The name is carried by AnagraficaType, whose Denominazione/Nome/Cognome choice is set
        /// through its two parallel arrays.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AlboProfessionale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ProvinciaAlbo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroIscrizioneAlbo;
        /// <summary>
        /// DataType "date" writes only the calendar part as yyyy-MM-dd and drops any time of day.
        /// The element appears only while DataIscrizioneAlboSpecified is true.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataIscrizioneAlbo;
        [XmlIgnore]
        public bool DataIscrizioneAlboSpecified;
        /// <summary>
        /// RegimeFiscale has no Specified flag, so it is written whenever DatiAnagrafici is
        /// present. If never assigned, it writes RF01, the first member of the enum.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RegimeFiscaleType RegimeFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class AnagraficaType
    {
        /// <summary>
        /// For each index i, XmlSerializer writes Items[i] under the element name held in
        /// ItemsElementName[i]. For example, Items {"X","Y"} with ItemsElementName {Nome, Cognome}
        /// writes &lt;Nome&gt;X&lt;/Nome&gt;&lt;Cognome&gt;Y&lt;/Cognome&gt;. Both arrays must have
        /// the same length and matching order, otherwise serialization fails. The output follows
        /// the array order.
        /// </summary>
        [XmlElement("Denominazione", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Nome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Cognome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        /// <summary>
        /// XmlIgnore keeps this array out of the XML; it only supplies element names for Items. On
        /// read, the serializer fills it with the name of each choice element it finds, index by
        /// index alongside Items.
        /// </summary>
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType[] ItemsElementName;
        /// <summary>
        /// Titolo and CodEORI are written after the name choice, and only when non-null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Titolo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodEORI;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class IndirizzoType
    {
        /// <summary>
        /// Every address part is a string, so text such as a CAP with leading zeros keeps them.
        /// Nothing here checks format or length.
        /// </summary>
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
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class IscrizioneREAType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Ufficio;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroREA;
        /// <summary>
        /// Decimals are written in invariant culture, and the text follows the value's scale. For
        /// example, 10000m writes 10000 while 10000.00m writes 10000.00. The element appears only
        /// while CapitaleSocialeSpecified is true.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal CapitaleSociale;
        [XmlIgnore]
        public bool CapitaleSocialeSpecified;
        /// <summary>
        /// SocioUnico is optional through its flag. Without the flag, SU, the enum default, would
        /// always be written.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SocioUnicoType SocioUnico;
        [XmlIgnore]
        public bool SocioUnicoSpecified;
        /// <summary>
        /// StatoLiquidazione has no Specified flag, so it is written whenever IscrizioneREA is
        /// present. If unset, it writes LS.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public StatoLiquidazioneType StatoLiquidazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class ContattiType
    {
        /// <summary>
        /// All three contact fields are optional strings. ContattiType adds Fax, which
        /// ContattiTrasmittenteType lacks.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Telefono;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Fax;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Email;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class RappresentanteFiscaleType
    {
        /// <summary>
        /// This representative wraps its identity in a DatiAnagrafici element.
        /// RappresentanteFiscaleCessionarioType, by contrast, puts IdFiscaleIVA and the name
        /// directly inside its own element.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiRappresentanteType DatiAnagrafici;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiAnagraficiRappresentanteType
    {
        /// <summary>
        /// These are the same three fields as the cedente's first three, but with no albo fields
        /// and no RegimeFiscale, so nothing here writes a default enum.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class CessionarioCommittenteType
    {
        /// <summary>
        /// CessionarioCommittente follows the same layout as CedentePrestatore, but with no REA or
        /// contact sections. Its RappresentanteFiscale uses the flattened type.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiCessionarioType DatiAnagrafici;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleCessionarioType RappresentanteFiscale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiAnagraficiCessionarioType
    {
        /// <summary>
        /// DatiAnagraficiCessionarioType and DatiAnagraficiTerzoIntermediarioType have identical
        /// fields, yet they remain distinct types, so an object of one cannot be assigned where the
        /// other is expected.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class RappresentanteFiscaleCessionarioType
    {
        /// <summary>
        /// There is no DatiAnagrafici wrapper here: IdFiscaleIVA and the name choice sit directly
        /// inside RappresentanteFiscale.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        /// <summary>
        /// This uses the same parallel-array choice as AnagraficaType.Items, but keyed by
        /// ItemsChoiceType1. Its members match ItemsChoiceType by name only; the two enum types
        /// cannot be mixed.
        /// </summary>
        [XmlElement("Denominazione", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Nome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlElement("Cognome", typeof(string), Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        [XmlElement("ItemsElementName")]
        [XmlIgnore]
        public ItemsChoiceType1[] ItemsElementName;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class TerzoIntermediarioSoggettoEmittenteType
    {
        /// <summary>
        /// The element is omitted whenever TerzoIntermediarioOSoggettoEmittente is null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiTerzoIntermediarioType DatiAnagrafici;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiAnagraficiTerzoIntermediarioType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class FatturaElettronicaBodyType
    {
        /// <summary>
        /// Within a body, sections are written in this order, and each is skipped when null:
        /// general data, lines, vehicles, payments, attachments.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliType DatiGenerali;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiBeniServiziType DatiBeniServizi;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiVeicoliType DatiVeicoli;
        /// <summary>
        /// Each DatiPagamentoType item becomes its own repeated DatiPagamento element. A null array
        /// writes none.
        /// </summary>
        [XmlElement("DatiPagamento", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiPagamentoType[] DatiPagamento;
        /// <summary>
        /// Allegati repeats in the same way, so one body can carry several attachments, written in
        /// array order.
        /// </summary>
        [XmlElement("Allegati", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AllegatiType[] Allegati;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiGeneraliType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento;
        /// <summary>
        /// Five arrays share DatiDocumentiCorrelatiType. The element name comes from each field's
        /// XmlElement, so the same type writes as DatiOrdineAcquisto, DatiContratto,
        /// DatiConvenzione, DatiRicezione or DatiFattureCollegate.
        /// </summary>
        [XmlElement("DatiOrdineAcquisto", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiOrdineAcquisto;
        [XmlElement("DatiContratto", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiContratto;
        [XmlElement("DatiConvenzione", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiConvenzione;
        [XmlElement("DatiRicezione", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiRicezione;
        [XmlElement("DatiFattureCollegate", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiFattureCollegate;
        /// <summary>
        /// DatiSAL and DatiDDT are repeated elements that follow the correlated-document arrays in
        /// output order.
        /// </summary>
        [XmlElement("DatiSAL", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiSALType[] DatiSAL;
        [XmlElement("DatiDDT", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiDDTType[] DatiDDT;
        /// <summary>
        /// DatiTrasporto and FatturaPrincipale are single optional sections, written last within
        /// DatiGenerali.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiTrasportoType DatiTrasporto;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FatturaPrincipaleType FatturaPrincipale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiGeneraliDocumentoType
    {
        /// <summary>
        /// Held as text, so whatever string is set is written unchecked.
        /// TipoDocumentoType.TD01.ToString() gives "TD01", the same text that enum member would
        /// serialize as.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoDocumento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Divisa;
        /// <summary>
        /// Data has no Specified flag and is always written. A DateTime left unset writes
        /// 0001-01-01.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime Data;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Numero;
        /// <summary>
        /// DatiRitenuta is a single element, not an array, so only one withholding block can be
        /// carried here.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiRitenutaType DatiRitenuta;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiBolloType DatiBollo;
        /// <summary>
        /// Each cassa item writes its own DatiCassaPrevidenziale element, followed by the
        /// document-level ScontoMaggiorazione items, in array order.
        /// </summary>
        [XmlElement("DatiCassaPrevidenziale", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiCassaPrevidenzialeType[] DatiCassaPrevidenziale;
        [XmlElement("ScontoMaggiorazione", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ScontoMaggiorazioneType[] ScontoMaggiorazione;
        /// <summary>
        /// The total is written only when its flag is true. Nothing in this model sums lines into
        /// it.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoTotaleDocumento;
        [XmlIgnore]
        public bool ImportoTotaleDocumentoSpecified;
        /// <summary>
        /// Arrotondamento is optional through its flag. A negative decimal is written with a
        /// leading minus sign.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Arrotondamento;
        [XmlIgnore]
        public bool ArrotondamentoSpecified;
        /// <summary>
        /// Each string becomes its own Causale element, in array order. A null array writes no
        /// Causale at all.
        /// </summary>
        [XmlElement("Causale", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string[] Causale;
        /// <summary>
        /// Art73Type has only the member SI, so the Specified flag is the only switch. Set it true
        /// to write SI, or leave it false to omit the element.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Art73Type Art73;
        [XmlIgnore]
        public bool Art73Specified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiRitenutaType
    {
        /// <summary>
        /// Once DatiRitenuta is set, all four fields are written. Decimals left unset write 0, and
        /// null strings are skipped.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoRitenuta;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoRitenuta;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaRitenuta;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CausalePagamento;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiBolloType
    {
        /// <summary>
        /// BolloVirtuale has no flag, so SI is written whenever DatiBollo is non-null. ImportoBollo
        /// is written only with its flag.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BolloVirtualeType BolloVirtuale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoBollo;
        [XmlIgnore]
        public bool ImportoBolloSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiCassaPrevidenzialeType
    {
        /// <summary>
        /// TipoCassa is a string written as given. AlCassa, ImportoContributoCassa and AliquotaIVA
        /// have no flags, so unset values write 0. ImponibileCassa is written only when flagged.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoCassa;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AlCassa;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoContributoCassa;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImponibileCassa;
        [XmlIgnore]
        public bool ImponibileCassaSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        /// <summary>
        /// RitenutaType has the single member SI, so this element depends entirely on
        /// RitenutaSpecified.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RitenutaType Ritenuta;
        [XmlIgnore]
        public bool RitenutaSpecified;
        /// <summary>
        /// Natura is free text, so a dotted code must be set literally. For example,
        /// NaturaType.N21.ToString() gives "N21", not the "N2.1" that the enum's XmlEnum attribute
        /// writes.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Natura;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoAmministrazione;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class ScontoMaggiorazioneType
    {
        /// <summary>
        /// Tipo has no flag and writes SC when unset. Percentuale and Importo have independent
        /// flags, so a discount entry can carry both, either one, or neither.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TipoScontoMaggiorazioneType Tipo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Percentuale;
        [XmlIgnore]
        public bool PercentualeSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Importo;
        [XmlIgnore]
        public bool ImportoSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiDocumentiCorrelatiType
    {
        /// <summary>
        /// The repeated line references are written first, each string as its own element, then
        /// IdDocumento.
        /// </summary>
        [XmlElement("RiferimentoNumeroLinea", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string[] RiferimentoNumeroLinea;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IdDocumento;
        /// <summary>
        /// This date is optional, and when present it is written as a date only.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime Data;
        [XmlIgnore]
        public bool DataSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumItem;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceCommessaConvenzione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceCUP;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceCIG;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ElementiRettificati;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiSALType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoFase;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiDDTType
    {
        /// <summary>
        /// DataDDT has no flag and is always written, as 0001-01-01 when unset. The line references
        /// follow it.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroDDT;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataDDT;
        [XmlElement("RiferimentoNumeroLinea", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string[] RiferimentoNumeroLinea;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiTrasportoType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiVettoreType DatiAnagraficiVettore;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string MezzoTrasporto;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CausaleTrasporto;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroColli;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Descrizione;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string UnitaMisuraPeso;
        /// <summary>
        /// Both weights are optional and written only with their flags. The scale of the decimal
        /// sets the digits shown.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PesoLordo;
        [XmlIgnore]
        public bool PesoLordoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PesoNetto;
        [XmlIgnore]
        public bool PesoNettoSpecified;
        /// <summary>
        /// With no DataType, this field writes a full date-time including time of day. The zone
        /// suffix follows DateTime.Kind: Z for Utc, an offset for Local, and nothing for
        /// Unspecified.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DateTime DataOraRitiro;
        [XmlIgnore]
        public bool DataOraRitiroSpecified;
        /// <summary>
        /// DataInizioTrasporto is a date only, so any time set on the value is dropped on write.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataInizioTrasporto;
        [XmlIgnore]
        public bool DataInizioTrasportoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoResa;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType IndirizzoResa;
        /// <summary>
        /// DataOraConsegna is written like DataOraRitiro, with the time kept and the zone suffix
        /// taken from DateTime.Kind, and only when flagged.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DateTime DataOraConsegna;
        [XmlIgnore]
        public bool DataOraConsegnaSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiAnagraficiVettoreType
    {
        /// <summary>
        /// The carrier type repeats the identity fields and adds NumeroLicenzaGuida after
        /// Anagrafica.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroLicenzaGuida;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class FatturaPrincipaleType
    {
        /// <summary>
        /// Both fields are always written whenever FatturaPrincipale is non-null. The date is
        /// written without a time.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroFatturaPrincipale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataFatturaPrincipale;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiBeniServiziType
    {
        /// <summary>
        /// Lines are written before the summaries. No code here links the two arrays, so summary
        /// totals are whatever the caller fills in.
        /// </summary>
        [XmlElement("DettaglioLinee", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DettaglioLineeType[] DettaglioLinee;
        [XmlElement("DatiRiepilogo", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiRiepilogoType[] DatiRiepilogo;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DettaglioLineeType
    {
        /// <summary>
        /// NumeroLinea is text, and nothing in the model assigns or renumbers it. The
        /// RiferimentoNumeroLinea strings elsewhere are equally unchecked.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NumeroLinea;
        /// <summary>
        /// The element is written only while TipoCessionePrestazioneSpecified is true. Otherwise
        /// SC, the enum default, would appear on every line.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TipoCessionePrestazioneType TipoCessionePrestazione;
        [XmlIgnore]
        public bool TipoCessionePrestazioneSpecified;
        [XmlElement("CodiceArticolo", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CodiceArticoloType[] CodiceArticolo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Descrizione;
        /// <summary>
        /// Quantita is optional, while PrezzoUnitario, PrezzoTotale and AliquotaIVA are always
        /// written. An unset line therefore still writes 0 for each of those three.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Quantita;
        [XmlIgnore]
        public bool QuantitaSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string UnitaMisura;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataInizioPeriodo;
        [XmlIgnore]
        public bool DataInizioPeriodoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataFinePeriodo;
        [XmlIgnore]
        public bool DataFinePeriodoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PrezzoUnitario;
        [XmlElement("ScontoMaggiorazione", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ScontoMaggiorazioneType[] ScontoMaggiorazione;
        /// <summary>
        /// No arithmetic happens here; the output shows the scale of whatever value is set. For
        /// example, 3m * 2.50m yields 7.50m and writes 7.50, while 3m * 2.5m writes 7.5.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PrezzoTotale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        /// <summary>
        /// Imposta is written only with its flag. Ritenuta follows, likewise gated by its own flag.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Imposta;
        [XmlIgnore]
        public bool ImpostaSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RitenutaType Ritenuta;
        [XmlIgnore]
        public bool RitenutaSpecified;
        /// <summary>
        /// Natura and RiferimentoAmministrazione are free text and are skipped when null.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Natura;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoAmministrazione;
        /// <summary>
        /// Each management-data item is written as its own repeated element at the end of the line.
        /// </summary>
        [XmlElement("AltriDatiGestionali", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AltriDatiGestionaliType[] AltriDatiGestionali;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class CodiceArticoloType
    {
        /// <summary>
        /// Each article code is a pair of strings. Several codes can be given per line through the
        /// array.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceTipo;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceValore;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class AltriDatiGestionaliType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoDato;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoTesto;
        /// <summary>
        /// RiferimentoNumero and RiferimentoData are optional and controlled by separate flags. The
        /// date is written without a time.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal RiferimentoNumero;
        [XmlIgnore]
        public bool RiferimentoNumeroSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime RiferimentoData;
        [XmlIgnore]
        public bool RiferimentoDataSpecified;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiRiepilogoType
    {
        /// <summary>
        /// AliquotaIVA, ImponibileImporto and Imposta have no flags and are always written.
        /// SpeseAccessorie, Arrotondamento and EsigibilitaIVA appear only when flagged.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Natura;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal SpeseAccessorie;
        [XmlIgnore]
        public bool SpeseAccessorieSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Arrotondamento;
        [XmlIgnore]
        public bool ArrotondamentoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImponibileImporto;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Imposta;
        /// <summary>
        /// With EsigibilitaIVASpecified false, the element is omitted, even though the field still
        /// holds D, the first member.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EsigibilitaIVAType EsigibilitaIVA;
        [XmlIgnore]
        public bool EsigibilitaIVASpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RiferimentoNormativo;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiVeicoliType
    {
        /// <summary>
        /// DatiVeicoli.Data is always written when the section is present. TotalePercorso is a
        /// plain string.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime Data;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TotalePercorso;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DatiPagamentoType
    {
        /// <summary>
        /// CondizioniPagamento is text, so CondizioniPagamentoType.TP01.ToString() gives the same
        /// "TP01" the enum would write.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CondizioniPagamento;
        [XmlElement("DettaglioPagamento", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DettaglioPagamentoType[] DettaglioPagamento;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public partial class DettaglioPagamentoType
    {
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Beneficiario;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ModalitaPagamento;
        /// <summary>
        /// Both the reference date and the due date are optional dates, each gated by its own flag.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataRiferimentoTerminiPagamento;
        [XmlIgnore]
        public bool DataRiferimentoTerminiPagamentoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string GiorniTerminiPagamento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataScadenzaPagamento;
        [XmlIgnore]
        public bool DataScadenzaPagamentoSpecified;
        /// <summary>
        /// ImportoPagamento is the only payment amount with no flag, so it is always written, as 0
        /// when unset.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoPagamento;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodUfficioPostale;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CognomeQuietanzante;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NomeQuietanzante;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CFQuietanzante;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TitoloQuietanzante;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IstitutoFinanziario;
        /// <summary>
        /// Bank identifiers are plain strings, written as given with no format check.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IBAN;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ABI;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAB;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BIC;
        /// <summary>
        /// The early-payment discount, its limit date, the penalty amount and its start date each
        /// carry their own Specified flag.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ScontoPagamentoAnticipato;
        [XmlIgnore]
        public bool ScontoPagamentoAnticipatoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataLimitePagamentoAnticipato;
        [XmlIgnore]
        public bool DataLimitePagamentoAnticipatoSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PenalitaPagamentiRitardati;
        [XmlIgnore]
        public bool PenalitaPagamentiRitardatiSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "date")]
        public DateTime DataDecorrenzaPenale;
        [XmlIgnore]
        public bool DataDecorrenzaPenaleSpecified;
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodicePagamento;
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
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
        /// The bytes are written as base64 text inside Attachment and decoded back to bytes on
        /// read. A null array omits the element, and the entire file content is held in memory.
        /// </summary>
        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, DataType = "base64Binary")]
        public byte[] Attachment;
    }

    /// <summary>
    /// The enums below serialize as their member names unless an XmlEnum attribute says otherwise.
    /// Text matching no member makes deserialization fail. An unset field holds the first member,
    /// because that member has the value 0.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum FormatoTrasmissioneType
    {
        /// <summary>
        /// FPA12 comes first, so it is the default for both versione and FormatoTrasmissione.
        /// </summary>
        FPA12,
        FPR12,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum SoggettoEmittenteType
    {
        /// <summary>
        /// CC comes first, which is why SoggettoEmittente needs its Specified flag to stay out of
        /// the output.
        /// </summary>
        CC,
        TZ,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum RegimeFiscaleType
    {
        /// <summary>
        /// RF01 comes first, so it is what an unassigned RegimeFiscale writes. Inserting a member
        /// before it would change that default.
        /// </summary>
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
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum SocioUnicoType
    {
        /// <summary>
        /// SU is the default that SocioUnicoSpecified keeps out of the output.
        /// </summary>
        SU,
        SM,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum StatoLiquidazioneType
    {
        /// <summary>
        /// LS comes first, so an unset StatoLiquidazione writes LS.
        /// </summary>
        LS,
        LN,
    }

    /// <summary>
    /// These member names are exactly the text each one writes, so ToString() on a member produces
    /// the text that the string field TipoDocumento expects.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoDocumentoType
    {
        TD01,
        TD02,
        TD03,
        TD04,
        TD05,
        TD06,
        TD16,
        TD17,
        TD18,
        TD19,
        TD20,
        TD21,
        TD22,
        TD23,
        TD24,
        TD25,
        TD26,
        TD27,
    }

    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoRitenutaType
    {
        /// <summary>
        /// RT01 through RT06 serialize as their own names.
        /// </summary>
        RT01,
        RT02,
        RT03,
        RT04,
        RT05,
        RT06,
    }

    /// <summary>
    /// Each member's name is its XML text. Adding a member adds one more text accepted on read.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum CausalePagamentoType
    {
        A,
        B,
        C,
        D,
        E,
        G,
        H,
        I,
        L,
        L1,
        M,
        M1,
        M2,
        N,
        O,
        O1,
        P,
        Q,
        R,
        S,
        T,
        U,
        V,
        V1,
        V2,
        W,
        X,
        Y,
        ZO,
    }

    /// <summary>
    /// TC01 through TC22 serialize as their names, and TC01 is the default.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoCassaType
    {
        TC01,
        TC02,
        TC03,
        TC04,
        TC05,
        TC06,
        TC07,
        TC08,
        TC09,
        TC10,
        TC11,
        TC12,
        TC13,
        TC14,
        TC15,
        TC16,
        TC17,
        TC18,
        TC19,
        TC20,
        TC21,
        TC22,
    }

    /// <summary>
    /// With a single member, the default is already SI, so Specified flags alone decide whether
    /// Ritenuta is written.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum RitenutaType
    {
        SI,
    }

    /// <summary>
    /// C# identifiers cannot contain dots, so dotted codes use XmlEnum. The member N21 writes
    /// "N2.1", and reading "N2.1" yields N21. On read, the text "N21" matches no member and fails.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum NaturaType
    {
        N1,
        N2,
        /// <summary>
        /// Members without XmlEnum, such as N2 or N3, write their bare names.
        /// </summary>
        [XmlEnum("N2.1")]
        N21,
        [XmlEnum("N2.2")]
        N22,
        N3,
        [XmlEnum("N3.1")]
        N31,
        [XmlEnum("N3.2")]
        N32,
        [XmlEnum("N3.3")]
        N33,
        [XmlEnum("N3.4")]
        N34,
        [XmlEnum("N3.5")]
        N35,
        [XmlEnum("N3.6")]
        N36,
        N4,
        N5,
        N6,
        [XmlEnum("N6.1")]
        N61,
        [XmlEnum("N6.2")]
        N62,
        [XmlEnum("N6.3")]
        N63,
        [XmlEnum("N6.4")]
        N64,
        [XmlEnum("N6.5")]
        N65,
        [XmlEnum("N6.6")]
        N66,
        [XmlEnum("N6.7")]
        N67,
        [XmlEnum("N6.8")]
        N68,
        [XmlEnum("N6.9")]
        N69,
        N7,
    }

    /// <summary>
    /// SC comes first, so an unset ScontoMaggiorazione Tipo writes SC.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoScontoMaggiorazioneType
    {
        SC,
        MG,
    }

    /// <summary>
    /// Like RitenutaType and BolloVirtualeType, Art73Type has the single member SI; presence is
    /// controlled by flags or by the parent element.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum Art73Type
    {
        SI,
    }

    /// <summary>
    /// BolloVirtuale has no flag, so this SI is written with every DatiBollo.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum BolloVirtualeType
    {
        SI,
    }

    /// <summary>
    /// SC is the default that TipoCessionePrestazioneSpecified keeps out of each line.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum TipoCessionePrestazioneType
    {
        SC,
        PR,
        AB,
        AC,
    }

    /// <summary>
    /// D comes first, so it is the value an unflagged EsigibilitaIVA holds while being omitted.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum EsigibilitaIVAType
    {
        D,
        I,
        S,
    }

    /// <summary>
    /// TP01 through TP03 serialize as their names.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum CondizioniPagamentoType
    {
        TP01,
        TP02,
        TP03,
    }

    /// <summary>
    /// MP01 through MP23 serialize as their names. Because ModalitaPagamento is a string,
    /// ToString() on a member gives the matching text.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public enum ModalitaPagamentoType
    {
        MP01,
        MP02,
        MP03,
        MP04,
        MP05,
        MP06,
        MP07,
        MP08,
        MP09,
        MP10,
        MP11,
        MP12,
        MP13,
        MP14,
        MP15,
        MP16,
        MP17,
        MP18,
        MP19,
        MP20,
        MP21,
        MP22,
        MP23,
    }

    /// <summary>
    /// IncludeInSchema false keeps this enum out of any schema generated from the model. Each
    /// member name must equal one of the XmlElement names on AnagraficaType.Items, because the
    /// serializer matches them by text.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IncludeInSchema = false)]
    public enum ItemsChoiceType
    {
        Cognome,
        Denominazione,
        Nome,
    }

    /// <summary>
    /// This is a separate copy for RappresentanteFiscaleCessionarioType.Items. Renaming one of its
    /// members breaks that choice without affecting AnagraficaType.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IncludeInSchema = false)]
    public enum ItemsChoiceType1
    {
        Cognome,
        Denominazione,
        Nome,
    }

}
