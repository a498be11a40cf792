using System;
using System.Xml.Serialization;
using System.Xml;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public enum FE_TabellaDecodifica
    {
        FE_TipoDocumento,
        FE_RegimeFiscale
    }

    public enum TipoPacchetto
    {
        PacchettoVersamento,
        PacchettoArchiviazione,
        PacchettoDistribuzione
    }

    public enum TipoOperazioneConservazione
    {
        PDV_RichiestaVersamento,
        PDV_FileNonFirmatiInLotto,
        PDV_NonVersato,
        PDV_CreataPath,
        PDA_RichiestaCreazione,
        PDA_NonCreato,
        PDD_NonCreato,
        PDD_RichiestaCreazione,
        ErroreProcedura,
        CONTROLLO_INTEGRITA_Richiesta,
        CONTROLLO_INTEGRITA_Non_Effettuato,
        Verifica
    }

    public enum TipoRicevuta
    {
        RicevutaVersamento,
        RicevutaArchiviazione
    }

    public enum StatoPacchettoVersato
    {
        PacchettoInlavorazione,
        PacchettoVersato,
        PacchettoArchiviato,
        // States of the package as the conservation service reports them (061's lots screen).
        EsitoPositivo,
        ERROR,
        VELTADEX_CONVERSATO,
        Versato,
        CHIUSO
    }

    public enum RisultatoOperazione : int
    {
        Richiesta,
        Effettuato,
        NonEffettuato
    }

    public enum TipoSoggettoEmittente
    {
        CP,
        TS
    }

    public enum enumProtServerSmtp
    {
        SSL,
        START_TLS,
    }
    /// <summary>
    /// Valori di Enum, presi da DB, rappresentanti gli stato 
    /// di utilizzo dell'Attivita
    /// </summary>
    public enum statoAttivita
    { /// <summary>
        /// Attiva
        /// </summary>
        A,
        /// <summary>
        /// Chiusa
        /// </summary>
        C,
        /// <summary>
        /// Rifiutata
        /// </summary>
        R
    };
}

[System.Serializable()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
public enum ModalitaDiFormazioneType
{
    [System.Xml.Serialization.XmlEnumAttribute("creazione tramite utilizzo di strumenti software che assicurino la produzione di \r\ndocumenti nei formati previsti in allegato 2")]
    creazionetramiteutilizzodistrumentisoftwarecheassicurinolaproduzionedidocumentineiformatiprevistiinallegato2,

    [System.Xml.Serialization.XmlEnumAttribute("acquisizione di un documento informatico per via telematica o su supporto \r\ninformatico, acquisizione della copia per immagine su supporto informatico di un documento analogico, acquisizione della copia informatica di \r\nun documento analogico")]
    acquisizionediundocumentoinformaticoperviatelematicaosusupportoinformaticoacquisizionedellacopiaperimmaginesusupportoinformaticodiundocumentoanalogicoacquisizionedellacopiainformaticadiundocumentoanalogico,

    [System.Xml.Serialization.XmlEnumAttribute("memorizzazione su supporto informatico in formato digitale delle informazioni \r\nrisultanti da transazioni o processi informatici o dalla presentazione telematica di dati attraverso moduli o formulari resi disponibili ad utente")]
    memorizzazionesusupportoinformaticoinformatodigitaledelleinformazionirisultantidatransazionioprocessiinformaticiodallapresentazionetelematicadidatiattraversomodulioformulariresidisponibiliadutente,

    [System.Xml.Serialization.XmlEnumAttribute("generazione o raggruppamento anche in via automatica di un insieme di dati o \r\nregistrazioni, provenienti da una o più banche dati, anche appartenenti a più soggetti interoperanti, secondo una struttura logica predeterminata \r\ne memorizzata in forma statica")]
    generazioneoraggruppamentoancheinviaautomaticadiuninsiemedidatioregistrazioniprovenientidaunaopiùbanchedatiancheappartenentiapiùsoggettiinteroperantisecondounastrutturalogicapredeterminataememorizzatainformastatica,
}

[System.Serializable()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
public enum TipoAggregazioneType
{
    Fascicolo,

    [System.Xml.Serialization.XmlEnumAttribute("Serie Documentale")]
    SerieDocumentale,

    [System.Xml.Serialization.XmlEnumAttribute("Serie Di Fascicoli")]
    SerieDiFascicoli,
}

[System.Serializable()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
public enum TipoModificaType
{
    Annullamento,
    Rettifica,
    Integrazione,
    Annotazione,
}

[System.Serializable()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
public enum TipologiaDiFlussoType
{
    E,
    U,
    I,
}

namespace sincro
{
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum FileEncoding
    {
        [System.Xml.Serialization.XmlEnumAttribute("7bit")]
        Item7bit,

        [System.Xml.Serialization.XmlEnumAttribute("8bit")]
        Item8bit,

        base64,

        binary,

        quotedprintable,

        xtoken,
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum AgentRole
    {
        PreservationManager,

        Operator,

        PublicOfficer,

        Delegate,

        OtherRole,
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum AgentType
    {
        person,

        organization,
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum Agent_IDScheme
    {
        TaxCode,

        VATRegistrationNumber,

        NationalHealthCareAuthority,

        OtherScheme,
    }
}

namespace sincro2022
{
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public enum PIndexSourceDerivation
    {
        onetoone,
        manytoone,
        onetomany
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public enum ExternalMetadataEncoding
    {
        [System.Xml.Serialization.XmlEnumAttribute("7bit")]
        Item7bit,

        [System.Xml.Serialization.XmlEnumAttribute("8bit")]
        Item8bit,
        base64,
        binary,

        [System.Xml.Serialization.XmlEnumAttribute("quoted-printable")]
        quotedprintable,
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public enum AgentAgentType
    {
        [System.Xml.Serialization.XmlEnumAttribute("natural person")]
        naturalperson,

        [System.Xml.Serialization.XmlEnumAttribute("legal person")]
        legalperson,
    }

    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro-v2/")]
    public enum ProcessHolderHolderRole
    {
        [System.Xml.Serialization.XmlEnumAttribute("soggetto produttore")]
        soggettoproduttore,

        [System.Xml.Serialization.XmlEnumAttribute("soggetto proprietario")]
        soggettoproprietario,

        [System.Xml.Serialization.XmlEnumAttribute("soggetto possessore")]
        soggettopossessore,

        [System.Xml.Serialization.XmlEnumAttribute("soggetto detentore")]
        soggettodetentore,
    }
}
