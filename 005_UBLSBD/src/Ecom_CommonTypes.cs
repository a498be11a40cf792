/*
 * XmlSerializer classes for the GS1 XML 3 shared_common and ecom_common types. Code values share
 * CodeType: its text content is the code and its attributes name the code list. The many empty
 * subclasses exist only so each code gets its own XML type name. Several optional value-type
 * members are paired with an ignored ...Specified bool. The serializer writes such an element only
 * when its flag is true, and sets the flag when it reads one.
 */
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;
using System;
namespace UBL_SBD{
    #pragma warning disable
    // GS1 XML 3 shared and ecom common types that the order types above refer to. Elements are
    // unqualified, as in the other types of this namespace; only the members in use are kept.

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class CodeType {

        /// <summary>
        /// Attributes on the code element. A null value leaves the attribute out when serializing.
        /// </summary>
        [XmlAttributeAttribute()]
        public string codeListAgencyCode;

        [XmlAttributeAttribute()]
        public string codeListVersion;

        /// <summary>
        /// The element's text content, i.e. the code itself: &lt;x&gt;EUR&lt;/x&gt; typed as
        /// CurrencyCodeType reads into Value "EUR".
        /// </summary>
        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class CurrencyCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class AdministrativeUnitTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class DeliveryMethodCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class DutyFeeTaxExemptionReasonCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class DutyFeeTaxTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class EuUniqueIDTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class HandlingInstructionCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ItemSourceCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ItemTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class LineItemActionCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class OrderInstructionCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class PhysicalOrLogicalStateDescriptionCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ShipmentSplitMethodCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TaxCategoryCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TradeItemDataOwnerCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TransactionalReferenceTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TransportMeansTypeCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TransportServiceCategoryCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TransportServiceLevelCodeType : CodeType {
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class AmountType {

        /// <summary>
        /// Sits as an attribute beside the amount text, e.g. currencyCode="EUR".
        /// </summary>
        [XmlAttributeAttribute()]
        public string currencyCode;

        /// <summary>
        /// Written in invariant form with a dot separator whatever the culture. 12.50m keeps its
        /// scale and is written as "12.50".
        /// </summary>
        [XmlTextAttribute()]
        public decimal Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class IdentifierType {

        /// <summary>
        /// The two attributes describe the scheme the identifier text belongs to. Each is omitted
        /// when null.
        /// </summary>
        [XmlAttributeAttribute()]
        public string identificationSchemeAgencyCode;

        [XmlAttributeAttribute()]
        public string identificationSchemeName;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class Description80Type {

        /// <summary>
        /// Description80Type, Description200Type and Description500Type are structurally identical:
        /// the numbers appear only in the XML type names, and nothing here limits the text length.
        /// </summary>
        [XmlAttributeAttribute()]
        public string languageCode;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class Description200Type {

        [XmlAttributeAttribute()]
        public string languageCode;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class Description500Type {

        [XmlAttributeAttribute()]
        public string languageCode;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class DateOptionalTimeType {

        /// <summary>
        /// DataType date writes the xs:date form yyyy-MM-dd and drops the time of day. The time
        /// element below uses the xs:time form.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime date;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified, DataType="time")]
        public DateTime time;

        /// <summary>
        /// Governs only the time element: the default false omits it on write, and reading a time
        /// element sets it. date has no flag and is always written, as 0001-01-01 if never set.
        /// </summary>
        [XmlIgnoreAttribute()]
        public bool timeSpecified;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ExtensionType {

        /// <summary>
        /// Child elements of the extension, whatever their namespace, are kept as raw XmlElement
        /// nodes for the caller to interpret.
        /// </summary>
        [XmlAnyElementAttribute()]
        public XmlElement[] Any;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ContactType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType contactTypeCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string personName;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string departmentName;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class ColourType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType colourCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Description80Type colourDescription;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class SizeType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Description80Type descriptiveSize;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType sizeCode;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public partial class TradeItemClassificationType {

        /// <summary>
        /// A plain string, so no code format is checked.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string gpcCategoryCode;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class EcomStringAttributeValuePairListType {

        /// <summary>
        /// A name/value pair: the name goes in the attribute and the value is the element text.
        /// </summary>
        [XmlAttributeAttribute()]
        public string attributeName;

        [XmlTextAttribute()]
        public string Value;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class Ecom_PartyIdentificationType {

        /// <summary>
        /// A plain string with no format or check-digit validation.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string gln;

        /// <summary>
        /// The explicit element name makes the array a run of repeated
        /// additionalPartyIdentification elements with no wrapper. A null or empty array writes
        /// none.
        /// </summary>
        [XmlElementAttribute("additionalPartyIdentification", Form=XmlSchemaForm.Unqualified)]
        public IdentifierType[] additionalPartyIdentification;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class TransactionalPartyType : Ecom_PartyIdentificationType {

        /// <summary>
        /// Inherits gln and additionalPartyIdentification, and XmlSerializer writes base-class
        /// members before the contact elements.
        /// </summary>
        [XmlElementAttribute("contact", Form=XmlSchemaForm.Unqualified)]
        public ContactType[] contact;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class Ecom_EntityIdentificationType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string entityIdentification;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Ecom_PartyIdentificationType contentOwner;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class Ecom_DocumentReferenceType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string entityIdentification;

        /// <summary>
        /// Written as xs:dateTime only when creationDateTimeSpecified is true. A reader sets the
        /// flag when the element is present.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public DateTime creationDateTime;

        [XmlIgnoreAttribute()]
        public bool creationDateTimeSpecified;

        /// <summary>
        /// XmlSerializer maps xs:nonNegativeInteger to string, since the schema type has no upper
        /// bound.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified, DataType="nonNegativeInteger")]
        public string lineItemNumber;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class Ecom_TradeItemIdentificationType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string gtin;

        /// <summary>
        /// Repeated elements with no wrapper, written after gtin.
        /// </summary>
        [XmlElementAttribute("additionalTradeItemIdentification", Form=XmlSchemaForm.Unqualified)]
        public IdentifierType[] additionalTradeItemIdentification;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class TransactionalItemDataType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string batchNumber;

        /// <summary>
        /// xs:date, written only when bestBeforeDateSpecified is true.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime bestBeforeDate;

        [XmlIgnoreAttribute()]
        public bool bestBeforeDateSpecified;

        /// <summary>
        /// Each serial number is its own serialNumber element, and a null array writes none.
        /// </summary>
        [XmlElementAttribute("serialNumber", Form=XmlSchemaForm.Unqualified)]
        public string[] serialNumber;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class EcomDocumentType {

        /// <summary>
        /// creationDateTime and documentStatusCode have no Specified flag, so they are always
        /// written, as the type defaults if never set. Only documentActionCode is optional, through
        /// its flag.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public DateTime creationDateTime;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public DocumentStatusEnumerationType documentStatusCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public DocumentActionEnumerationType documentActionCode;

        [XmlIgnoreAttribute()]
        public bool documentActionCodeSpecified;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string documentStructureVersion;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class AllowanceChargeType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType allowanceChargeType;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType settlementType;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public AmountType allowanceChargeAmount;

        /// <summary>
        /// The percentage is written only when allowanceChargePercentageSpecified is true. The
        /// reference-type members around it are simply omitted when null.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public decimal allowanceChargePercentage;

        [XmlIgnoreAttribute()]
        public bool allowanceChargePercentageSpecified;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Description80Type allowanceChargeDescription;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class PaymentTermsType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType paymentTermsEventCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType paymentTermsTypeCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Description500Type proximoCutOffDay;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class DeliveryTermsType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType incotermsCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Description200Type deliveryInstructions;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:ecom_common:xsd:3")]
    public partial class CurrencyExchangeRateInformationType {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CurrencyCodeType currencyConversionFromCode;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CurrencyCodeType currencyConversionToCode;

        /// <summary>
        /// exchangeRate has no Specified flag, so it is always written, as 0 if unset.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public decimal exchangeRate;
    }

    [XmlTypeAttribute(Namespace="urn:gs1:ecom:order:xsd:3")]
    public partial class ReferencedOrderType {

        /// <summary>
        /// Declared in the order namespace rather than ecom_common. It points to another order
        /// through its document reference, qualified by the relationship code.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public CodeType orderRelationship;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Ecom_DocumentReferenceType documentReference;
    }
}
