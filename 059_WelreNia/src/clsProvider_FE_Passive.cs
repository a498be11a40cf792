/*
 * Sends passive electronic-invoice operations for a company code to a provider class chosen at
 * runtime. Each public method finds the provider through clsHelperProvider and ClsFE_Provider,
 * packs its arguments into an object array and calls a method by name on the class named in the
 * provider's classe field, through ProcessInvokeByName. Values the called method writes to its ref
 * or out parameters come back in that same array, so callers read results from fixed slots
 * afterwards. The file list, parameter and delete methods go ahead only when the provider class is
 * clsArchiva. Failures return false, and exceptions from the call are turned into text in err.
 */
using System;
using System.Collections.Generic;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Serialization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Lanveren.BusinessObject.GestoreFramework;

namespace WelreNia
{
    public class clsProvider_FE_Passive
    {
        /// <summary>
        /// typeName is resolved as "WelreNia." + typeName in this assembly, so the class needs a
        /// public parameterless constructor and must implement I_ProviderFe. methodName is bound on
        /// I_ProviderFe, so only methods declared there can be called.
        /// </summary>
        public object ProcessInvokeByName(string typeName, string methodName, ref object[] parameteres)
        {
            // If no type named WelreNia.<typeName> exists, GetType returns null and CreateInstance
            // throws ArgumentNullException, which the calling methods catch and report through
            // err.
            object t = Activator.CreateInstance(System.Reflection.Assembly.GetExecutingAssembly().GetType(@"WelreNia." + typeName));

            // The cast throws InvalidCastException when the created type does not implement
            // I_ProviderFe, so a wrong class name in the provider record fails here rather than at
            // invocation.
            t = (I_ProviderFe)(t);
            if (t == null)
            {
                throw new System.InvalidOperationException("Activator.CreateInstance returned null. ");
            }
            // InvokeMember writes the values of ref and out parameters back into parameteres,
            // which is how callers get results; exceptions thrown inside the target method arrive
            // wrapped in TargetInvocationException.
            return typeof(I_ProviderFe).InvokeMember(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.InvokeMethod, null, t, parameteres);
        }

        /// <summary>
        /// Esegue ricezione delle FE passive di tipo Mandataria 
        /// </summary> 
        public bool Provider_RicezioneFatture(string codiceDittaImprInf, string pathFEPassive, string folderBackUp, string sDataLog, ref List<string> ElencoCartelleCreate, ref string err)
        {
            int nIdProviderImp = -1;

            //Recupero l'id del provider da utilizzare
            if (!clsHelperProvider.GetProviderByDittaImp(codiceDittaImprInf, false, ref nIdProviderImp, ref err)) return false;

            //Controllo se il provider è utilizzabile ( abilitato, abilitato fe passiva )
            if (!clsHelperProvider.ChkProvider(nIdProviderImp, true, ref err)) return false;


            //Recupero l'informazioni sul provider
            ClsFE_Provider objFE_Provider = ClsFE_Provider.GetByPk(nIdProviderImp);

            // The try also covers reading objFE_Provider.classe, so a null result from GetByPk
            // becomes a caught NullReferenceException and a false return.
            try
            {
                // Provider passive

                object[] parameteres = new object[6];
                // Slot order must match the parameter order of Provider_ScaricoFatturePassive on
                // I_ProviderFe: company code, passive path, backup folder, log date, folder list,
                // error text.
                parameteres.SetValue(codiceDittaImprInf, 0);
                parameteres.SetValue(pathFEPassive, 1);
                parameteres.SetValue(folderBackUp, 2);
                parameteres.SetValue(sDataLog, 3);
                parameteres.SetValue(ElencoCartelleCreate, 4);
                parameteres.SetValue(err, 5);

                bool bOK = (bool)ProcessInvokeByName(objFE_Provider.classe, "Provider_ScaricoFatturePassive", ref parameteres);

                pathFEPassive = (string)parameteres.GetValue(1);
                // Only the folder list and the error text reach this method's caller through ref;
                // the value read into pathFEPassive stays local.
                ElencoCartelleCreate = (List<string>)parameteres.GetValue(4);
                err = (string)parameteres.GetValue(5);

                return bOK;

            }
            catch (Exception callError)
            {
                // ToString gives the exception type, message and stack trace, so err can hold
                // several lines.
                err = callError.ToString();
                return false;
            }
        }

        /// <summary>
        /// Asks the clsArchiva provider for the file names of a company and grouping date;
        /// ElencoFile stays null when no such provider is found or the call fails.
        /// </summary>
        public bool Provider_LetturaElencoFile(string codiceDittaImprInf, string sDateRaggruppamento, out List<string> ElencoFile, ref string err)
        {
            ClsFE_Provider objFE_Provider = null;

            ElencoFile = null;

            //Recupero il provider giusto da utilizzare            
            objFE_Provider = Provider_IsArchivaProviderAbilitato(codiceDittaImprInf, ref err);

            if (objFE_Provider != null)
            {
                try
                {
                    object[] parameteres = new object[4];
                    parameteres.SetValue(codiceDittaImprInf, 0);
                    parameteres.SetValue(sDateRaggruppamento, 1);
                    parameteres.SetValue(ElencoFile, 2);
                    parameteres.SetValue(err, 3);

                    bool bOK = (bool)ProcessInvokeByName(objFE_Provider.classe, "Provider_LetturaElencoFile", ref parameteres);

                    // The as cast leaves ElencoFile null if slot 2 holds anything other than a
                    // List<string>, without throwing.
                    ElencoFile = parameteres.GetValue(2) as List<string>;
                    err = (string)parameteres.GetValue(3);

                    return bOK;
                }
                catch (Exception callError)
                {
                    err = callError.ToString();
                    return false;
                }
            }
            return false;
        }

