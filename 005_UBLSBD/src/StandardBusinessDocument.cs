/*
 * Deserializing gives typed header objects plus one untyped XmlElement for the payload. A second
 * XmlSerializer pass with the payload's own type is needed to read the payload.
 */
using System.Xml;
using System.Xml.Serialization;
using System;
namespace UBL_SBD{
    #pragma warning disable
    // UN/CEFACT Standard Business Document that wraps an NSO order: the header and, as Any, the
    // document it carries (the UBL order, read with UBL_Ordine.OrderType).
    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    [XmlRootAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader", IsNullable=false)]
    public partial class StandardBusinessDocument {

        public StandardBusinessDocumentHeader StandardBusinessDocumentHeader;

        [XmlAnyElementAttribute()]
        public XmlElement Any;
    }

    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    public partial class StandardBusinessDocumentHeader {

        public string HeaderVersion;

        /// <summary>
        /// Sender and Receiver are repeated elements with no wrapper. Each Partner holds one
        /// Identifier whose Authority attribute names the identification scheme.
        /// </summary>
        [XmlElementAttribute("Sender")]
        public Partner[] Sender;

        [XmlElementAttribute("Receiver")]
        public Partner[] Receiver;

        public DocumentIdentification DocumentIdentification;
    }

    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    public partial class Partner {

        public PartnerIdentification Identifier;
    }

    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    public partial class PartnerIdentification {

        [XmlAttributeAttribute()]
        public string Authority;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    public partial class DocumentIdentification {

        public string Standard;

        public string TypeVersion;

        public string InstanceIdentifier;

        public string Type;

        /// <summary>
        /// This has no Specified flag, so it is always written, as the DateTime default if unset.
        /// It is parsed as xs:dateTime on read.
        /// </summary>
        public DateTime CreationDateAndTime;
    }
}
