/*
 * Defines the classes that XmlSerializer maps to and from a "DocumentoInformatico" XML document
 * and its nested parts. The root class holds public fields for identity, registration data,
 * subjects, attachments, classification, format, checks, aggregations and change tracking, and
 * each field is written as a child element. Choice points are object fields with several
 * XmlElement attributes, so the runtime type of the value picks the element name on writing, and
 * the element name picks the class on reading. Several constructors preset a TipoRuolo or
 * TipoRegistro string, so a new instance carries that value unless the caller replaces it. Date
 * and time are split across two DateTime fields, and each time field is written only when its
 * matching Specified flag is true.
 */
using System;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace BusinessFileManager
{
    /// <summary>
    /// Root of the model, written as a DocumentoInformatico element in no namespace. Fields are
    /// written in declaration order, so reordering them changes the XML element order.
    /// </summary>
    [Serializable]
    [DesignerCategory("code")]
    [XmlRoot("DocumentoInformatico", Namespace = "", IsNullable = false)]
    public class DocumentoInformaticoType
    {

        /// <summary>
        /// Identity of this document: its hash plus an identifier string.
        /// </summary>
        public IdDocType IdDoc;

        public ModalitaDiFormazioneType ModalitaDiFormazione;

        public string TipologiaDocumentale;

        public DatiDiRegistrazioneType DatiDiRegistrazione;

        /// <summary>
        /// Written as a Soggetti wrapper element holding one Ruolo element per array entry. Null
        /// entries get no xsi:nil element because IsNullable is false.
        /// </summary>
        [XmlArrayItem("Ruolo", IsNullable = false)]
        public RuoloType[] Soggetti;

        public ChiaveDescrittivaType ChiaveDescrittiva;

        public AllegatiType Allegati;

        public ClassificazioneType Classificazione;

        /// <summary>
        /// A plain bool with no Specified flag, so it is always written, as false when never set.
        /// </summary>
        public bool Riservato;

        public IdentificativoDelFormatoType IdentificativoDelFormato;

        public VerificaType Verifica;

        /// <summary>
        /// Written as an Agg wrapper holding one TipoAgg element per entry.
        /// </summary>
        [XmlArrayItem("TipoAgg", IsNullable = false)]
        public IdAggType[] Agg;

        /// <summary>
        /// Reuses IdDocType to point at another document, with its own hash and identifier.
        /// </summary>
        public IdDocType IdIdentificativoDocumentoPrimario;

        public string NomeDelDocumento;

        public string VersioneDelDocumento;

        public TracciatureModificheDocumentoType TracciatureModificheDocumento;

        /// <summary>
        /// Kept as a string, so the code does no numeric conversion. The XML schema type is
        /// declared as xs:integer, so the caller must supply digits.
        /// </summary>
        [XmlElement(DataType = "integer")]
        public string TempoDiConservazione;

        public string Note;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class IdDocType
    {

        public ImprontaCrittograficaDelDocumentoType ImprontaCrittograficaDelDocumento;

        public string Identificativo;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class ImprontaCrittograficaDelDocumentoType
    {

        /// <summary>
        /// The raw hash bytes, written as base64 text. Nothing in this class computes the hash; the
        /// caller fills the array.
        /// </summary>
        [XmlElement(DataType = "base64Binary")]
        public byte[] Impronta;

        public string Algoritmo;

        /// <summary>
        /// XmlSerializer calls this constructor before reading elements. An input without an
        /// Algoritmo element therefore still ends up with "SHA-256", and a present element
        /// overwrites it.
        /// </summary>
        public ImprontaCrittograficaDelDocumentoType()
        {
            this.Algoritmo = "SHA-256";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TracciatureModificheDocumentoType
    {

        public TipoModificaType TipoModifica;

        public PFType SoggettoAutoreDellaModifica;

        /// <summary>
        /// Only the date part of the DateTime is written; any time of day stored here is dropped
        /// from the XML.
        /// </summary>
        [XmlElement(DataType = "date")]
        public DateTime DataModifica;

        /// <summary>
        /// Only the time part is written; the date part of this DateTime is ignored.
        /// </summary>
        [XmlElement(DataType = "time")]
        public DateTime OraModifica;

        /// <summary>
        /// Follows the XmlSerializer Specified convention: it defaults to false, so OraModifica is
        /// omitted until this is set true. On reading, the serializer sets it true when the element
        /// is present.
        /// </summary>
        [XmlIgnore]
        public bool OraModificaSpecified;

        public IdDocType IdDocVersionePrecedente;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class PFType
    {

        public string Cognome;

        public string Nome;

        public string CodiceFiscale;

        /// <summary>
        /// Each address becomes a repeated sibling element with no wrapper, unlike the arrays on
        /// the root class. A null array writes nothing.
        /// </summary>
        [XmlElement("IndirizziDigitaliDiRiferimento")]
        public string[] IndirizziDigitaliDiRiferimento;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class IdAggType
    {
        public TipoAggregazioneType TipoAggregazione;
        public string IdAggregazione;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class VerificaType
    {
        /// <summary>
        /// Four flags with no Specified fields, so all four are always written, as false by
        /// default.
        /// </summary>
        public bool FirmatoDigitalmente;
        public bool SigillatoElettronicamente;
        public bool MarcaturaTemporale;
        public bool ConformitaCopieImmagineSuSupportoInformatico;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class ProdottoSoftwareType
    {

        public string NomeProdotto;

        public string VersioneProdotto;

        public string Produttore;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class IdentificativoDelFormatoType
    {

        public string Formato;

        public ProdottoSoftwareType ProdottoSoftware;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class ClassificazioneType
    {

        public string IndiceDiClassificazione;

        public string Descrizione;

        public string PianoDiClassificazione;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class IndiceAllegatiType
    {

        public IdDocType IdDoc;

        public string Descrizione;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class AllegatiType
    {

        /// <summary>
        /// Nothing here ties this count to the length of IndiceAllegati. Keeping the two consistent
        /// is up to whoever fills the object.
        /// </summary>
        [XmlElement(DataType = "integer")]
        public string NumeroAllegati;

        /// <summary>
        /// One IndiceAllegati element per attachment, written directly under Allegati with no extra
        /// wrapper.
        /// </summary>
        [XmlElement("IndiceAllegati")]
        public IndiceAllegatiType[] IndiceAllegati;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class ChiaveDescrittivaType
    {

        public string Oggetto;

        /// <summary>
        /// Each keyword is a repeated ParoleChiave element directly after Oggetto.
        /// </summary>
        [XmlElement("ParoleChiave")]
        public string[] ParoleChiave;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto13Type
    {

        public string TipoRuolo;

        /// <summary>
        /// A choice: a PFType value is written as a PF element, a PGType as PG, and so on. Values
        /// of any other type cannot be serialized, and the serializer rejects them.
        /// </summary>
        [XmlElement("PAE", typeof(PAEType))]
        [XmlElement("PAI", typeof(PAIType))]
        [XmlElement("PF", typeof(PFType))]
        [XmlElement("PG", typeof(PGType))]
        public object Item;

        /// <summary>
        /// The preset matches the "Altro" element name that RuoloType gives this class. Nothing
        /// keeps the two aligned if TipoRuolo is changed.
        /// </summary>
        public TipoSoggetto13Type()
        {
            this.TipoRuolo = "Altro";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class PAEType
    {

        public string DenominazioneAmministrazione;

        public string DenominazioneUfficio;

        [XmlElement("IndirizziDigitaliDiRiferimento")]
        public string[] IndirizziDigitaliDiRiferimento;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class PAIType
    {

        /// <summary>
        /// Three codes, each pairing a name with its IPA code.
        /// </summary>
        public CodiceIPAType IPAAmm;

        public CodiceIPAType IPAAOO;

        public CodiceIPAType IPAUOR;

        [XmlElement("IndirizziDigitaliDiRiferimento")]
        public string[] IndirizziDigitaliDiRiferimento;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class CodiceIPAType
    {

        public string Denominazione;

        public string CodiceIPA;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class PGType
    {

        public string DenominazioneOrganizzazione;

        public string CodiceFiscale_PartitaIva;

        public string DenominazioneUfficio;

        [XmlElement("IndirizziDigitaliDiRiferimento")]
        public string[] IndirizziDigitaliDiRiferimento;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class SWType
    {

        public string DenominazioneSistema;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto4Type
    {

        public string TipoRuolo;

        /// <summary>
        /// The only subject form allowed for this role is a system name, not a person or
        /// organisation.
        /// </summary>
        public SWType SW;

        /// <summary>
        /// The default mirrors the element name "Produttore" under which RuoloType writes this
        /// class.
        /// </summary>
        public TipoSoggetto4Type()
        {
            this.TipoRuolo = "Produttore";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto34Type
    {

        public string TipoRuolo;

        /// <summary>
        /// Unlike the Autore or Mittente roles, this role only accepts a natural person.
        /// </summary>
        public PFType PF;

        public TipoSoggetto34Type()
        {
            this.TipoRuolo = "Responsabile del Servizio di Protocollo";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto33Type
    {

        public string TipoRuolo;

        public PFType PF;

        public TipoSoggetto33Type()
        {
            // The string has spaces, while RuoloType writes this class under the element name
            // ResponsabileGestioneDocumentale. The two differ by design, and only the string is
            // stored.
            this.TipoRuolo = "Responsabile della Gestione Documentale";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto32Type
    {

        public string TipoRuolo;

        public PFType PF;

        public TipoSoggetto32Type()
        {
            this.TipoRuolo = "Operatore";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto31Type
    {

        public string TipoRuolo;

        [XmlElement("PAE", typeof(PAEType))]
        [XmlElement("PAI", typeof(PAIType))]
        [XmlElement("PF", typeof(PFType))]
        [XmlElement("PG", typeof(PGType))]
        public object Item;

        public TipoSoggetto31Type()
        {
            this.TipoRuolo = "Autore";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto12Type
    {

        public string TipoRuolo;

        [XmlElement("PAE", typeof(PAEType))]
        [XmlElement("PAI", typeof(PAIType))]
        [XmlElement("PF", typeof(PFType))]
        [XmlElement("PG", typeof(PGType))]
        public object Item;

        public TipoSoggetto12Type()
        {
            this.TipoRuolo = "Mittente";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto11Type
    {

        public string TipoRuolo;

        [XmlElement("PAE", typeof(PAEType))]
        [XmlElement("PAI", typeof(PAIType))]
        [XmlElement("PF", typeof(PFType))]
        [XmlElement("PG", typeof(PGType))]
        public object Item;

        public TipoSoggetto11Type()
        {
            this.TipoRuolo = "Destinatario";
        }
    }

    [Serializable]
    [DesignerCategory("code")]
    public class ASType
    {

        public string Cognome;

        public string Nome;

        public string CodiceFiscale;

        public string DenominazioneOrganizzazione;

        public string DenominazioneUfficio;

        [XmlElement("IndirizziDigitaliDiRiferimento")]
        public string[] IndirizziDigitaliDiRiferimento;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto22Type
    {

        public string TipoRuolo;

        /// <summary>
        /// Combines person fields and organisation fields in one element, so either or both may be
        /// filled.
        /// </summary>
        public ASType AS;

        public TipoSoggetto22Type()
        {
            this.TipoRuolo = "Assegnatario";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoSoggetto21Type
    {

        public string TipoRuolo;

        /// <summary>
        /// Only PF or PG is accepted here; PAE and PAI values cannot be serialized for this role.
        /// </summary>
        [XmlElement("PF", typeof(PFType))]
        [XmlElement("PG", typeof(PGType))]
        public object Item;

        public TipoSoggetto21Type()
        {
            this.TipoRuolo = "Soggetto Che Effettua La Registrazione";
        }
    }

    [Serializable]
    [DesignerCategory("code")]
    public class RuoloType
    {

        /// <summary>
        /// The runtime type of Item picks the element name. For example, Item = new
        /// TipoSoggetto12Type() writes Ruolo containing Mittente containing TipoRuolo "Mittente"
        /// and the chosen subject. A null Item writes an empty Ruolo element.
        /// </summary>
        [XmlElement("Altro", typeof(TipoSoggetto13Type))]
        [XmlElement("Assegnatario", typeof(TipoSoggetto22Type))]
        [XmlElement("Autore", typeof(TipoSoggetto31Type))]
        [XmlElement("Destinatario", typeof(TipoSoggetto11Type))]
        [XmlElement("Mittente", typeof(TipoSoggetto12Type))]
        [XmlElement("Operatore", typeof(TipoSoggetto32Type))]
        [XmlElement("Produttore", typeof(TipoSoggetto4Type))]
        [XmlElement("ResponsabileGestioneDocumentale", typeof(TipoSoggetto33Type))]
        [XmlElement("ResponsabileServizioProtocollo", typeof(TipoSoggetto34Type))]
        [XmlElement("SoggettoCheEffettuaLaRegistrazione", typeof(TipoSoggetto21Type))]
        public object Item;
    }

    [Serializable]
    [DesignerCategory("code")]
    public class NoProtocolloType
    {

        public string TipoRegistro;

        [XmlElement(DataType = "date")]
        public DateTime DataRegistrazioneDocumento;

        [XmlElement(DataType = "time")]
        public DateTime OraRegistrazioneDocumento;

        /// <summary>
        /// Same Specified rule as OraModifica: the time element is written only when this is true.
        /// </summary>
        [XmlIgnore]
        public bool OraRegistrazioneDocumentoSpecified;

        public string NumeroRegistrazioneDocumento;

        public string CodiceRegistro;

        public NoProtocolloType()
        {
            // The C# escape yields a single backslash, giving Repertorio\Registro as the value.
            // The element name chosen in TipoRegistroType uses an underscore instead.
            this.TipoRegistro = "Repertorio\\Registro";
        }
    }

    [Serializable]
    [DesignerCategory("code")]
    public class ProtocolloType
    {

        public string TipoRegistro;

        [XmlElement(DataType = "date")]
        public DateTime DataProtocollazioneDocumento;

        [XmlElement(DataType = "time")]
        public DateTime OraProtocollazioneDocumento;

        [XmlIgnore]
        public bool OraProtocollazioneDocumentoSpecified;

        public string NumeroProtocolloDocumento;

        public string CodiceRegistro;

        public ProtocolloType()
        {
            // Also a single backslash at runtime: ProtocolloOrdinario\ProtocolloEmergenza.
            this.TipoRegistro = "ProtocolloOrdinario\\ProtocolloEmergenza";
        }
    }

    [Serializable]
    [DesignerCategory("code")]
    public class NoRegistroType
    {

        public string TipoRegistro;

        [XmlElement(DataType = "date")]
        public DateTime DataDocumento;

        [XmlElement(DataType = "time")]
        public DateTime OraDocumento;

        [XmlIgnore]
        public bool OraDocumentoSpecified;

        public string NumeroDocumento;

        public NoRegistroType()
        {
            this.TipoRegistro = "Nessuno";
        }
    }


    [Serializable]
    [DesignerCategory("code")]
    public class TipoRegistroType
    {

        /// <summary>
        /// One of three registration forms, chosen by the runtime type of Item: NoRegistroType
        /// writes "Nessuno", ProtocolloType writes the protocol element, and NoProtocolloType
        /// writes "Repertorio_Registro".
        /// </summary>
        [XmlElement("Nessuno", typeof(NoRegistroType))]
        [XmlElement("ProtocolloOrdinario_ProtocolloEmergenza", typeof(ProtocolloType))]
        [XmlElement("Repertorio_Registro", typeof(NoProtocolloType))]
        public object Item;
    }


    [Serializable]
    [DesignerCategory("code")]
    public class DatiDiRegistrazioneType
    {

        public TipologiaDiFlussoType TipologiaDiFlusso;

        /// <summary>
        /// The registration data itself sits inside this wrapper's Item choice.
        /// </summary>
        public TipoRegistroType TipoRegistro;
    }

    /// <summary>
    /// Declared as an anonymous schema type and has no XmlRoot, so its element name comes from
    /// wherever it is embedded. Its properties with backing fields serialize the same way as the
    /// public fields used elsewhere.
    /// </summary>
    [Serializable]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true)]
    public class UtenteRichiedenteDistribuzione
    {

        private string nomeCognomeField;

        private string codiceFiscaleField;

        public string NomeCognome
        {
            get
            {
                return this.nomeCognomeField;
            }
            set
            {
                this.nomeCognomeField = value;
            }
        }

        public string CodiceFiscale
        {
            get
            {
                return this.codiceFiscaleField;
            }
            set
            {
                this.codiceFiscaleField = value;
            }
        }
    }
}
