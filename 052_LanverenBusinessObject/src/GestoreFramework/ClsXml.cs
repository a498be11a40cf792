/*
 * Validates XML against a list of XSD schemas and gathers every error and warning into a single
 * message. The XML can come from a file on disk or from an object serialized in memory. Both
 * ValidazioneXml overloads reset the shared xmlValidationError field, attach
 * Settings_ValidationEventHandler, add each listed schema to the reader settings and read the
 * whole document. A validation fails when the handler has appended any text. Because that field
 * belongs to the instance and is reset on entry, each instance holds the messages of one
 * validation at a time. The schema-list properties build a new list on each access, with paths
 * inside an Xsd folder under ClsFramework.PathApplicazione.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsXml
    {
        /// <summary>
        /// Pairs a target namespace with the path of the XSD file that defines it; each pair is
        /// passed to Schemas.Add.
        /// </summary>
        public struct XsdValidazione
        {
            public string strNamespace;
            public string pathXsd;
        }
        /// <summary>
        /// Collects handler messages for the current validation; whether it is empty after the read
        /// decides the result.
        /// </summary>
        private string xmlValidationError = "";
        /// <summary>
        /// Returns true when the file at pathXML reads to the end with no schema errors or
        /// warnings. Otherwise it returns false and sets strErrore to the collected messages. When
        /// an exception occurs, strErrore gets the exception message and the full exception goes to
        /// ClsException.GestException. DTDs are ignored in this overload.
        /// </summary>
        public bool ValidazioneXml(string pathXML, List<XsdValidazione> xsd, ref string strErrore)
        {
            xmlValidationError = "";
            try
            {
                XmlReaderSettings settings = new XmlReaderSettings();
                settings.CloseInput = true;
                settings.ValidationEventHandler += new ValidationEventHandler(Settings_ValidationEventHandler);
                settings.ValidationType = ValidationType.Schema;
                settings.ValidationFlags = XmlSchemaValidationFlags.ProcessInlineSchema
                       | XmlSchemaValidationFlags.ProcessSchemaLocation;
                settings.DtdProcessing = DtdProcessing.Ignore;

                foreach (XsdValidazione param in xsd)
                {
                    // Schemas.Add loads each XSD under its namespace; a missing file or a
                    // malformed schema throws and lands in the catch.
                    settings.Schemas.Add(param.strNamespace, XmlReader.Create(param.pathXsd, settings));
                }


                // The empty loop body just reads every node, which drives validation; findings
                // arrive only through the handler.
                using (System.IO.Stream stream = System.IO.File.OpenRead(pathXML))
                using (XmlReader r = XmlReader.Create(stream, settings))
                    while (r.Read()) ;

                // Removing with a new delegate instance works because delegates compare equal when
                // their target and method match.
                settings.ValidationEventHandler -= new ValidationEventHandler(Settings_ValidationEventHandler);
                settings = null;


                if (!String.IsNullOrEmpty(xmlValidationError))
                {
                    strErrore = xmlValidationError;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidazioneXml");
            }
            return false;
        }

        /// <summary>
        /// Serializes obj with the cached serializer for typeOfObject into memory, then reloads
        /// that output through a validating reader into an XDocument. Loading the document reads
        /// every node and so triggers validation. Unlike the file overload, DTDs are prohibited
        /// here. On an exception, strErrore is left unchanged and the exception is only reported to
        /// ClsException.GestException.
        /// </summary>
        public bool ValidazioneXml(Type typeOfObject, Object obj, List<XsdValidazione> xsd, ref string strErrore)
        {
            xmlValidationError = "";
            try
            {
                MemoryStream msOut = new MemoryStream();
                XmlWriter xwOut = System.Xml.XmlWriter.Create(msOut);

                XmlSerializer serializer = ClsUtilityXml.XmlSerializerCached_FattElettr(typeOfObject);

                serializer.Serialize(xwOut, obj);


                XmlReaderSettings settings = new XmlReaderSettings();
                settings.CloseInput = true;
                settings.ValidationEventHandler += new ValidationEventHandler(Settings_ValidationEventHandler);
                settings.ValidationType = ValidationType.Schema;
                settings.ValidationFlags = XmlSchemaValidationFlags.ProcessInlineSchema
                       | XmlSchemaValidationFlags.ProcessSchemaLocation;
                settings.DtdProcessing = DtdProcessing.Prohibit;

                foreach (XsdValidazione param in xsd)
                {
                    settings.Schemas.Add(param.strNamespace, XmlReader.Create(param.pathXsd, settings));
                }

                // Rewinds the stream so the reader starts at the serialized document rather than
                // at its end.
                msOut.Position = 0;

                XmlReader r = XmlReader.Create(msOut, settings);

                // The loaded document is not used afterwards; loading it forces the full read, and
                // the results come from the handler.
                XDocument document = XDocument.Load(r);


                settings.ValidationEventHandler -= new ValidationEventHandler(Settings_ValidationEventHandler);
                settings = null;

                r.Close();
                msOut.Close();
                msOut.Dispose();

                if (!String.IsNullOrEmpty(xmlValidationError))
                {
                    strErrore = xmlValidationError;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidazioneXml");
            }
            return false;
        }

        //Event Handler:
        private void Settings_ValidationEventHandler(
                        object sender, ValidationEventArgs e)
        {
            // Errors, Warnings may be caught, and relevant information
            // can be displayed from here.
            if (e.Severity == XmlSeverityType.Error ||
                e.Severity == XmlSeverityType.Warning)
            {
                // Each message records the line and position from the schema exception and ends
                // with a newline, so several problems build up one multi-line text. Warnings fail
                // validation just as errors do.
                xmlValidationError += "XML Parse Error Line: " + e.Exception.LineNumber +
                                    " Position: " + e.Exception.LinePosition +
                                    " Message: " + e.Exception.Message + Environment.NewLine;
            }
        }

        /// <summary>
        /// Every get returns a new list, so callers may change it without affecting later calls.
        /// </summary>
        public List<XsdValidazione> XsdScambioDati
        {
            get
            {
                return new List<XsdValidazione>()
                {
                    new XsdValidazione(){ strNamespace= "http://www.lanveren.it/fe/scambioDati", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "scambioDatiGestBF.xsd"))},
                    
                };
            }
        }

        /// <summary>
        /// Like the other invoice sets, pairs the document schema with the XML Signature core
        /// schema, both resolved inside the Xsd folder.
        /// </summary>
        public List<XsdValidazione> XsdFatturaElettronica_v1_1
        {
            get
            {
                return new List<XsdValidazione>()
                {
                    new XsdValidazione(){ strNamespace= "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "fatturapa_v1.1.xsd"))},
                    new XsdValidazione(){ strNamespace= "http://www.w3.org/2000/09/xmldsig#", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "xmldsig-core-schema.xsd"))},
                };
            }
        }

        /// <summary>
        /// Same shape as the previous set, with a different namespace and schema file for the
        /// invoice document.
        /// </summary>
        public List<XsdValidazione> XsdFatturaElettronica_v1_2_1
        {
            get
            {
                return new List<XsdValidazione>()
                {
                    new XsdValidazione(){ strNamespace= "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "fatturapa_v1.2.1.xsd"))},
                    new XsdValidazione(){ strNamespace= "http://www.w3.org/2000/09/xmldsig#", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "xmldsig-core-schema.xsd"))},
                };
            }
        }

        /// <summary>
        /// Reuses the same signature schema file as the other invoice sets.
        /// </summary>
        public List<XsdValidazione> XsdFatturaElettronica_FSM10
        {
            get
            {
                return new List<XsdValidazione>()
                {
                    new XsdValidazione(){ strNamespace= "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "fattura_VFSM10.xsd"))},
                    new XsdValidazione(){ strNamespace= "http://www.w3.org/2000/09/xmldsig#", pathXsd  = System.IO.Path.Combine(Lanveren.BusinessObject.GestoreFramework.ClsFramework.PathApplicazione ,System.IO.Path.Combine("Xsd", "xmldsig-core-schema.xsd"))},
                };
            }
        }

    }
}
