using System;
using System.Xml;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Versione del tracciato di un file XML di fattura elettronica, letta dall'elemento radice
    /// (spazio dei nomi, nome dell'elemento e attributo "versione").
    /// </summary>
    public class ClsVersione
    {
        public enum VersioneFatturaElettronica
        {
            NonConpatibile = -1,
            v1_0 = 0,
            v1_1 = 1,
            v1_2 = 2,
            v1_2_1 = 3,
            v1_2_2 = 4,
            v1_2_3 = 5,
            VSemplificata_1_0 = 6,

            // Altre grafie degli stessi tracciati.
            V1_1 = v1_1,
            FatturaV1_1 = v1_1,
            VersioneFatturaElettronica_1_1 = v1_1,
            V1_2 = v1_2,
            FatturaV1_2 = v1_2,
            Versione120 = v1_2,
            FeFormatoAttivoV1 = v1_2,
            V1_2_1 = v1_2_1,
            VersioneFatturaElettronica_1_2__1 = v1_2_1,
            FeFormatoAttivoV2 = v1_2_2,
            FatturaV1_2_3 = v1_2_3,
            Versione133 = v1_2_3,
            vFPR12 = VSemplificata_1_0,
            FatturaSemplificataV1_0_1 = VSemplificata_1_0,
            FSM10_1_0_1 = VSemplificata_1_0,
            FeFsm10 = VSemplificata_1_0,
            Versione_1_1 = v1_1,
            Normale = v1_2,
            Versione_1_2_1 = v1_2_1,
            Normale_1_2_1 = v1_2_1,
            Versione_Semplificata_1_0_1 = VSemplificata_1_0,
            Semplificata_1_0_1 = VSemplificata_1_0,
            FatturaElettronicaSemplificata1_0_1 = VSemplificata_1_0,

            // Versione non ancora letta.
            NonDefinita = -2,
            None = NonDefinita,
        }

        /// <summary>
        /// false (versione NonConpatibile) se il file non è leggibile o non è una fattura elettronica.
        /// Per lo spazio dei nomi v1.2 la versione è la 1.2.1, il tracciato a cui risponde.
        /// </summary>
        public static bool GetVersioneXmlFatturaElettr(string pathFile, out VersioneFatturaElettronica versione)
        {
            versione = VersioneFatturaElettronica.NonConpatibile;
            try
            {
                using (XmlReader reader = XmlReader.Create(pathFile, new XmlReaderSettings { DtdProcessing = DtdProcessing.Ignore }))
                {
                    reader.MoveToContent();
                    string nome = reader.LocalName;
                    string ns = (reader.NamespaceURI ?? "").TrimEnd('/');
                    string attr = (reader.GetAttribute("versione") ?? "").Trim().ToUpper();

                    if (nome == "FatturaElettronicaSemplificata" || attr == "FSM10")
                        versione = VersioneFatturaElettronica.VSemplificata_1_0;
                    else if (nome != "FatturaElettronica")
                        return false;
                    else if (ns.EndsWith("v1.0"))
                        versione = VersioneFatturaElettronica.v1_0;
                    else if (ns.EndsWith("v1.1"))
                        versione = VersioneFatturaElettronica.v1_1;
                    else if (ns.EndsWith("v1.2"))
                        versione = VersioneFatturaElettronica.v1_2_1;
                    else
                        return false;
                    return true;
                }
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