        /// <summary>
        /// Reads the web service URL and four folder paths from the clsArchiva provider for a
        /// company and grouping date.
        /// </summary>
        public bool Provider_LetturaParametri(string codiceDittaImprInf, string sDateRaggruppamento, out string urlWs, out string backupFolder, out string elaboratiFolder, out string scartoFolder, out string downloadFolder, ref string err)
        {
            ClsFE_Provider objFE_Provider = null;

            // Out parameters must be assigned on every path, including the early false return when
            // no provider is found, where all five stay null.
            urlWs = null; backupFolder = null; elaboratiFolder = null; scartoFolder = null; downloadFolder = null;

            //Recupero il provider giusto da utilizzare
            objFE_Provider = Provider_IsArchivaProviderAbilitato(codiceDittaImprInf, ref err);

            if (objFE_Provider != null)
            {
                try
                {
                    object[] parameteres = new object[8];
                    parameteres.SetValue(codiceDittaImprInf, 0);
                    parameteres.SetValue(sDateRaggruppamento, 1);
                    parameteres.SetValue(urlWs, 2);
                    parameteres.SetValue(backupFolder, 3);
                    parameteres.SetValue(elaboratiFolder, 4);
                    parameteres.SetValue(scartoFolder, 5);
                    parameteres.SetValue(downloadFolder, 6);
                    parameteres.SetValue(err, 7);

                    bool bOK = (bool)ProcessInvokeByName(objFE_Provider.classe, "Provider_LetturaParametri", ref parameteres);

                    // Convert.ToString turns a null slot into an empty string, so after a call the
                    // caller gets "" rather than null for any value the provider left unset.
                    urlWs = Convert.ToString(parameteres.GetValue(2));
                    backupFolder = Convert.ToString(parameteres.GetValue(3));
                    elaboratiFolder = Convert.ToString(parameteres.GetValue(4));
                    scartoFolder = Convert.ToString(parameteres.GetValue(5));
                    downloadFolder = Convert.ToString(parameteres.GetValue(6));
                    err = Convert.ToString(parameteres.GetValue(7));

                    return bOK;
                }
                catch (Exception callError)
                {
                    err = callError.ToString();
                    return false;
                }
            }
            return false;
        }

        /// <summary>
        /// Deletes one named file through the clsArchiva provider; only the error text comes back
        /// from the call.
        /// </summary>
        public bool Provider_EliminaFile(string codiceDittaImprInf, string sDateRaggruppamento, string nomeFile, ref string err)
        {
            ClsFE_Provider objFE_Provider = null;

            //Recupero il provider giusto da utilizzare
            objFE_Provider = Provider_IsArchivaProviderAbilitato(codiceDittaImprInf, ref err);

            if (objFE_Provider != null)
            {
                try
                {
                    object[] parameteres = new object[4];
                    parameteres.SetValue(codiceDittaImprInf, 0);
                    parameteres.SetValue(sDateRaggruppamento, 1);
                    parameteres.SetValue(nomeFile, 2);
                    parameteres.SetValue(err, 3);

                    bool bOK = (bool)ProcessInvokeByName(objFE_Provider.classe, "Provider_EliminaFile", ref parameteres);

                    err = Convert.ToString(parameteres.GetValue(3));

                    return bOK;
                }
                catch (Exception callError)
                {
                    err = callError.ToString();
                    return false;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the provider only when it is found for the company, passes ChkProvider and its
        /// class is clsArchiva; in every other case it returns null.
        /// </summary>
        public ClsFE_Provider Provider_IsArchivaProviderAbilitato(string codiceDittaImprInf, ref string errors)
        {
            int nIdProviderImp = -1;

            //Recupero l'id del provider da utilizzare
            if (!clsHelperProvider.GetProviderByDittaImp(codiceDittaImprInf, false, ref nIdProviderImp, ref errors)) return null;

            //Controllo se il provider è utilizzabile ( abilitato, abilitato fe passiva )
            if (!clsHelperProvider.ChkProvider(nIdProviderImp, true, ref errors)) return null;

            //Recupero l'informazioni sul provider
            ClsFE_Provider objFE_Provider = ClsFE_Provider.GetByPk(nIdProviderImp);

            if (objFE_Provider != null)
            {
                // The comparison ignores case, so a class stored as "CLSARCHIVA" also matches.
                if (string.Compare(objFE_Provider.classe, "clsArchiva", true) == 0) return objFE_Provider;
            }

            // This path adds no text to errors itself, so a provider of another class makes the
            // callers return false with err holding whatever the helpers left there.
            return null;
        }

    }
}
