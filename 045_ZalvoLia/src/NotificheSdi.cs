/*
 * XmlSerializer maps these classes to the SDI messages, which fall into three groups. The first
 * group covers invoices to public administrations. The second covers invoices between private
 * parties, whose messages add a Hash. The third is the metadata that comes with an NSO order. A
 * serializer built for one of these types reads only a document whose root element has the same
 * name and namespace as its XmlRoot, and a different root makes Deserialize throw
 * InvalidOperationException. The caller therefore has to pick the class that matches the file it
 * has.
 */
using System;
using System.Xml.Schema;
using System.Xml.Serialization;

// SDI notification messages (FatturaPA exchange system), read and written with XmlSerializer:
// the root element is in the messages' namespace, the elements inside it are unqualified.
// Only the elements that GestorePEC reads or writes are kept; the others are skipped on reading.

namespace Notifiche
{
    // Messages about invoices to public administrations.

    public enum EsitoCommittente_Type
    {
        /// <summary>
        /// XmlSerializer writes and reads enum members by name, so the element text must be exactly
        /// EC01 or EC02, and any other text makes deserialization fail.
        /// </summary>
        EC01,
        EC02
    }

    /// <summary>
    /// DatiNotificheSdi.tipoScartoEsitoCommittente uses this type, and it is read from the Scarto
    /// element of ScartoEsitoCommittente_Type.
    /// </summary>
    public enum ScartoEsito_Type
    {
        EN00,
        EN01
    }

    /// <summary>
    /// Errore_Type has no XmlRoot because it only appears as an item of ListaErrori in
    /// NotificaScarto_Type.
    /// </summary>
    public class Errore_Type
    {
        /// <summary>
        /// Children of the namespaced root carry no namespace. Without the Unqualified form they
        /// would be expected in the root's namespace, would not match, and would stay null.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Codice;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    /// <summary>
    /// RiferimentoFattura_Type is a nested element shared by NotificaEsitoCommittente_Type and
    /// NotificaDecorrenzaTermini_Type, and it is absent unless the message includes it.
    /// </summary>
    public class RiferimentoFattura_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NumeroFattura;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string AnnoFattura;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string PosizioneFattura;
    }

    [XmlRoot("RicevutaConsegna", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class RicevutaConsegna_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        /// <summary>
        /// The text is parsed as an xs:dateTime and text in another format throws. If the element
        /// is missing, the field keeps DateTime.MinValue.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public DateTime DataOraConsegna;
    }

    [XmlRoot("NotificaScarto", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaScarto_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        /// <summary>
        /// The errors are read as a ListaErrori wrapper holding Errore items, and the array stays
        /// null when the wrapper is absent.
        /// </summary>
        [XmlArray(Form = XmlSchemaForm.Unqualified), XmlArrayItem("Errore", Form = XmlSchemaForm.Unqualified)]
        public Errore_Type[] ListaErrori;
    }

    [XmlRoot("NotificaMancataConsegna", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaMancataConsegna_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    [XmlRoot("AttestazioneTrasmissioneFattura", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class AttestazioneTrasmissioneFattura_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Note;
    }

    /// <summary>
    /// NotificaEsitoCommittente_Type is the only message here with an attribute. A new instance
    /// serializes with versione="1.0", and reading a document replaces it with the document's value
    /// when the attribute is present.
    /// </summary>
    [XmlRoot("NotificaEsitoCommittente", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaEsitoCommittente_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public RiferimentoFattura_Type RiferimentoFattura;
        /// <summary>
        /// Esito is a non-nullable enum, so a message without Esito reads as EC01, its first
        /// member.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public EsitoCommittente_Type Esito;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string MessageIdCommittente;
        [XmlAttribute("versione")]
        public string versione = "1.0";
    }

    /// <summary>
    /// When EsitoCommittente is nested here, its own XmlRoot is ignored. The element is then named
    /// after the field and is unqualified like the other children.
    /// </summary>
    [XmlRoot("NotificaEsito", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaEsito_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public NotificaEsitoCommittente_Type EsitoCommittente;
    }

    /// <summary>
    /// RiferimentoFattura and NomeFile both appear here, so a caller can identify the invoice
    /// either by number, year and position or by file name.
    /// </summary>
    [XmlRoot("NotificaDecorrenzaTermini", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class NotificaDecorrenzaTermini_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public RiferimentoFattura_Type RiferimentoFattura;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    [XmlRoot("ScartoEsitoCommittente", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class ScartoEsitoCommittente_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        /// <summary>
        /// Scarto is read like Esito, so a missing element gives EN00.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public ScartoEsito_Type Scarto;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string MessageIdCommittente;
    }

    /// <summary>
    /// This type shares its element name and namespace with NotificheNso.MetadatiInvioFile_Type, so
    /// one file can be read by either type.
    /// </summary>
    [XmlRoot("MetadatiInvioFile", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class MetadatiInvioFile_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Formato;
        /// <summary>
        /// Note is the last element kept. Any later elements in a document are skipped on reading.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Note;
    }
}

namespace Notifiche_Privati
{
    // Messages about invoices between private parties.

    public class Errore_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Codice;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    /// <summary>
    /// The element names match those in the Notifiche namespace, but the namespace differs, so a
    /// serializer for one group fails on a file from the other.
    /// </summary>
    [XmlRoot("RicevutaConsegna", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaConsegna_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Hash;
        /// <summary>
        /// Hash appears only in this group's messages.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public DateTime DataOraConsegna;
    }

    /// <summary>
    /// RicevutaScarto carries the same error list as NotificaScarto, adding Hash, under a different
    /// root name.
    /// </summary>
    [XmlRoot("RicevutaScarto", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaScarto_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Hash;
        [XmlArray(Form = XmlSchemaForm.Unqualified), XmlArrayItem("Errore", Form = XmlSchemaForm.Unqualified)]
        public Errore_Type[] ListaErrori;
    }

    /// <summary>
    /// RicevutaImpossibilitaRecapito_Type carries both Descrizione and Note as plain text.
    /// </summary>
    [XmlRoot("RicevutaImpossibilitaRecapito", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class RicevutaImpossibilitaRecapito_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Hash;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Descrizione;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Note;
    }

    /// <summary>
    /// FileMetadati plays the same role for private parties as MetadatiInvioFile, adding Hash.
    /// </summary>
    [XmlRoot("FileMetadati", Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/messaggi/v1.0")]
    public class FileMetadati_Type
    {
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Hash;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Formato;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Note;
    }
}

namespace NotificheNso
{
    // Metadata notification that comes with an NSO order.

    [XmlRoot("MetadatiInvioFile", Namespace = "http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public class MetadatiInvioFile_Type
    {
        /// <summary>
        /// Here the identifier is read from Identificativo. If an NSO metadata file is read with
        /// Notifiche.MetadatiInvioFile_Type instead, its IdentificativoSdI stays null, because
        /// unknown elements are skipped.
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Identificativo;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string NomeFile;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Formato;
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string Note;
    }
}
