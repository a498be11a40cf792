/*
 * Maps a UBL 2 Order document to classes that XmlSerializer can read and write, with the root
 * Order element bound to OrderType. Each field names the namespace of its element: basic values in
 * CommonBasicComponents-2 and aggregates in CommonAggregateComponents-2. A field without a
 * namespace takes the namespace of the type that declares it. When an Order is read, XmlSerializer
 * skips any element that has no matching field here. ID, EndpointID and CompanyID share
 * IdentifierType, so each one carries its text and a schemeID attribute. The attached documents
 * arrive as base64 text that is decoded into bytes.
 */
using System.Xml.Serialization;
using System;
namespace UBL_Ordine{
    #pragma warning disable
    // UBL 2 order (the NSO order) with the members the NSO import reads: identification, the
    // parties with their endpoint, name and tax number, and the attached documents.
    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:Order-2")]
    [XmlRootAttribute("Order", Namespace="urn:oasis:names:specification:ubl:schema:xsd:Order-2", IsNullable=false)]
    public partial class OrderType {

        /// <summary>
        /// The order's own identifier is read from its text, and schemeID is read when the
        /// attribute is present.
        /// </summary>
        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public IDType ID;

        /// <summary>
        /// The xs:date text such as 2024-03-15 becomes a DateTime at midnight, and only the date
        /// part is written back.
        /// </summary>
        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public IssueDateType IssueDate;

        /// <summary>
        /// Without an array wrapper element, each repeated AdditionalDocumentReference element sits
        /// directly under Order and becomes one entry, in document order.
        /// </summary>
        [XmlElementAttribute("AdditionalDocumentReference", Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
        public DocumentReferenceType[] AdditionalDocumentReference;

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
        public CustomerPartyType BuyerCustomerParty;

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
        public SupplierPartyType SellerSupplierParty;

        /// <summary>
        /// The accounting customer reuses CustomerPartyType, so it is read through the same Party
        /// path as the buyer.
        /// </summary>
        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
        public CustomerPartyType AccountingCustomerParty;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class DocumentReferenceType {

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public IDType ID;

        /// <summary>
        /// With no namespace given, this element is looked up in CommonAggregateComponents-2, the
        /// namespace of DocumentReferenceType.
        /// </summary>
        public AttachmentType Attachment;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class AttachmentType {

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public EmbeddedDocumentBinaryObjectType EmbeddedDocumentBinaryObject;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class CustomerPartyType {

        public PartyType Party;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class SupplierPartyType {

        public PartyType Party;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class PartyType {

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public EndpointIDType EndpointID;

        /// <summary>
        /// This element has no namespace, so it takes the aggregate namespace of PartyType, and
        /// each repeated PartyName becomes one array entry.
        /// </summary>
        [XmlElementAttribute("PartyName")]
        public PartyNameType[] PartyName;

        /// <summary>
        /// Each PartyTaxScheme element fills one entry, and its CompanyID holds the tax number.
        /// </summary>
        [XmlElementAttribute("PartyTaxScheme")]
        public PartyTaxSchemeType[] PartyTaxScheme;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class PartyNameType {

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public NameType Name;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2")]
    public partial class PartyTaxSchemeType {

        [XmlElementAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
        public CompanyIDType CompanyID;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class IdentifierType {

        [XmlAttributeAttribute(DataType="normalizedString")]
        public string schemeID;

        /// <summary>
        /// This is the identifier's element content; normalizedString leaves no tabs or line breaks
        /// in the value.
        /// </summary>
        [XmlTextAttribute(DataType="normalizedString")]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class IDType : IdentifierType {
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class EndpointIDType : IdentifierType {
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class CompanyIDType : IdentifierType {
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class NameType {

        /// <summary>
        /// The xs:language type holds codes such as it or en-GB.
        /// </summary>
        [XmlAttributeAttribute(DataType="language")]
        public string languageID;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class IssueDateType {

        [XmlTextAttribute(DataType="date")]
        public DateTime Value;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class BinaryObjectType {

        [XmlAttributeAttribute(DataType="normalizedString")]
        public string mimeCode;

        [XmlAttributeAttribute()]
        public string filename;

        /// <summary>
        /// The element text is base64-decoded into the document's bytes, while filename and
        /// mimeCode come from attributes on the same element.
        /// </summary>
        [XmlTextAttribute(DataType="base64Binary")]
        public byte[] Value;
    }

    [XmlTypeAttribute(Namespace="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2")]
    public partial class EmbeddedDocumentBinaryObjectType : BinaryObjectType {
    }
}
