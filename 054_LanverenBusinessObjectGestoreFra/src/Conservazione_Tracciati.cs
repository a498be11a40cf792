/*
 * XmlSerializer maps these plain classes to and from the archive's XML. The global-scope roots
 * declare an empty namespace, while every type in sincro and sincro2022 is qualified with its own
 * SInCRO namespace. Both indexes reach the document metadata through MoreInfo.Item, which holds
 * MoreInfoBase in the 2010 index and DocumentoInformaticoType in the 2022 one. No member sets an
 * Order, so elements follow the order in which reflection returns the properties, in practice
 * declaration order. Moving a property can therefore move its element.
 */
using System;
using System.Xml.Serialization;

// Tracciati XML della conservazione usati dai pacchetti (ClsPacchettoVersamento, ClsPachettoArchiviazione,
// ClsPacchettoConservazione, ClsPacchettoDistribuzione): indice UNI SInCRO (IdC 2010, PIndex 2022), metadati
// del documento informatico, rapporto di versamento, rapporto di verifica d'integrità, pacchetto di
// distribuzione. Solo gli elementi che il programma scrive o legge; gli enumerati sono in XMLGest_Types.cs.
// Nei tracciati SInCRO i nomi in minuscolo sono attributi e Value è il testo dell'elemento.

[Serializable]
public partial class AllegatiType
{
    /// <summary>
    /// The count is text, so it is written exactly as the caller formats it. A null value leaves
    /// the element out.
    /// </summary>
    public string NumeroAllegati { get; set; }
}

[Serializable]
public partial class ChiaveDescrittivaType
{
    public string Oggetto { get; set; }
}

[Serializable]
public partial class CodiceIPAType
{
    public string CodiceIPA { get; set; }
    public string Denominazione { get; set; }
}

[Serializable]
public partial class DatiDiRegistrazioneType
{
    public TipologiaDiFlussoType TipologiaDiFlusso { get; set; }
    public TipoRegistroType TipoRegistro { get; set; }
}

[Serializable]
[XmlRoot("DocumentoInformaticoType", Namespace = "", IsNullable = false)]
public partial class DocumentoInformaticoType
{
    /// <summary>
    /// IdDoc and IdIdentificativoDocumentoPrimario share IdDocType, so the primary-document
    /// reference carries the same identifier-plus-hash pair as the document itself.
    /// </summary>
    public IdDocType IdDoc { get; set; }
    public ModalitaDiFormazioneType ModalitaDiFormazione { get; set; }
    public string TipologiaDocumentale { get; set; }
    public DatiDiRegistrazioneType DatiDiRegistrazione { get; set; }
    public ChiaveDescrittivaType ChiaveDescrittiva { get; set; }
    public AllegatiType Allegati { get; set; }
    /// <summary>
    /// A bool is a value type, so this element is always written, as false when never set. There is
    /// no Specified companion to suppress it.
    /// </summary>
    public bool Riservato { get; set; }
    public IdentificativoDelFormatoType IdentificativoDelFormato { get; set; }
    public VerificaType Verifica { get; set; }
    public string NomeDelDocumento { get; set; }
    public string VersioneDelDocumento { get; set; }
    public TracciatureModificheDocumentoType TracciatureModificheDocumento { get; set; }
    public IdDocType IdIdentificativoDocumentoPrimario { get; set; }
    /// <summary>
    /// With no XmlElement attribute, the array is written as a Soggetti wrapper holding one
    /// RuoloType element per item. Renaming RuoloType therefore changes the XML.
    /// </summary>
    public RuoloType[] Soggetti { get; set; }
}

[Serializable]
public partial class IdDocType
{
    public string Identificativo { get; set; }
    public ImprontaCrittograficaDelDocumentoType ImprontaCrittograficaDelDocumento { get; set; }
}

[Serializable]
public partial class IdentificativoDelFormatoType
{
    public string Formato { get; set; }
    public ProdottoSoftwareType ProdottoSoftware { get; set; }
}

[Serializable]
public partial class ImprontaCrittograficaDelDocumentoType
{
    /// <summary>
    /// XmlSerializer writes a byte array as base64 text and reads it back the same way, so Impronta
    /// holds the raw digest bytes.
    /// </summary>
    public byte[] Impronta { get; set; }
    public string Algoritmo { get; set; }
}

