/*
 * Reads and writes objects as XML with XmlSerializer, and every method gets its serializer from
 * one per-type cache. Files are read with FileMode.Open and written with FileMode.Create, so an
 * existing target is overwritten. The generic overloads read from an XmlDocument or a string and
 * cast the result to T, which throws if the object built for tipo is not a T. Only SerializeToFile
 * catches errors. The read methods let missing files or malformed XML reach the caller.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Serializzazione XML degli oggetti su file, da documento e da stringa.
    /// </summary>
    public static class ClsUtilityXml
    {
        /// <summary>
        /// This cache is shared by all threads and is never emptied. It gains one entry for each
        /// distinct Type requested, and every access goes through the lock in XmlSerializerCached.
        /// </summary>
        private static readonly Dictionary<Type, XmlSerializer> _serializers = new Dictionary<Type, XmlSerializer>();

        /// <summary>
        /// Un XmlSerializer per tipo, creato una volta sola (crearne uno è costoso).
        /// </summary>
        public static XmlSerializer XmlSerializerCached(Type tipo)
        {
            // The lock covers both the lookup and the insert. Without it, two threads asking for
            // the same new type could both reach Add, and the second would throw on the duplicate
            // key.
            lock (_serializers)
            {
                XmlSerializer s;
                if (!_serializers.TryGetValue(tipo, out s))
                {
                    s = new XmlSerializer(tipo);
                    _serializers.Add(tipo, s);
                }
                return s;
            }
        }

        /// <summary>
        /// Serializzatore dei tracciati della fattura elettronica.
        /// </summary>
        public static XmlSerializer XmlSerializerCached_FattElettr(Type tipo)
        {
            return XmlSerializerCached(tipo);
        }

        public static object DeSerializeFromFile(string pathFile, Type tipo)
        {
            using (FileStream fs = new FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                return XmlSerializerCached(tipo).Deserialize(fs);
            }
        }

        public static bool SerializeToFile(string pathFile, object oggetto, Type tipo, ref string log)
        {
            try
            {
                using (FileStream fs = new FileStream(pathFile, FileMode.Create, FileAccess.Write))
                {
                    XmlSerializerCached(tipo).Serialize(fs, oggetto);
                }
                return true;
            }
            catch (Exception ex)
            {
                // Because log is passed by ref, messages pile up across calls, one line each. A
                // null log simply becomes the message, since string concatenation treats null as
                // empty.
                log = log + ex.Message + Environment.NewLine;
                return false;
            }
        }

        public static T Deserialize<T>(XmlDocument documento, Type tipo)
        {
            using (XmlNodeReader reader = new XmlNodeReader(documento))
            {
                return (T)XmlSerializerCached(tipo).Deserialize(reader);
            }
        }

        public static T Deserialize<T>(string xml, Type tipo)
        {
            using (StringReader reader = new StringReader(xml))
            {
                return (T)XmlSerializerCached(tipo).Deserialize(reader);
            }
        }
    }
}
