/*
 * Reads an NSO order wrapped in a Standard Business Document with the UBL_SBD and UBL_Ordine
 * serializable classes. The envelope is deserialized first, and its Any element holds the UBL
 * Order, which a second serializer for OrderType reads. That order is then serialized and read
 * back, to check that the date, scheme attribute and binary attachment survive the round trip. A
 * separate test reads a GS1 order line by giving the serializer an explicit root element and
 * namespace.
 */
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Xunit;

namespace Libraries.Tests
{
    // 005: an NSO order in its Standard Business Document, read as 004's NSO_GetObjDocumentAndOrder does.
    public class NsoOrderTests
    {
        /// <summary>
        /// The header and the body use different namespaces. The Order element declares its default
        /// namespace and its cac and cbc prefixes itself, so it can be cut out and parsed on its
        /// own. The sender identifier has the form scheme:value.
        /// </summary>
        private const string Sbd =
"<sh:StandardBusinessDocument xmlns:sh=\"http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader\">" +
"<sh:StandardBusinessDocumentHeader><sh:HeaderVersion>1.0</sh:HeaderVersion><sh:Sender><sh:Identifier Authority=\"iso6523-actorid-upis\">0201:UFABCD</sh:Identifier></sh:Sender>" +
"<sh:DocumentIdentification><sh:Standard>urn:oasis:names:specification:ubl:schema:xsd:Order-2</sh:Standard><sh:TypeVersion>2.1</sh:TypeVersion><sh:InstanceIdentifier>x1</sh:InstanceIdentifier><sh:Type>Order</sh:Type><sh:CreationDateAndTime>2026-12-14T10:00:00</sh:CreationDateAndTime></sh:DocumentIdentification></sh:StandardBusinessDocumentHeader>" +
"<Order xmlns=\"urn:oasis:names:specification:ubl:schema:xsd:Order-2\" xmlns:cac=\"urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2\" xmlns:cbc=\"urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2\">" +
"<cbc:CustomizationID>urn:fdc:peppol.eu:poacc:trns:order:3</cbc:CustomizationID><cbc:ID>ORD-7</cbc:ID><cbc:IssueDate>2026-12-10</cbc:IssueDate>" +
"<cac:AdditionalDocumentReference><cbc:ID>all1</cbc:ID><cac:Attachment><cbc:EmbeddedDocumentBinaryObject mimeCode=\"text/plain\" filename=\"nota.txt\">Y2lhbw==</cbc:EmbeddedDocumentBinaryObject></cac:Attachment></cac:AdditionalDocumentReference>" +
"<cac:BuyerCustomerParty><cac:Party><cbc:EndpointID schemeID=\"0201\">UFABCD</cbc:EndpointID><cac:PartyName><cbc:Name>ASL Uno</cbc:Name></cac:PartyName><cac:PartyTaxScheme><cbc:CompanyID>IT01234567890</cbc:CompanyID><cac:TaxScheme><cbc:ID>VAT</cbc:ID></cac:TaxScheme></cac:PartyTaxScheme></cac:Party></cac:BuyerCustomerParty>" +
"<cac:SellerSupplierParty><cac:Party><cbc:EndpointID schemeID=\"9906\">IT09876543210</cbc:EndpointID></cac:Party></cac:SellerSupplierParty>" +
"</Order></sh:StandardBusinessDocument>";

        [Fact]
        public void OrderIsReadFromItsBusinessDocumentAndWrittenBack()
        {
            UBL_SBD.StandardBusinessDocument sbd = (UBL_SBD.StandardBusinessDocument)new XmlSerializer(typeof(UBL_SBD.StandardBusinessDocument)).Deserialize(new StringReader(Sbd));
            Assert.Equal("0201:UFABCD", sbd.StandardBusinessDocumentHeader.Sender[0].Identifier.Value);

            XmlSerializer orderSerializer = new XmlSerializer(typeof(UBL_Ordine.OrderType));
            // Because the Order element carries its own namespace declarations, its OuterXml is a
            // complete document that OrderType's serializer accepts.
            UBL_Ordine.OrderType order = (UBL_Ordine.OrderType)orderSerializer.Deserialize(new StringReader(sbd.Any.OuterXml));
            Assert.Equal("ORD-7", order.ID.Value);
            // Value holds only the element text, without its schemeID attribute, which is checked
            // after the round trip.
            Assert.Equal("UFABCD", order.BuyerCustomerParty.Party.EndpointID.Value);
            Assert.Equal("IT01234567890", order.BuyerCustomerParty.Party.PartyTaxScheme[0].CompanyID.Value);
            Assert.Equal("ASL Uno", order.BuyerCustomerParty.Party.PartyName[0].Name.Value);
            Assert.Equal("IT09876543210", order.SellerSupplierParty.Party.EndpointID.Value);
            // The serializer decodes the element's base64 text into the Value byte array. The
            // filename attribute comes through as a plain string.
            UBL_Ordine.BinaryObjectType allegato = order.AdditionalDocumentReference[0].Attachment.EmbeddedDocumentBinaryObject;
            Assert.Equal("nota.txt", allegato.filename);
            Assert.Equal("ciao", Encoding.ASCII.GetString(allegato.Value));

            StringWriter written = new StringWriter();
            // The order goes out as text and is read back with the same serializer, so a value
            // lost on writing would show as a mismatch below.
            orderSerializer.Serialize(written, order);
            UBL_Ordine.OrderType again = (UBL_Ordine.OrderType)orderSerializer.Deserialize(new StringReader(written.ToString()));
            Assert.Equal(order.IssueDate.Value, again.IssueDate.Value);
            // This checks that the schemeID attribute (as well as the element text) is written
            // back.
            Assert.Equal("0201", again.BuyerCustomerParty.Party.EndpointID.schemeID);
            Assert.Equal("ciao", Encoding.ASCII.GetString(again.AdditionalDocumentReference[0].Attachment.EmbeddedDocumentBinaryObject.Value));
        }

        [Fact]
        public void Gs1OrderLineIsReadWithItsEndCustomerAttributes()
        {
            // orderLineItem declares xmlns="", so it and its children are unqualified even though
            // the order root is in the GS1 namespace.
            string xml = "<order xmlns=\"urn:gs1:ecom:order:xsd:3\"><orderLineItem xmlns=\"\"><lineItemNumber>1</lineItemNumber>" +
                "<endCustomerRelatedDetails><avpList><eComStringAttributeValuePairList attributeName=\"reparto\">R7</eComStringAttributeValuePairList></avpList></endCustomerRelatedDetails>" +
                "</orderLineItem></order>";
            // The XmlRootAttribute sets the root element name "order" and its namespace for this
            // type, so the document's root matches.
            XmlSerializer serializer = new XmlSerializer(typeof(UBL_SBD.OrderType), new XmlRootAttribute("order") { Namespace = "urn:gs1:ecom:order:xsd:3" });
            UBL_SBD.OrderType order = (UBL_SBD.OrderType)serializer.Deserialize(new StringReader(xml));
            Assert.Equal("1", order.orderLineItem[0].lineItemNumber);
            // Only the element text of the first attribute pair is checked; its attributeName
            // ("reparto") is not.
            Assert.Equal("R7", order.orderLineItem[0].endCustomerRelatedDetails.avpList[0].Value);
        }
    }
}
