using System;
using System.Text;
using System.Xml.Serialization;
using System.IO;
using System.Xml;

namespace Lanveren.Model.DB
{
    public class TnetByteArray
    {

        public static byte[] ObjectToByteArray(Type type, object oggetto)
        {
            MemoryStream myMemoryStream = new MemoryStream();
            // The writer is never flushed. The XML reaches the memory stream only because
            // XmlSerializer.Serialize(TextWriter) flushes it.
            StreamWriter myStreamWriter = new StreamWriter(myMemoryStream, Encoding.UTF8);
            //Preparo la Serializzazione dell'oggetto:
            XmlSerializer mySerializer = new XmlSerializer(type);
            mySerializer.Serialize(myStreamWriter, oggetto);

            //Resetto il puntatore dello stream a 0:
            myMemoryStream.Seek(0, SeekOrigin.Begin);

            //Passo lo stream su di un StreamReader e lo ritrasformo in stringa:
            StreamReader myStreamReader = new StreamReader(myMemoryStream);
            string innerXml = myStreamReader.ReadToEnd();
            //Infine passo la stringa ad un array di bytes, conservando ogni suo carattere in formato UTF8:
            return new System.Text.UTF8Encoding().GetBytes(innerXml);
        }

        public static string ObjectToString(Type type, object oggetto)
        {


            MemoryStream myMemoryStream = new MemoryStream();
            StreamWriter myStreamWriter = new StreamWriter(myMemoryStream, Encoding.UTF8);
            //Preparo la Serializzazione dell'oggetto:
            XmlSerializer mySerializer = new XmlSerializer(type);
            mySerializer.Serialize(myStreamWriter, oggetto);

            //Resetto il puntatore dello stream a 0:
            myMemoryStream.Seek(0, SeekOrigin.Begin);

            //Passo lo stream su di un StreamReader e lo ritrasformo in stringa:
            StreamReader myStreamReader = new StreamReader(myMemoryStream);
            string innerXml = myStreamReader.ReadToEnd();
            return innerXml;
        }

        public static object ByteArrayToObject(Type type, byte[] bArray, ref string innerXml)
        {

            //Dall'array di bytes ricostruisco lo stream, usando la crococodifica UTF8:
            XmlDocument myDoc = new XmlDocument();
            // A null resolver keeps LoadXml from fetching external DTDs or entities.
            myDoc.XmlResolver = null;
            // The bytes must be UTF-8 XML; a UTF-8 byte-order mark or malformed markup makes
            // LoadXml throw.
            myDoc.LoadXml(new System.Text.UTF8Encoding().GetString(bArray));

            //Creo un XMLNodeReader sull'XMLDocument serializzato:
            innerXml = myDoc.InnerXml;
            XmlNodeReader myNodeReader = new XmlNodeReader(myDoc.DocumentElement);

            //Ora posso passare il risultato al deserializzatore:
            XmlSerializer myDeserializer = new XmlSerializer(type);
            return myDeserializer.Deserialize(myNodeReader);
        }

        public static object StringToObject(Type type, string testo)
        {
            XmlDocument myDoc = new XmlDocument();
            myDoc.XmlResolver = null;
            // Throws XmlException on text that is not well-formed XML; null or empty text also
            // fails.
            myDoc.LoadXml(testo);
            XmlNodeReader myNodeReader = new XmlNodeReader(myDoc.DocumentElement);

            //Ora posso passare il risultato al deserializzatore:
            XmlSerializer myDeserializer = new XmlSerializer(type);
            return myDeserializer.Deserialize(myNodeReader);
        }
    }
}