[Serializable]
[XmlRoot("MoreInfoBase", Namespace = "", IsNullable = false)]
public partial class MoreInfoBase
{
    public MoreInfoBaseMetadatiIndici MetadatiIndici { get; set; }
}

[Serializable]
public partial class MoreInfoBaseMetadatiIndici
{
    public MoreInfoBaseMetadatiIndiciMetadati Metadati { get; set; }
    public MoreInfoBaseMetadatiIndiciIndiciRicerca IndiciRicerca { get; set; }
}

[Serializable]
public partial class MoreInfoBaseMetadatiIndiciIndiciRicerca
{
    /// <summary>
    /// The element takes the property's name. Its string is escaped on output, so any markup stored
    /// here is written as entity text, not as child elements.
    /// </summary>
    public string TAG_XML_REPLACE { get; set; }
}

[Serializable]
public partial class MoreInfoBaseMetadatiIndiciMetadati
{
    public string Oggetto { get; set; }
    public MoreInfoBaseMetadatiIndiciMetadatiDestinatario Destinatario { get; set; }
    public MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore SoggettoProduttore { get; set; }
    /// <summary>
    /// DateTime is always written; an unset value appears as DateTime.MinValue. The same holds for
    /// every DateTime member in these classes.
    /// </summary>
    public DateTime DataChiusura { get; set; }
}

