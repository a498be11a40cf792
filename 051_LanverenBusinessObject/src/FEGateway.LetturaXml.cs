/*
 * Chooses the FatturaPA root type for the given e-invoice version and deserializes the xml bytes
 * into it, using a serializer taken from ClsUtilityXml. On success it returns true with the object
 * in objFattElettr. An unhandled version or any exception returns false with text in err. The byte
 * array is only read, although it is passed by ref.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject
{
    public partial class FEGateway
    {
        /// <summary>
        /// Deserializes the xml bytes of an e-invoice into the FatturaPA type of its version: 1.1, the
        /// 1.2 family (read with the 1.2.1 types) or the simplified 1.0. Any other version is refused.
        /// </summary>
        protected bool FattElettr_GetObjFattElettrStreamXml(Utility.ClsVersione.VersioneFatturaElettronica versione, ref byte[] stream, ref Object objFattElettr, out string err)
        {
            // err stays null if deserialization yields null, so false with a null err means an
            // empty result rather than an error.
            err = null;
            Type tipo;
            switch (versione)
            {
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_1:
                    tipo = typeof(FattElettr_1_1.FatturaElettronicaType);
                    break;
                // All four 1.2.x versions share one type: a v1_2_3 invoice is read with the
                // FattElettr_1_2_1 classes.
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2:
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2_1:
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2_2:
                case Utility.ClsVersione.VersioneFatturaElettronica.v1_2_3:
                    tipo = typeof(FattElettr_1_2_1.FatturaElettronicaType);
                    break;
                case Utility.ClsVersione.VersioneFatturaElettronica.VSemplificata_1_0:
                    tipo = typeof(FattElettr_Semplificata_1_0_1.FatturaElettronicaType);
                    break;
                default:
                    err = "Versione della fattura elettronica non gestita: " + versione.ToString();
                    return false;
            }
            try
            {
                XmlSerializer serializer = ClsUtilityXml.XmlSerializerCached_FattElettr(tipo);
                using (MemoryStream ms = new MemoryStream(stream))
                {
                    objFattElettr = serializer.Deserialize(ms);
                }
                return objFattElettr != null;
            }
            catch (Exception ex)
            {
                // ex.ToString keeps the inner exceptions, where XmlSerializer reports the position
                // of malformed xml.
                err = ex.ToString();
                return false;
            }
        }
    }
}
