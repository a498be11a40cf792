/*
 * Connects the program to two external wrapper assemblies, one per archiving service, by loading
 * each one from the application folder with reflection and calling its methods by name. Each
 * public method follows the same steps: build the path from ClsFramework.PATH_APPLICAZIONE, check
 * that the file exists, load the assembly, find the type and the method, create a fresh instance
 * with Activator.CreateInstance, and invoke. Arguments travel in an object array, and any ref or
 * out parameters of the wrapper methods are written back into that array, so counts, error text
 * and ids are read from fixed array positions after Invoke. Fenberia queries return JSON in a
 * by-ref string, which GetJsonObject turns into the RootobjectFenberia contract classes, while
 * Arancia queries return RootobjectWrapperArancia directly. Failures go to
 * ClsException.GestException and reach callers as false, null or an empty string, never as a
 * thrown exception.
 */
using System;
using System.Collections.Generic;

using System.Data;
using System.Text;
using System.Xml.Serialization;
using System.IO;
using System.Runtime.Serialization;
using System.Data.SqlClient;
using System.Data.Odbc;
using System.Data.OleDb;

using Lanveren.BusinessObject.Utilities.Utility;
using System.Reflection;
using System.Reflection.Emit;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Static helpers for the Arancia wrapper. Every call reloads the wrapper type and creates a
    /// new wrapper instance, so no wrapper object is shared between calls made through this class.
    /// </summary>
    public class Cls_Pers_HH_Parametri_Arancia : Cls_Base
    {
        /// <summary>
        /// This holds a file name only, so the DLL must sit directly in
        /// ClsFramework.PATH_APPLICAZIONE. Every Arancia method below checks File.Exists on the
        /// combined path before loading it.
        /// </summary>
        const string C_PATH_INTEGRAZIONE_ARANCIA_DLL = "VELTADEX_AranciaWrapper.dll";//percorsi relativo all'eseguibile

        #region PERSONALIZZAZIONI
        /// <summary>
        /// Metodo che restituisce se le personalizzazioni Arancia sono abilitate o meno
        /// </summary>
        /// <returns></returns>
        public static bool IsPersonalizzazioniArancia()
        {            
            string puo = string.Empty;
            ClsElencoParametriValori.GetValore(Lanveren.BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni.Paramtri.P_ABILITATA_CONS_DOC_ARANCIA, ClsFramework.CodiceDitta, ClsFramework.Login, out puo);
            // ToUpper makes the test case-insensitive: "S" and "s" enable the customisations, and
            // any other text, such as "N" or an empty string, disables them.
            return puo.ToUpper() == "S";
        }
        #endregion

        #region Metodi Integrazione DLL e funzioni dottori commercialisti
        /// <summary>
        /// Metodo che effettua un caricamento reflection di prove di invio documenti di archiviazione sostitutiva
        /// </summary>
        /// <param name="constructorParameters"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private static bool Arancia_InvioDocumenti_call(ref object[] constructorParameters, out string errore)
        {
            // errore stays empty on success and is filled only by a failed step below.
            errore = "";
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                // A missing DLL is handled without an exception: the method returns false and puts
                // the full path in errore, so the caller can show where the file was looked for.
                if (!System.IO.File.Exists(dllPath))
                {
                    errore = "Nessuna dll di integrazione trovata in " + dllPath;
                    return false;
                }
                //carico la dll da folder
                Assembly dll = Assembly.LoadFrom(dllPath);
                // GetType returns null when no type has this name, and the GetMethod call on the
                // next line then throws NullReferenceException, which the catch turns into false.
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Arancia_InvioDocumenti");                
                // When the method is missing, the message is stored but execution goes on. Invoke
                // on the null MethodInfo then throws, the catch logs it and returns false, and
                // errore still holds this message.
                if (method == null)
                {
                    errore = "Metodo 'Arancia_InvioDocumenti' non trovato in " + dllPath;
                }
                // Activator.CreateInstance needs a public parameterless constructor on the wrapper
                // class, and a new instance is made on each call.
                Object C1 = Activator.CreateInstance(toLoad);
                // Invoke passes the array elements as arguments, and any ref or out values the
                // wrapper sets are written back into the same array. The caller sees them because
                // the array is passed by ref. The cast assumes the wrapper method returns bool.
                return (bool)method.Invoke(C1, constructorParameters);
            }
            catch (Exception ex)
            {
                // Exceptions from the wrapper itself arrive wrapped in TargetInvocationException.
                // Like load failures, they are logged with severity ATTENZIONE and reduce to
                // false, and this catch does not touch errore.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Arancia_InvioDocumenti_call");
                return false;
            }
        }
        /// <summary>
        /// Metodo che effettua l'invio dei documenti in archiviazione sostitutiva seguendo le specifiche di Arancia
        /// </summary>
        /// <param name="lstDocumentiLotto"></param>
        /// <param name="tipoDocAssociatoLotto"></param>
        /// <param name="esportaPdvToZip"></param>
        /// <param name="pathNewFile"></param>
        /// <param name="inumDocInviate"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool Arancia_InvioDocumentiZip(List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDocumentiLotto, TestaTipoDocumento tipoDocumentoAssociato, bool esportaPdvToZip, string pathNewFile, int AnnoImpostaZalveNix, string CodiceAnagraficaDittaZalveNix, string CodDescrittivo, out int inumDocInviate, out string errore, out string reportFileName)
        {
            // All three out values are set before the try, so they have defined values on every
            // early return and in the catch.
            errore = "";
            reportFileName = "";
            inumDocInviate = 0;
            try
            {
                // The order must match the wrapper method's parameter list, and slots 7, 8 and 9
                // are the by-ref outputs read back after Invoke. Convert.ToInt16 narrows the year:
                // 2023 stays 2023, but any value outside -32768..32767 throws OverflowException,
                // which ends as false.
                object[] param = new object[10] { lstDocumentiLotto, tipoDocumentoAssociato, esportaPdvToZip, pathNewFile, Convert.ToInt16(AnnoImpostaZalveNix), CodiceAnagraficaDittaZalveNix, CodDescrittivo, inumDocInviate, errore, reportFileName };

                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    errore = "Nessuna dll di integrazione trovata in " + dllPath;
                    return false;
                }

                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                // The wrapper method looked up here is Arancia_InvioDocumentiZP, which is not the
                // one that Arancia_InvioDocumenti calls.
                MethodInfo method = toLoad.GetMethod("Arancia_InvioDocumentiZP");
                if (method == null)
                {
                    // As in the other send methods, execution continues after this message, and
                    // the later Invoke on null fails into the catch.
                    errore = "Metodo 'Arancia_InvioDocumenti' non trovato in " + dllPath;
                }
                Object C1 = Activator.CreateInstance(toLoad);

                // result holds the boxed return value, and the by-ref outputs now sit in param.
                object result = method.Invoke(C1, param);

                // (int) unboxes the count the wrapper wrote back. Any other type in that slot
                // throws InvalidCastException, which the catch handles.
                inumDocInviate = (int)param[7];
                // If the wrapper did not change slots 8 and 9, they still hold the empty strings
                // they started with.
                errore = (string)param[8];

                reportFileName = (string)param[9];

                return (bool)result;
            }
            catch (Exception ex)
            {
                // An exception thrown after Invoke, for example on the final bool cast, leaves in
                // place the out values already copied back from param.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Arancia_InvioDocumentiZip");
                return false;
            }
        }
        /// <summary>
        /// Metodo che effettua l'invio dei documenti in archiviazione sostitutiva seguendo le specifiche di Arancia
        /// </summary>
        /// <param name="lstDocumentiLotto"></param>
        /// <param name="tipoDocumentoAssociato"></param>
        /// <param name="inumDocInviate"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool Arancia_InvioDocumenti(List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDocumentiLotto, TestaTipoDocumento tipoDocumentoAssociato, int AnnoImpostaZalveNix, string CodiceAnagraficaDittaZalveNix, string CodDescrittivo, out int inumDocInviate, out string errore, out string reportFileName)
        {
            errore = "";
            reportFileName = "";
            inumDocInviate = 0;
            try
            {
                // Same layout as the zip variant but without the zip flag and path: the year is at
                // slot 2, and the by-ref count, error and report name are at slots 5, 6 and 7.
                object[] param = new object[8] { lstDocumentiLotto, tipoDocumentoAssociato, Convert.ToInt16(AnnoImpostaZalveNix), CodiceAnagraficaDittaZalveNix, CodDescrittivo, inumDocInviate, errore, reportFileName };
                
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    errore = "Nessuna dll di integrazione trovata in " + dllPath;
                    return false;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                // GetMethod looks up by name only. If the wrapper declared overloads with this
                // name, it would throw AmbiguousMatchException, which the catch reports as false.
                MethodInfo method = toLoad.GetMethod("Arancia_InvioDocumenti");
                if (method == null)
                {
                    errore = "Metodo 'Arancia_InvioDocumenti' non trovato in " + dllPath;
                }
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);

                // Slots 5 to 7 now hold the wrapper's write-backs, mirroring slots 7 to 9 of the
                // zip variant.
                inumDocInviate = (int)param[5];
                errore = (string)param[6];

                reportFileName = (string)param[7];

                return (bool)result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Arancia_InvioDocumenti");
                return false;
            }
        }
        /// <summary>
        /// Metodo che effetua la richiesta dello stato del pacchetto di versamento per l'archiviazione sostitutiva
        /// </summary>
        /// <param name="nomeRapportoVersamento"></param>
        /// <param name="codiceDittaImpInformatica"></param>
        /// <returns></returns>
        public static RootobjectWrapperArancia Arancia_GetStatoPdV(string nomeRapportoVersamento, string codiceDittaImpInformatica)
        {
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                // Unlike the send methods, failures here are only logged. A null result covers a
                // missing DLL, a missing method and any exception alike.
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'arancia_GetRdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Arancia_GetStatoPdV");
                    return null;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Arancia_GetStatoPdV");
                // Here a missing method returns at once rather than falling through to Invoke.
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Arancia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Arancia_GetStatoPdV");
                    return null;
                }
                // The status is looked up by the name of the deposit report, not by a numeric id
                // as in the Fenberia integration.
                object[] param = new object[2] { nomeRapportoVersamento, codiceDittaImpInformatica };
                Object C1 = Activator.CreateInstance(toLoad);
                // The direct cast needs the wrapper to return a RootobjectWrapperArancia or null.
                // Any other type throws InvalidCastException and ends in the catch as null.
                RootobjectWrapperArancia result = (RootobjectWrapperArancia)method.Invoke(C1, param);
                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Arancia_GetStatoPdV");
                return null;
            }
        }
        /// <summary>
        /// Metodo che effetua la richiesta della ricevuta di versamento associato al pacchetto di versamento per l'archiviazione sostitutiva
        /// </summary>
        /// <param name="nomePacchettoVersamentoArancia"></param>
        /// <param name="codiceDittaImpInformatica"></param>
        /// <param name="CodDescrittivo"></param>
        /// <returns></returns>
        public static RootobjectWrapperArancia Arancia_GetRdV(string nomePacchettoVersamentoArancia, string codiceDittaImpInformatica, string CodDescrittivo)
        {
            // The catch below does not return. Control falls through to the final return null, so
            // exceptions and not-found cases give the same null.
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'arancia_GetRdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Arancia_GetRdV");
                    return null;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Arancia_GetRdV");
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Arancia_GetRdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Arancia_GetRdV");
                    return null;
                }
                // Three arguments in wrapper order: package name, company code, descriptive code.
                object[] param = new object[3] { nomePacchettoVersamentoArancia, codiceDittaImpInformatica, CodDescrittivo };
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);                          
                return (RootobjectWrapperArancia)result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Arancia_GetRdV");
            }
            return null;
        }

        /// <summary>
        /// Passes one string to the wrapper's GetContentFileFromBase64 and returns its string
        /// result. A missing DLL or method gives an empty string, while an exception gives null, so
        /// callers must treat both as a failure.
        /// </summary>
        public static string GetContentFileFromBase64(string fileRapportoVersamento)
        {
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'arancia_GetRdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "GetContentFileFromBase64");
                    return "";
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("GetContentFileFromBase64");
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Arancia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "GetContentFileFromBase64");
                    return "";
                }
                object[] param = new object[1] { fileRapportoVersamento };
                Object C1 = Activator.CreateInstance(toLoad);
                // The string cast lets a null return from the wrapper through as null.
                return (string)method.Invoke(C1, param);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetContentFileFromBase64");
                return null;
            }
        }
        /// <summary>
        /// Returns the wrapper's bool verdict on RdVArancia. Because false also comes back when the
        /// DLL or method is missing or the call throws, false alone does not show that the wrapper
        /// examined the content.
        /// </summary>
        public static bool GetContentRdvHasErrore(string RdVArancia)
        {
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_ARANCIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'arancia_GetRdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "GetContentRdvHasErrore");
                    return false;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_AranciaWrapper.Arancia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("GetContentRdvHasErrore");
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Arancia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "GetContentRdvHasErrore");
                    return false;
                }
                object[] param = new object[1] { RdVArancia };
                Object C1 = Activator.CreateInstance(toLoad);
                // The cast assumes a bool return, and a null result would throw and end in the
                // catch as false.
                return (bool)method.Invoke(C1, param);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetContentRdvHasErrore");
                return false;
            }
        }
        #endregion
    }
    #region Oggetti per deserializzazione risultato Fenberia

    /// <summary>
    /// These contracts mirror the JSON returned by the Fenberia wrapper for status and receipt
    /// requests. Renaming a DataMember Name breaks deserialization without any error.
    /// </summary>
    [DataContract]
    public class RootobjectFenberia
    {

        /// <summary>
        /// Bound to the JSON key "Servizio", holding the Esito and Dettaglio strings.
        /// </summary>
        [DataMember(Name = "Servizio")]
        public Servizio Servizio { get; set; }

        /// <summary>
        /// Bound to the JSON key "Risultato", whose RdV member Fenberia_GetRdV checks for null.
        /// </summary>
        [DataMember(Name = "Risultato")]
        public Risultato Risultato { get; set; }
    }


    /// <summary>
    /// Both members are plain strings, so any JSON text value binds without conversion.
    /// </summary>
    [DataContract]
    public class Servizio
    {

        [DataMember(Name = "Esito")]
        public string Esito { get; set; }

        [DataMember(Name = "Dettaglio")]
        public string Dettaglio { get; set; }
    }


    [DataContract]
    public class Risultato
    {

        /// <summary>
        /// Declared as int, so the JSON value must be a number. A quoted or fractional value makes
        /// ReadObject throw, and GetJsonObject then yields null.
        /// </summary>
        [DataMember(Name = "ID_Lavorazione")]
        public int ID_Lavorazione { get; set; }

        [DataMember(Name = "EsitoStato")]
        public string EsitoStato { get; set; }

        [DataMember(Name = "Stato")]
        public string Stato { get; set; }

        /// <summary>
        /// Left null when the key is absent, which Fenberia_GetRdV treats as a missing receipt.
        /// </summary>
        [DataMember(Name = "RdV")]
        public string RdV { get; set; }
    }

    #endregion

    /// <summary>
    /// FENBERIA   //Metodi Integrazione DLL
    /// </summary>
    public class Cls_Pers_HH_Parametri_Fenberia : Cls_Base
    {
        /// <summary>
        /// Resolved against ClsFramework.PATH_APPLICAZIONE the same way as the Arancia DLL name.
        /// </summary>
        const string C_PATH_INTEGRAZIONE_FENBERIA_DLL = "VELTADEX_FenberiaWrapper.dll";//percorsi relativo all'eseguibile

        #region PERSONALIZZAZIONI
        /// <summary>
        /// Metodo che restituisce se le personalizzazioni Fenberia sono abilitate o meno
        /// </summary>
        /// <returns></returns>
        public static bool IsPersonalizzazioniFenberia()
        {
            string puo = string.Empty;
            ClsElencoParametriValori.GetValore(Lanveren.BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni.Paramtri.P_USO_FENBERIA, ClsFramework.CodiceDitta, ClsFramework.Login, out puo);
            // The same rule as for Arancia applies: only "S" in either case enables Fenberia.
            return puo.ToUpper() == "S";
        }
        #endregion

        #region Metodi Integrazione DLL e funzioni dottori commercialisti
        /// <summary>
        /// Full overload: the caller chooses whether to produce only the zip and where to write it.
        /// The out values are set before the try so that early returns and the catch leave 0, ""
        /// and -1.
        /// </summary>
        public static bool Fenberia_InvioDocumenti(List<Lanveren.BusinessObject.Utilities.Utility.Documento> ltRet, TestaTipoDocumento tipoDocAssociatoLotto, bool soloPdVZip, string pathFileZip, string codDittImpInformatica, string CodLotto, out int numDocElaborati, out string errore, out int ID_Lavorazione)
        {
            errore = "";
            numDocElaborati = 0;
            ID_Lavorazione = -1;
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    errore = "Nessuna dll di integrazione trovata in " + dllPath;
                    return false;
                }
                //carico la dll da folder
                Assembly dll = Assembly.LoadFrom(dllPath);
                // If this type name does not resolve, GetMethod on null throws, and the method
                // returns false.
                Type toLoad = dll.GetType("VELTADEX_FenberiaWrapper.Fenberia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Fenberia_InvioDocumenti");
                // As on the Arancia side, the message is kept and the later Invoke on null fails
                // into the catch.
                if (method == null)
                {
                    errore = "Metodo 'Fenberia_InvioDocumenti' non trovato in " + dllPath;
                }
                // Nine slots in wrapper order, and slots 6, 7 and 8 are the by-ref outputs read
                // back below. The shorter overload uses the same layout.
                object[] param = new object[9] { ltRet, tipoDocAssociatoLotto, soloPdVZip, pathFileZip, codDittImpInformatica, CodLotto, numDocElaborati, errore, ID_Lavorazione };
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);

                // Unboxed from the array after Invoke, so the values are whatever the wrapper left
                // in the slots.
                numDocElaborati = (int)param[6];
                errore = (string)param[7];
                // ID_Lavorazione stays -1 when the wrapper leaves the initial value in place.
                // Callers use this id later for Fenberia_GetStatoPdV and Fenberia_GetRdV.
                ID_Lavorazione = (int)param[8];
                return (bool)result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Fenberia_InvioDocumenti");
                return false;
            }
        }
        /// <summary>
        /// Shorter overload that calls the same wrapper method with the zip flag false and an empty
        /// zip path. Only the list, document type, company code and lot code vary.
        /// </summary>
        public static bool Fenberia_InvioDocumenti(List<Lanveren.BusinessObject.Utilities.Utility.Documento> ltRet, TestaTipoDocumento tipoDocAssociatoLotto,  string codDittImpInformatica, string CodLotto, out int numDocElaborati, out string errore, out int ID_Lavorazione)
        {
            errore = "";
            numDocElaborati = 0;
            ID_Lavorazione = -1;
            try
            {
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    errore = "Nessuna dll di integrazione trovata in " + dllPath;
                    return false;
                }
                //carico la dll da folder
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_FenberiaWrapper.Fenberia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Fenberia_InvioDocumenti");
                if (method == null)
                {
                    errore = "Metodo 'Fenberia_InvioDocumenti' non trovato in " + dllPath;
                }
                // Slots 2 and 3 are fixed to false and "", which are the only differences from the
                // other overload.
                object[] param = new object[9] { ltRet, tipoDocAssociatoLotto, false, "", codDittImpInformatica, CodLotto, numDocElaborati, errore, ID_Lavorazione };
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);

                numDocElaborati = (int)param[6];
                errore = (string)param[7];
                ID_Lavorazione = (int)param[8];
                return (bool)result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Fenberia_InvioDocumenti");
                return false;
            }
        }
        /// <summary>
        /// The wrapper writes its JSON answer into the third slot, which starts as "". The status
        /// is taken from there, not from the Invoke return value.
        /// </summary>
        public static RootobjectFenberia Fenberia_GetStatoPdV(int ID_Lavorazione, string codiceDittaImpInformatica)
        {
            try
            {
                RootobjectFenberia objRootObject;
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'Fenberia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Fenberia_GetStatoPdV");
                    return null;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_FenberiaWrapper.Fenberia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Fenberia_GetStatoPdV");
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Fenberia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Fenberia_GetStatoPdV");
                    return null;
                }
                // Slot 2 is the by-ref output, so its initial "" is what remains if the wrapper
                // writes nothing.
                object[] param = new object[3] { ID_Lavorazione, codiceDittaImpInformatica, "" };
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);

                // The bool from GetJsonObject is not checked. A parse failure shows up as a null
                // objRootObject, which is returned as it is, and a "" left in slot 2 fails to
                // parse in the same way.
                GetJsonObject((string)param[2], out objRootObject);

                return objRootObject;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Fenberia_GetStatoPdV");
                return null;
            }
        }
        /// <summary>
        /// Metodo che oggetto per le proprietà di RootObjectFenberia
        /// </summary>
        /// <param name="inputData"></param>
        /// <param name="oRootObject"></param>
        /// <returns></returns>
        private static bool GetJsonObject(string inputData, out RootobjectFenberia oRootObject)
        {
            oRootObject = null;
            try
            {
                // The serializer matches JSON keys to the DataMember Name values of the contract
                // classes, and unknown keys are skipped.
                System.Runtime.Serialization.Json.DataContractJsonSerializer objJss = new System.Runtime.Serialization.Json.DataContractJsonSerializer(typeof(RootobjectFenberia));
                // ASCII encoding turns each non-ASCII character into '?' before parsing, so an
                // accented letter in Dettaglio arrives as '?'. A null inputData throws on
                // ToString, and the method returns false with oRootObject null.
                using (MemoryStream stream = new MemoryStream(UTF8Encoding.ASCII.GetBytes(inputData.ToString())))
                {
                    // Disposing the stream once the object is read is all the cleanup the method
                    // needs.
                    oRootObject = (RootobjectFenberia)objJss.ReadObject(stream);
                }
                return true;
            }
            catch (Exception ex)
            {
                // On failure oRootObject keeps the null set at the top, so callers can test either
                // the bool or the object.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetJsonObject");
            }
            return false;
        }

        public static RootobjectFenberia Fenberia_GetRdV(int ID_Lavorazione, string codiceDittaImpInformatica)
        {
            try
            {
                RootobjectFenberia objRootObject;
                string dllPath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!System.IO.File.Exists(dllPath))
                {
                    ClsException.GestException("Metodo 'Fenberia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Fenberia_GetRdV");
                    return null;
                }
                Assembly dll = Assembly.LoadFrom(dllPath);
                Type toLoad = dll.GetType("VELTADEX_FenberiaWrapper.Fenberia");//namespace+nomeclasse
                MethodInfo method = toLoad.GetMethod("Fenberia_GetRdV");
                if (method == null)
                {
                    ClsException.GestException("Metodo 'Fenberia_GetStatoPdV' non trovato in " + dllPath, enumErrorType.ATTENZIONE, "Fenberia_GetRdV");
                    return null;
                }
                // Same three-slot layout as Fenberia_GetStatoPdV, with the JSON returned by ref in
                // slot 2.
                object[] param = new object[3] { ID_Lavorazione, codiceDittaImpInformatica, "" };
                Object C1 = Activator.CreateInstance(toLoad);
                object result = method.Invoke(C1, param);
                // The raw text is kept in stato so that it can go into the log message if parsing
                // or the receipt check fails.
                string stato = (string)param[2];

                GetJsonObject(stato, out objRootObject);
                // A receipt counts as missing when the object, its Risultato or Risultato.RdV is
                // null. The case is logged with the raw JSON but the object is still returned, so
                // callers must check RdV themselves. A null stato makes the ToString call throw,
                // and the catch then returns null.
                if (objRootObject == null || objRootObject.Risultato == null || objRootObject.Risultato.RdV == null)
                    ClsException.GestException("Attenzione errore nel reperimento della ricevuta. " + stato.ToString(), enumErrorType.ATTENZIONE, "Fenberia_GetRdV");
                return objRootObject;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Fenberia_GetRdV");
                return null;
            }
        }
        #endregion
    }
}