[Serializable]
public partial class MoreInfoBaseMetadatiIndiciMetadatiDestinatario
{
    public string CodiceFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore
{
    public string CodiceFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class NoRegistroType
{
    public string NumeroDocumento { get; set; }
    public DateTime DataDocumento { get; set; }
}

[Serializable]
public partial class PAIType
{
    public CodiceIPAType IPAAmm { get; set; }
}

[Serializable]
public partial class PFType
{
    public string CodiceFiscale { get; set; }
    public string Cognome { get; set; }
    public string Nome { get; set; }
}

[Serializable]
public partial class PGType
{
    public string CodiceFiscale_PartitaIva { get; set; }
    public string DenominazioneOrganizzazione { get; set; }
}

[Serializable]
[XmlRoot("PdD", Namespace = "", IsNullable = false)]
public partial class PdD
{
    public DateTime DataDistribuzione { get; set; }
    public UtenteRichiedenteDistribuzione UtenteRichiedenteDistribuzione { get; set; }
    public string MotivoDistribuzione { get; set; }
    /// <summary>
    /// Written as a PdA wrapper with one PdDPdA element per entry. The item element name comes from
    /// the class name, not from the property.
    /// </summary>
    public PdDPdA[] PdA { get; set; }
}

[Serializable]
public partial class PdDPdA
{
    public string Ditta { get; set; }
    public string CodicePdA { get; set; }
    public PdDPdAFileIPdA FileIPdA { get; set; }
    public PdDPdAFileIndiceLottoOriginale FileIndiceLottoOriginale { get; set; }
    /// <summary>
    /// The lower-case property name is used unchanged as the element name. The items are written as
    /// PdDPdAXsdFiles elements.
    /// </summary>
    public PdDPdAXsdFiles[] xsdFiles { get; set; }
    public PdDPdAFilePdD[] ElencoFilePdA { get; set; }
}

[Serializable]
public partial class PdDPdAFileIPdA
{
    public string PathFile { get; set; }
    public PdDPdAFileIPdASoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    /// <summary>
    /// Each hash holder here is its own class, even where the members match (Value, function). An
    /// instance of one cannot be assigned to another, so copying between reports goes member by
    /// member.
    /// </summary>
    public PdDPdAFileIPdAHash Hash { get; set; }
}

[Serializable]
public partial class PdDPdAFileIPdAHash
{
    /// <summary>
    /// These global-scope classes carry no XmlText or XmlAttribute, so Value and function both
    /// become child elements.
    /// </summary>
    public string Value { get; set; }
    public string function { get; set; }
}

[Serializable]
public partial class PdDPdAFileIPdASoggettoProduttore
{
    public string CodiceFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class PdDPdAFileIndiceLottoOriginale
{
    public string PathFile { get; set; }
    public PdDPdAFileIndiceLottoOriginaleSoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    /// <summary>
    /// In the original batch index, the hash is a single string with no function member, unlike the
    /// hash of FileIPdA.
    /// </summary>
    public string Hash { get; set; }
}

[Serializable]
public partial class PdDPdAFileIndiceLottoOriginaleSoggettoProduttore
{
    public string CodiceFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class PdDPdAFilePdD
{
    public string PathFile { get; set; }
    public PdDPdAFilePdDHash Hash { get; set; }
}

[Serializable]
public partial class PdDPdAFilePdDHash
{
    public string Value { get; set; }
    public string function { get; set; }
}

[Serializable]
public partial class PdDPdAXsdFiles
{
    public string xsdFile { get; set; }
    public PdDPdAXsdFilesHash Hash { get; set; }
}

[Serializable]
public partial class PdDPdAXsdFilesHash
{
    public string function { get; set; }
    public string Value { get; set; }
}

[Serializable]
public partial class ProdottoSoftwareType
{
    public string NomeProdotto { get; set; }
    public string Produttore { get; set; }
    public string VersioneProdotto { get; set; }
}

[Serializable]
[XmlRoot("RapportoDiVersamento", Namespace = "", IsNullable = false)]
public partial class RapportoDiVersamento
{
    public RapportoDiVersamentoDatiGenerali DatiGenerali { get; set; }
    public RapportoDiVersamentoFile[] RiepilogoDocumentiVersati { get; set; }
    /// <summary>
    /// The three totals are independent ints. Nothing here ties TotaleFile to the sum of
    /// TotaleFileOK and TotaleFileError, so the code that fills the report must keep them
    /// consistent.
    /// </summary>
    public int TotaleFile { get; set; }
    public int TotaleFileError { get; set; }
    public int TotaleFileOK { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoDatiGenerali
{
    public string EsitoVersamento { get; set; }
    public string ResponsabileConservazioneNomeCognome { get; set; }
    public string ResponsabileConservazioneCodFiscale { get; set; }
    public DateTime DataVersamento { get; set; }
    public RapportoDiVersamentoDatiGeneraliCreatingApplication CreatingApplication { get; set; }
    public RapportoDiVersamentoDatiGeneraliFirma Firma { get; set; }
    public string DescrizioneEsitoVersamento { get; set; }
    public string ID { get; set; }
    public string CodiceDitta { get; set; }
    public string TipoDocumento { get; set; }
    /// <summary>
    /// This int is always written, as 0 when unset.
    /// </summary>
    public int CodiceTipoDocumento { get; set; }
    public string ClasseRaggruppamento { get; set; }
    public string CodiceAnagraficaDittaZalveNix { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoDatiGeneraliCreatingApplication
{
    public string Producer { get; set; }
    public string Version { get; set; }
    public string Name { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoDatiGeneraliFirma
{
    public string CodFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoFile
{
    public string ID { get; set; }
    /// <summary>
    /// The lower-case name is kept as the element name.
    /// </summary>
    public string ditta { get; set; }
    public string Categoria { get; set; }
    public string idCampo { get; set; }
    public string NomeFile { get; set; }
    public string Oggetto { get; set; }
    public RapportoDiVersamentoFileHash Hash { get; set; }
    public RapportoDiVersamentoFileFirma Firma { get; set; }
    public string EsitoVersamento { get; set; }
    public string NoteVersamento { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoFileFirma
{
    public string NomeCognome { get; set; }
    public string CodFiscale { get; set; }
}

[Serializable]
public partial class RapportoDiVersamentoFileHash
{
    public string Value { get; set; }
    public string function { get; set; }
}

[Serializable]
[XmlRoot("RapportoVerificaIntegrita", Namespace = "", IsNullable = false)]
public partial class RapportoVerificaIntegrita
{
    public string CodicePdA { get; set; }
    public DateTime DataVerifica { get; set; }
    public string Ditta { get; set; }
    public RapportoVerificaIntegritaFileIPdA FileIPdA { get; set; }
    public int NumeroTotaleFileInPDA { get; set; }
    public int NumeroTotaleFileControllati { get; set; }
    /// <summary>
    /// Two counts sit beside the controlled-file array, and nothing derives either count from the
    /// array's length.
    /// </summary>
    public RapportoVerificaIntegritaFileControllato[] ElencoFileControllati { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileControllato
{
    public string PathFile { get; set; }
    public RapportoVerificaIntegritaFileControllatoEsito Esito { get; set; }
    public RapportoVerificaIntegritaFileControllatoHash Hash { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileControllatoEsito
{
    public string Integrita { get; set; }
    public string Leggibilita { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileControllatoHash
{
    public string function { get; set; }
    public string Value { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileIPdA
{
    public string PathFile { get; set; }
    public RapportoVerificaIntegritaFileIPdAHash Hash { get; set; }
    public RapportoVerificaIntegritaFileIPdASoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileIPdAHash
{
    public string Value { get; set; }
    public string function { get; set; }
}

[Serializable]
public partial class RapportoVerificaIntegritaFileIPdASoggettoProduttore
{
    public string CodiceFiscale { get; set; }
    public string NomeCognome { get; set; }
}

[Serializable]
public partial class RuoloType
{
    /// <summary>
    /// The element name selects the type. A TipoSoggetto11Type value is written as TipoSoggetto11,
    /// and reading maps the name back to that class. Serializing an object of any class outside the
    /// three listed raises InvalidOperationException.
    /// </summary>
    [XmlElement("TipoSoggetto11", typeof(TipoSoggetto11Type))]
    [XmlElement("TipoSoggetto12", typeof(TipoSoggetto12Type))]
    [XmlElement("TipoSoggetto31", typeof(TipoSoggetto31Type))]
    public object Item { get; set; }
}

[Serializable]
public partial class TipoRegistroType
{
    /// <summary>
    /// With no XmlElement, the registration details are written under an element literally named
    /// Item.
    /// </summary>
    public NoRegistroType Item { get; set; }
}

[Serializable]
public partial class TipoSoggetto11Type
{
    /// <summary>
    /// Item is one of PF, PG or PAI, chosen by its runtime class on output and by element name on
    /// input.
    /// </summary>
    [XmlElement("PF", typeof(PFType))]
    [XmlElement("PG", typeof(PGType))]
    [XmlElement("PAI", typeof(PAIType))]
    public object Item { get; set; }
}

[Serializable]
public partial class TipoSoggetto12Type
{
    [XmlElement("PF", typeof(PFType))]
    [XmlElement("PG", typeof(PGType))]
    [XmlElement("PAI", typeof(PAIType))]
    public object Item { get; set; }
}

[Serializable]
public partial class TipoSoggetto31Type
{
    [XmlElement("PF", typeof(PFType))]
    [XmlElement("PG", typeof(PGType))]
    [XmlElement("PAI", typeof(PAIType))]
    public object Item { get; set; }
}

[Serializable]
public partial class TracciatureModificheDocumentoType
{
    public TipoModificaType TipoModifica { get; set; }
    public PFType SoggettoAutoreDellaModifica { get; set; }
    public DateTime DataModifica { get; set; }
    public IdDocType IdDocVersionePrecedente { get; set; }
}

[Serializable]
public partial class UtenteRichiedenteDistribuzione
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
public partial class VerificaType
{
    /// <summary>
    /// All four flags are always written, so an unset VerificaType states false for each check.
    /// </summary>
    public bool FirmatoDigitalmente { get; set; }
    public bool MarcaturaTemporale { get; set; }
    public bool SigillatoElettronicamente { get; set; }
    public bool ConformitaCopieImmagineSuSupportoInformatico { get; set; }
}

namespace sincro
{

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Agent
    {
        [XmlAttribute]
        public sincro.AgentType type { get; set; }
        [XmlAttribute]
        public sincro.AgentRole role { get; set; }
        public sincro.AgentName AgentName { get; set; }
        /// <summary>
        /// Without XmlElement, the array becomes an Agent_ID wrapper containing one Agent_ID
        /// element per item. The same nesting applies to the other un-attributed arrays in this
        /// namespace.
        /// </summary>
        public sincro.Agent_ID[] Agent_ID { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class AgentName
    {
        /// <summary>
        /// A string becomes FormalName and a NameAndSurname becomes a structured name; only one of
        /// them can appear.
        /// </summary>
        [XmlElement("FormalName", typeof(string))]
        [XmlElement("NameAndSurname", typeof(NameAndSurname))]
        public object Item { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Agent_ID
    {
        [XmlAttribute]
        public sincro.Agent_IDScheme scheme { get; set; }
        /// <summary>
        /// XmlText puts the identifier in the element body, while scheme goes into an attribute on
        /// the same element.
        /// </summary>
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class CreatingApplication
    {
        public string Version { get; set; }
        public string Producer { get; set; }
        public string Name { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class File
    {
        /// <summary>
        /// format is an attribute, so its place among the properties does not affect element order.
        /// A null value leaves it out.
        /// </summary>
        [XmlAttribute]
        public string format { get; set; }
        public sincro.Identifier ID { get; set; }
        public string Path { get; set; }
        public sincro.Hash Hash { get; set; }
        public sincro.MoreInfo MoreInfo { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class FileGroup
    {
        public sincro.File[] File { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Hash
    {
        [XmlText]
        public string Value { get; set; }
        [XmlAttribute]
        public string function { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    [XmlRoot("IdC", Namespace = "http://www.uni.com/U3011/sincro/", IsNullable = false)]
    public partial class IdC
    {
        public sincro.FileGroup[] FileGroup { get; set; }
        public sincro.SelfDescription SelfDescription { get; set; }
        public sincro.VdC VdC { get; set; }
        public sincro.Process Process { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Identifier
    {
        [XmlText]
        public string Value { get; set; }
        [XmlAttribute]
        public string scheme { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class LawAndRegulations
    {
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class MoreInfo
    {
        /// <summary>
        /// XMLScheme is a child element here, while the 2022 index's MoreInfo carries xmlSchema as
        /// an attribute. Item embeds the MoreInfoBase members under an element named Item.
        /// </summary>
        public string XMLScheme { get; set; }
        public MoreInfoBase Item { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class NameAndSurname
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Process
    {
        public sincro.Agent[] Agent { get; set; }
        public sincro.TimeReference TimeReference { get; set; }
        public sincro.LawAndRegulations LawAndRegulations { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class SelfDescription
    {
        public sincro.Identifier ID { get; set; }
        public sincro.CreatingApplication CreatingApplication { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class TimeReference
    {
        /// <summary>
        /// The reference time is a bare DateTime inside an Item element, with no timestamp flag.
        /// </summary>
        public DateTime Item { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class VdC
    {
        public sincro.Identifier ID { get; set; }
        public sincro.MoreInfo MoreInfo { get; set; }
    }
}

namespace sincro2022
{

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class Agent
    {
        public sincro2022.AgentID[] AgentID { get; set; }
        public sincro2022.AgentName AgentName { get; set; }
        [XmlAttribute]
        public sincro2022.AgentAgentType agentType { get; set; }
        public sincro2022.RelevantDocument[] RelevantDocument { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class AgentID
    {
        [XmlText]
        public string Value { get; set; }
        [XmlAttribute]
        public string nameRegistrationAuthority { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class AgentName
    {
        [XmlElement("FormalName", typeof(string))]
        [XmlElement("NameAndSurname", typeof(NameAndSurname))]
        public object Item { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class CreatingApplication
    {
        public string Version { get; set; }
        public string Producer { get; set; }
        public string Name { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class File
    {
        /// <summary>
        /// Declaration order gives Path, MoreInfo, ID, Hash as the element order, which differs
        /// from the 2010 File. format is an attribute and does not count toward that order.
        /// </summary>
        public string Path { get; set; }
        public sincro2022.MoreInfo MoreInfo { get; set; }
        [XmlAttribute]
        public string format { get; set; }
        public sincro2022.ID ID { get; set; }
        public sincro2022.Hash Hash { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class FileGroup
    {
        /// <summary>
        /// A 2022 file group carries its own identifier, which the 2010 FileGroup lacks.
        /// </summary>
        public sincro2022.ID ID { get; set; }
        public sincro2022.File[] File { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class Hash
    {
        [XmlText]
        public string Value { get; set; }
        /// <summary>
        /// The attribute is named hashFunction, not function as in the 2010 Hash, so the two Hash
        /// classes cannot share XML.
        /// </summary>
        [XmlAttribute]
        public string hashFunction { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class ID
    {
        [XmlAttribute]
        public string scheme { get; set; }
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class MoreInfo
    {
        /// <summary>
        /// Item embeds a DocumentoInformaticoType under an element named Item. The schema name goes
        /// in the xmlSchema attribute.
        /// </summary>
        public DocumentoInformaticoType Item { get; set; }
        [XmlAttribute]
        public string xmlSchema { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class NameAndSurname
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    [XmlRoot("PIndex", Namespace = "http://www.uni.com/U3011/sincro-v2/", IsNullable = false)]
    public partial class PIndex
    {
        public sincro2022.FileGroup[] FileGroup { get; set; }
        public sincro2022.SelfDescription SelfDescription { get; set; }
        public sincro2022.PVolume PVolume { get; set; }
        public sincro2022.Process Process { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class PIndexID
    {
        /// <summary>
        /// Same shape as ID but a separate class, so a PVolumeSource can point to another index by
        /// value without sharing an ID instance.
        /// </summary>
        [XmlAttribute]
        public string scheme { get; set; }
        [XmlText]
        public string Value { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class PVolume
    {
        public sincro2022.ID ID { get; set; }
        public string Description { get; set; }
        public sincro2022.PVolumeSource[] PVolumeSource { get; set; }
        public string Label { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class PVolumeSource
    {
        public sincro2022.ID ID { get; set; }
        public sincro2022.PIndexID PIndexID { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class Process
    {
        /// <summary>
        /// The submitter is one agent, while holders and authorized signers are arrays, each
        /// wrapped as described for arrays.
        /// </summary>
        public sincro2022.Agent Submitter { get; set; }
        public sincro2022.ProcessHolder[] Holder { get; set; }
        public sincro2022.ProcessAuthorizedSigner[] AuthorizedSigner { get; set; }
        public sincro2022.TimeReference TimeReference { get; set; }
        /// <summary>
        /// Laws and regulations are a plain string element here, where the 2010 index uses a
        /// LawAndRegulations class with XmlText.
        /// </summary>
        public string LawsAndRegulations { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class ProcessAuthorizedSigner
    {
        public sincro2022.AgentID[] AgentID { get; set; }
        public sincro2022.AgentName AgentName { get; set; }
        [XmlAttribute]
        public sincro2022.AgentAgentType agentType { get; set; }
        public sincro2022.RelevantDocument[] RelevantDocument { get; set; }
        /// <summary>
        /// ProcessHolder and this class repeat Agent's members instead of deriving from it. They
        /// differ only in the role attribute, a string signerRole here and a typed holderRole in
        /// ProcessHolder.
        /// </summary>
        [XmlAttribute]
        public string signerRole { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class ProcessHolder
    {
        public sincro2022.AgentID[] AgentID { get; set; }
        public sincro2022.AgentName AgentName { get; set; }
        [XmlAttribute]
        public sincro2022.AgentAgentType agentType { get; set; }
        public sincro2022.RelevantDocument[] RelevantDocument { get; set; }
        [XmlAttribute]
        public sincro2022.ProcessHolderHolderRole holderRole { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class RelevantDocument
    {
        /// <summary>
        /// The document reference is the element text, and its hash and hash function sit in
        /// attributes.
        /// </summary>
        [XmlText]
        public string Value { get; set; }
        [XmlAttribute]
        public string docHash { get; set; }
        [XmlAttribute]
        public string hashFunction { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class SelfDescription
    {
        public sincro2022.ID ID { get; set; }
        public sincro2022.CreatingApplication CreatingApplication { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class TimeInfo
    {
        /// <summary>
        /// The time is the element's text. attachedTimeStamp is a bool attribute, so it is always
        /// written, as false when never set.
        /// </summary>
        [XmlText]
        public DateTime Value { get; set; }
        [XmlAttribute]
        public bool attachedTimeStamp { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public partial class TimeReference
    {
        public sincro2022.TimeInfo Item { get; set; }
    }
}
