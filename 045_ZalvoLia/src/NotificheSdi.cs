using System;
using System.Xml.Serialization;

// SDI notification messages (FatturaPA exchange system), read and written with XmlSerializer:
// the root element is in the messages' namespace, the elements inside it are unqualified.
// Only the elements that GestorePEC reads or writes are kept; the others are skipped on reading.

namespace Notifiche
{
    // Messages about invoices to public administrations.

    public enum EsitoCommittente_Type
    {
        EC01,
        EC02
    }

    public enum ScartoEsito_Type
    {
        EN00,
        EN01
    }

    public class Errore_Type
    {
        public string Codice;
        public string Descrizione;
    }

    public class RiferimentoFattura_Type
    {
        public string NumeroFattura;
        public string AnnoFattura;
        public string PosizioneFattura;
    }

    [XmlRoot("RicevutaConsegna", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class RicevutaConsegna_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public DateTime DataOraConsegna;
    }

    [XmlRoot("NotificaScarto", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaScarto_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        [XmlArrayItem("Errore")]
        public Errore_Type[] ListaErrori;
    }

    [XmlRoot("NotificaMancataConsegna", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaMancataConsegna_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Descrizione;
    }

    [XmlRoot("AttestazioneTrasmissioneFattura", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class AttestazioneTrasmissioneFattura_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Note;
    }

    [XmlRoot("NotificaEsitoCommittente", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaEsitoCommittente_Type
    {
        public string IdentificativoSdI;
        public RiferimentoFattura_Type RiferimentoFattura;
        public EsitoCommittente_Type Esito;
        public string Descrizione;
        public string MessageIdCommittente;
        [XmlAttribute("versione")]
        public string versione = "1.0";
    }

    [XmlRoot("NotificaEsito", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaEsito_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public NotificaEsitoCommittente_Type EsitoCommittente;
    }

    [XmlRoot("NotificaDecorrenzaTermini", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaDecorrenzaTermini_Type
    {
        public string IdentificativoSdI;
        public RiferimentoFattura_Type RiferimentoFattura;
        public string NomeFile;
        public string Descrizione;
    }

    [XmlRoot("ScartoEsitoCommittente", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class ScartoEsitoCommittente_Type
    {
        public string IdentificativoSdI;
        public ScartoEsito_Type Scarto;
        public string MessageIdCommittente;
    }

    [XmlRoot("MetadatiInvioFile", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class MetadatiInvioFile_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string CodiceDestinatario;
        public string Formato;
        public string Note;
    }
}

namespace Notifiche_Privati
{
    // Messages about invoices between private parties.

    public class Errore_Type
    {
        public string Codice;
        public string Descrizione;
    }

    [XmlRoot("RicevutaConsegna", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaConsegna_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Hash;
        public DateTime DataOraConsegna;
    }

    [XmlRoot("RicevutaScarto", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaScarto_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Hash;
        [XmlArrayItem("Errore")]
        public Errore_Type[] ListaErrori;
    }

    [XmlRoot("RicevutaImpossibilitaRecapito", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaImpossibilitaRecapito_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Hash;
        public string Descrizione;
        public string Note;
    }

    [XmlRoot("FileMetadati", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class FileMetadati_Type
    {
        public string IdentificativoSdI;
        public string NomeFile;
        public string Hash;
        public string CodiceDestinatario;
        public string Formato;
        public string Note;
    }
}

namespace NotificheNso
{
    // Metadata notification that comes with an NSO order.

    [XmlRoot("MetadatiInvioFile", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class MetadatiInvioFile_Type
    {
        public string Identificativo;
        public string NomeFile;
        public string Formato;
        public string Note;
    }
}
