/*
 * Gathers documents linked to articles, lot codes, orders or warehouse documents, zips them in a
 * temporary folder and can return the zip's bytes; other methods save an uploaded stream there and
 * index it, or file an order and its rows automatically. Most public methods first call
 * InitFunzioniGestione with a user and company and stop with false if it fails. Every exception
 * inside the main methods becomes false plus an Italian message in the error out parameter. The
 * zip methods share one sequence: check the zip name with PercorsoInCartella, call
 * ClsDocumento.GetZipFile, delete the working path it reports, then optionally read the zip into a
 * byte array and delete it. The saving methods fill a ClsBusSalvataggio with an object code and
 * keys, write the file through the same path check, then pass it to a separate ClsIntegrazioneSdk
 * instance for indexing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using System.Data.SqlClient;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {

        #region METODI PUBBLICI PUBLISH/THEME

        #region SDK GESTORE WEB

        /// <summary>
        /// Merges the documents of several article codes into one zip. The return value is
        /// GetZipFile's result. When bReturnStream is set but the zip is not on disk, the method
        /// still returns true, with a message in Errore and bytesFileZip untouched, so callers must
        /// check Errore as well as the result.
        /// </summary>
        public bool SDK_Gestione_GetZipDocumentiArticoliTotali(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, List<string> ListCodArticolo, string PathTmp, string NomeZip, bool bDocEstesi, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            try
            {

                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                // Accumulates the documents of all articles, so each document goes into the zip
                // once even when several articles share it.
                List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                foreach (string CodArticolo in ListCodArticolo)
                {

                    List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc2 = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                    // One lookup per article code, with bDocEstesi passed through; a null or empty
                    // result simply adds nothing for that code.
                    lstDoc2 = ClsFiltro.GetListaDocumentiByCodArticolo(BUS_Azienda, BUS_Ditta, CodArticolo, bDocEstesi);

                    if (lstDoc2 != null && lstDoc2.Count > 0)
                    {
                        for (int i = 0; i < lstDoc2.Count; i++)
                        {
                            // The duplicate check relies on how Documento defines equality, so a
                            // shared document is dropped only if the two instances compare equal.
                            if (!lstDoc.Contains(lstDoc2[i]))
                            {
                                lstDoc.Add(lstDoc2[i]);
                            }
                        }
                            
                            
                    }

                      
                        
                }
                // The returned path is discarded; the call runs only so that a NomeZip escaping
                // PathTmp throws before any zip is built, and the catch below turns that into
                // false.
                PercorsoInCartella(PathTmp, NomeZip);
                string PathTmpDelete = "";
                // The zip is then expected at PathTmp combined with NomeZip, as the read below
                // shows; PathTmpDelete receives a working path that is removed on the next line.
                bool bret = ClsDocumento.GetZipFile(PathTmp, ClsFramework.Login, NomeZip, lstDoc, out PathTmpDelete, out Errore);
                // Cleanup runs whatever bret is, so the working path is removed even when zipping
                // failed.
                ClsGestoreFiles.DeletePath(PathTmpDelete, false);
                // Without bReturnStream the zip stays on disk and bytesFileZip keeps whatever the
                // caller passed in.
                if (bReturnStream)
                {
                    var PathFileZip = PercorsoInCartella(PathTmp, NomeZip);
                    // A missing zip is reported as "no documents" rather than as a failure.
                    if (!ClsGestoreFiles.EsistenzaFile(PathFileZip, false))
                    {
                        Errore = " Documenti non trovati.";
                        return true;
                    }

                    MemoryStream stream = new MemoryStream();
                    FileStream fileStream = new FileStream(PathFileZip, FileMode.Open, FileAccess.Read);
                    // The array is sized from the file length and filled in a single Read, so the
                    // caller gets the whole zip as one buffer.
                    bytesFileZip = new byte[fileStream.Length];
                    fileStream.Read(bytesFileZip, 0, (int)fileStream.Length);
                    stream.Write(bytesFileZip, 0, (int)fileStream.Length);
                    fileStream.Close();
                    stream.Close();
                    // The zip is deleted after reading, so the temporary folder keeps nothing once
                    // the bytes are returned.
                    ClsGestoreFiles.DeletePath(PathFileZip, false);
                }
                // Errore may already hold GetZipFile's message even when this is true.
                return bret;

            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns one document's content as bytes, looked up by category and document id. When the
        /// external company, firm and user are given and codDitta is empty, they are first
        /// translated into the internal user and company through the mapping tables; otherwise
        /// utente and codDitta are used as given.
        /// </summary>
        public bool SDK_Gestione_GetDocumento(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, int idCategoria, int idDocumento, ref byte[] bytesFile, out string Errore)
        {
            Errore = "";
            try
            {

                // Example: BUS_Azienda "A", BUS_Ditta "D", utente "u" and codDitta "" trigger the
                // mapping; the same call with codDitta "X" skips it and initialises with "u" and
                // "X" unchanged.
                if (!string.IsNullOrEmpty(BUS_Azienda) && !string.IsNullOrEmpty(BUS_Ditta) && !string.IsNullOrEmpty(utente) && string.IsNullOrEmpty(codDitta))
                {
                    //1 trovo la ditta
                    ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(BUS_Ditta, BUS_Azienda);
                    // No mapped firm for the pair means no internal company can be derived, so the
                    // method stops before init.
                    if (ditta == null)
                    {
                        Errore = "Nessuna ditta Business File mappata con Azienda: '" + BUS_Azienda + "' Ditta: '" + BUS_Ditta + "'";
                        return false;

                    }
                    ClsBusUtenti BusUtenti = ClsBusUtenti.GetByUtenteBusiness(utente);
                    // The user mapping is checked only after the firm mapping, so a call missing
                    // both reports the firm first.
                    if (BusUtenti == null)
                    {
                        Errore = "Nessuna utente Business File mappata con l'utente: '" + utente;
                        return false;
                    }

                    // Both parameters are overwritten so that the init below runs with the mapped
                    // internal identifiers.
                    utente = BusUtenti.UtenteBed;
                    codDitta = ditta.DittaBed;

                }
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                //questo restituisce lo stream 
                var stream = ClsDocumento.GetDocumentoById(idCategoria, idDocumento).StreamFile;
                // Disposing the BinaryReader also closes the document stream; the read length
                // comes from stream.Length, so the stream must support Length.
                using (BinaryReader br = new BinaryReader(stream))
                {
                    bytesFile = br.ReadBytes((Int32)stream.Length);
                }


                return true; //OK!

            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds a zip either from the documents the caller selected or from all documents of one
        /// article. Unlike the other zip methods, a missing zip here returns false.
        /// </summary>
        public bool SDK_Gestione_GetZipDocumenti(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string CodArticolo, string PathTmp, string NomeZip, bool bDocSelezionati, List<DocumentoGow> ListaDocumentiGow, bool bDocEstesi, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                if (bDocSelezionati)
                {
                    // Only category and document id are copied into each Documento; its other
                    // fields keep their defaults. A null ListaDocumentiGow throws, and the catch
                    // turns it into false.
                    lstDoc = ListaDocumentiGow.AsEnumerable().Select(x => new Lanveren.BusinessObject.Utilities.Utility.Documento()
                    {
                        idCategoria = x.CodCategoria,
                        idDocumento = x.IdDocumento
                       
                        
                    }).ToList();
                }
                else
                {
                    // With bDocSelezionati false, ListaDocumentiGow is ignored and the article
                    // lookup decides the content.
                    lstDoc = ClsFiltro.GetListaDocumentiByCodArticolo(BUS_Azienda, BUS_Ditta, CodArticolo, bDocEstesi);
                }







                // Called only for its path check; it throws on a NomeZip that leaves PathTmp.
                PercorsoInCartella(PathTmp, NomeZip);
                string PathTmpDelete = "";
                bool bret = ClsDocumento.GetZipFile(PathTmp, ClsFramework.Login, NomeZip, lstDoc, out PathTmpDelete, out Errore);
                ClsGestoreFiles.DeletePath(PathTmpDelete, false);
                if (bReturnStream)
                {
                    var PathFileZip = PercorsoInCartella(PathTmp, NomeZip);
                    if (!ClsGestoreFiles.EsistenzaFile(PathFileZip, false))
                    {
                        // Here a missing zip counts as a failure, whereas the sibling methods
                        // return true.
                        Errore = " Il file zip non esiste.";
                        return false;
                    }

                    MemoryStream stream = new MemoryStream();
                    FileStream fileStream = new FileStream(PathFileZip, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[fileStream.Length];
                    fileStream.Read(bytesFileZip, 0, (int)fileStream.Length);
                    stream.Write(bytesFileZip, 0, (int)fileStream.Length);
                    fileStream.Close();
                    stream.Close();
                    ClsGestoreFiles.DeletePath(PathFileZip, false);
                }
                return bret;

            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Overload without a byte output: it passes bReturnStream false, so the zip is left on
        /// disk at PathTmp combined with NomeZip and only the result and Errore come back.
        /// </summary>
        public bool SDK_Gestione_GetDocMagazzino(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string PathTmp, string NomeZip, string Tipork, string Anno, string Serie, string Numero, out string Errore)
        {
            byte[] bytesFileZip = null;
            return this.SDK_Gestione_GetDocMagazzino( utente,  codDitta,  BUS_Azienda,  BUS_Ditta,  PathTmp,  NomeZip,  Tipork,  Anno,  Serie,  Numero, ref bytesFileZip, false, out Errore);
        }

        /// <summary>
        /// Tries to write test.txt into the given folder. Errore starts as "Test ok" and is passed
        /// by ref, so getting "Test ok" back means ScriviFile did not replace the message.
        /// </summary>
        public string SDK_Gestione_TestScrittura(string path)
        {
            string Errore = "Test ok";
            ClsGestoreFiles.ScriviFile(path,"test.txt","ciao", false, ref Errore);
            
            return Errore;
        }

        /// <summary>
        /// Calls ClsZip.ComprimiCartella with empty arguments and returns the error it reports, or
        /// the full exception text, stack trace included, if it throws.
        /// </summary>
        public string SDK_Gestione_testCK()
        {
            try
            {

                string Errore = "";
           
                string PathFileZipCanc = "";
                ClsZip.ComprimiCartella(null, "", false, false, "", false, "", false, out PathFileZipCanc, out Errore);
                return Errore;
            }
            catch (Exception Err)
            {
                return Err.ToString();
            }
        }



        /// <summary>
        /// Zips the documents found for an alphanumeric lot code within one category, and also
        /// returns the articles the lookup associates with that code. Log collects each step and is
        /// appended to Errore when the zip is missing or an exception occurs, so the message shows
        /// how far the method got.
        /// </summary>
        public bool SDK_Gestione_DocumentiByCodiceAlfanumericoLotto(string utente, string codDitta, string CodiceAlfanumerico, string PathTmp, string NomeZip, int codCategoria, ref List<ArticoliGow> ListaArticoliGow, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            string Log = "";
            // Filled by the lookup with article code as key and description as value.
            Dictionary<string, string> ListArticoloDesc = new Dictionary<string, string>();
            // Reset before the try block, so the caller gets an empty list, not its old one, on
            // every early return.
            ListaArticoliGow = new List<ArticoliGow>();
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                // The external company and firm come from ClsFramework, read after the init call
                // rather than from parameters.
                string DittaBUS = ClsFramework.DittaBusiness;
                string AziendaBUS = ClsFramework.AziendaBusiness;
                if (string.IsNullOrEmpty(DittaBUS) || string.IsNullOrEmpty(AziendaBUS))
                {
                    Errore = "Nessuna ditta business associata alla ditta :'" + codDitta + "'";
                    return false;
                }
                List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                // The lookup fills ListArticoloDesc through ref alongside the document list.
                lstDoc = ClsFiltro.GetListaDocumentiByCodAlafnumericoLotto(AziendaBUS, DittaBUS, CodiceAlfanumerico,codCategoria ,ref ListArticoloDesc);

                
                
                // Null and empty results both return true with a message; no zip is built and
                // ListaArticoliGow stays empty.
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato ";
                    return true;
                }
                if (lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato ";
                    return true;
                }
                // First log step, recording the inputs and the document count before zipping.
                Log += "1 Prima GetZipFile _PathTmp: '" + PathTmp + "' NomeZip: '" + NomeZip + "' Doc trovati: '" + lstDoc.Count.ToString() + Environment.NewLine;
                PercorsoInCartella(PathTmp, NomeZip);
                string PathTmpDelete = "";
                // The zip is expected at PathTmp combined with NomeZip, and PathTmpDelete names
                // the working path cleared below.
                bool bret = ClsDocumento.GetZipFile(PathTmp, ClsFramework.Login, NomeZip, lstDoc, out PathTmpDelete, out Errore);
                
                Log += "2   Dopo GetZipFile return bret: '" + bret.ToString() + "' Errore: '"+ Errore +"'" + Environment.NewLine;
                Log += "3   PathTmpDelete : '" + PathTmpDelete + "'" + Environment.NewLine;
                ClsGestoreFiles.DeletePath(PathTmpDelete, false);
                if (bReturnStream)
                {
                    var PathFileZip = PercorsoInCartella(PathTmp, NomeZip);
                    Log += "4  verifica esistenza file  : '" + PathFileZip + "'" + Environment.NewLine;
                    if (!ClsGestoreFiles.EsistenzaFile(PathFileZip, false))
                    {
                        Log += "5  File non esiste" + Environment.NewLine;
                        // The accumulated log travels with the message, so the caller sees the
                        // checked path and the GetZipFile outcome.
                        Errore = "Nessun documento trovato _3 "+ Log;
                        return  true;
                    }

                    MemoryStream stream = new MemoryStream();
                    FileStream fileStream = new FileStream(PathFileZip, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[fileStream.Length];
                    fileStream.Read(bytesFileZip, 0, (int)fileStream.Length);
                    stream.Write(bytesFileZip, 0, (int)fileStream.Length);
                    fileStream.Close();
                    stream.Close();
                    ClsGestoreFiles.DeletePath(PathFileZip, false);
                }
                // The article list is built only after the zip steps, so an early return on a
                // missing zip leaves it empty even when the lookup found articles.
                foreach (KeyValuePair<string, string> item in ListArticoloDesc)
                {
                    ArticoliGow Ar = new ArticoliGow();
                    Ar.CodArticolo = item.Key;
                    Ar.DescArticolo = item.Value;
                    ListaArticoliGow.Add(Ar);
                }
                // The result is GetZipFile's; Errore can still hold its message.
                return bret;

            }
            catch (Exception Err)
            {
                // Log comes first, so the message shows the last step reached before the
                // exception.
                Errore = Log+ "     Attenzione non è stato possibile restituire i documenti associati. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Zips the documents attached to one order, identified by document type, year, series,
        /// number and an optional version. The lookup receives BUS_Ditta but not BUS_Azienda.
        /// </summary>
        public bool SDK_Gestione_GetListaDocumentiByOrdini(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta,
                                                    string PathTmp, string NomeZip, string Tipork, string Anno, string Serie, string Numero,
                                                    int? versione, ref byte[] bytesFileZip, bool bReturnStream, out string Errore)
        {
            Errore = "";
            string Log = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                // A null versione is passed through to the lookup as is.
                lstDoc = ClsFiltro.GetListaDocumentiByOrdini(BUS_Ditta, Tipork, Anno, Serie, Numero, versione);

                // Null and empty lists both mean nothing to zip; the method reports it and returns
                // true.
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }
                if (lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }


                // The log holds the inputs and document count, and reaches the caller only through
                // the catch message.
                Log = Log + "PathTmp " + PathTmp + " NomeZip:" + NomeZip + " Doc " + lstDoc.Count.ToString();

                PercorsoInCartella(PathTmp, NomeZip);
                string PathTmpDelete = "";
                // This is the only GetZipFile call here that passes the trailing true argument.
                bool bret = ClsDocumento.GetZipFile(PathTmp, ClsFramework.Login, NomeZip, lstDoc, out PathTmpDelete, out Errore,true);

                Log = Log + "PathTmpDelete " + PathTmpDelete + " Errore:" + Errore;

                ClsGestoreFiles.DeletePath(PathTmpDelete, false);

                Log = Log + "file zip ok ";
                if (bReturnStream)
                {
                    var PathFileZip = PercorsoInCartella(PathTmp, NomeZip);
                    // A missing zip is reported as "no documents" with a true result.
                    if (!ClsGestoreFiles.EsistenzaFile(PathFileZip, false))
                    {
                        Errore = "Nessun documento trovato.";
                        return true;
                    }

                    MemoryStream stream = new MemoryStream();
                    FileStream fileStream = new FileStream(PathFileZip, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[fileStream.Length];
                    fileStream.Read(bytesFileZip, 0, (int)fileStream.Length);
                    stream.Write(bytesFileZip, 0, (int)fileStream.Length);
                    fileStream.Close();
                    stream.Close();
                    ClsGestoreFiles.DeletePath(PathFileZip, false);
                }
                return bret;

            }
            catch (Exception Err)
            {
                Errore = Log + "     Attenzione non è stato possibile restituire i documenti associati. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Zips the documents of one warehouse document, identified by type, year, series and
        /// number, and optionally returns the zip bytes. It follows the same steps as the order
        /// variant, without a version.
        /// </summary>
        public bool SDK_Gestione_GetDocMagazzino(string utente, string codDitta, string BUS_Azienda, string BUS_Ditta, string PathTmp, string NomeZip, string Tipork, string Anno, string Serie, string Numero,   ref byte[] bytesFileZip, bool  bReturnStream, out string Errore)
        {
            Errore = "";
            string Log = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                List<Lanveren.BusinessObject.Utilities.Utility.Documento> lstDoc = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                // The lookup uses BUS_Ditta only; BUS_Azienda does not reach it.
                lstDoc = ClsFiltro.GetListaDocumentiByDocMagazzino(BUS_Ditta, Tipork, Anno, Serie, Numero);
                if (lstDoc == null)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }
                if (lstDoc.Count == 0)
                {
                    Errore = "Nessun documento trovato";
                    return true;
                }

                
                // Diagnostic text only; the caller sees it only if an exception occurs.
                Log = Log + "PathTmp " + PathTmp + " NomeZip:" + NomeZip + " Doc " + lstDoc.Count.ToString();

                PercorsoInCartella(PathTmp, NomeZip);
                string PathTmpDelete = "";
                bool bret = ClsDocumento.GetZipFile(PathTmp, ClsFramework.Login, NomeZip, lstDoc, out PathTmpDelete, out Errore);
                
                Log = Log + "PathTmpDelete " + PathTmpDelete + " Errore:" + Errore;
                
                ClsGestoreFiles.DeletePath(PathTmpDelete, false);

                Log = Log + "file zip ok ";
                if (bReturnStream)
                {
                    var PathFileZip = PercorsoInCartella(PathTmp, NomeZip);
                    if (!ClsGestoreFiles.EsistenzaFile(PathFileZip, false))
                    {
                        Errore = "Nessun documento trovato";
                        return true;
                    }

                    MemoryStream stream = new MemoryStream();
                    FileStream fileStream = new FileStream(PathFileZip, FileMode.Open, FileAccess.Read);
                    bytesFileZip = new byte[fileStream.Length];
                    fileStream.Read(bytesFileZip, 0, (int)fileStream.Length);
                    stream.Write(bytesFileZip, 0, (int)fileStream.Length);
                    fileStream.Close();
                    stream.Close();
                    ClsGestoreFiles.DeletePath(PathFileZip, false);
                }
                return bret;

            }
            catch (Exception Err)
            {
                Errore = Log + "     Attenzione non è stato possibile restituire i documenti associati. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns the visible categories ordered by description ascending, with no category
        /// filter, as code and description pairs.
        /// </summary>
        public bool SDK_Gestione_GetElencocategorie(string utente, string codDitta, out List<Categorie> lstCategorie, out string Errore)
        {
            // Assigned before the try block so the out parameter is set on every path, including
            // init failure.
            lstCategorie = new List<Categorie>();

            Errore = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                string OrderBy = "Descrizione";
                bool Desc = false;
                int? codCategoria = null;
                List<TestaCategoria> ListaCategorie = new List<TestaCategoria>();
                // A null codCategoria asks for all visible categories rather than a single one.
                ListaCategorie = ClsCategoria.GetTestateVisibiliOrderBy( OrderBy,  Desc,  codCategoria);
                foreach (TestaCategoria item in ListaCategorie)
                {
                    Categorie Cat = new Categorie();
                    // A category with a null Codice makes .Value throw; the catch then returns
                    // false, and lstCategorie keeps the categories added before it.
                    Cat.CodiceCategoria = item.Codice.Value;
                    Cat.DescCategoria = item.Descrizione;
                    lstCategorie.Add(Cat);

                }
                return true;
            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Logs in with the operator, company and firm through Login instead of
        /// InitFunzioniGestione, then creates the document type mappings for the given journal
        /// causals. dittaBus is used only for the login.
        /// </summary>
        public bool SDK_CreaMappaturaTipDocPrimaNota(string aziendaBus, string dittaBus, string operatoreBus, List<Int16> lstCodiciCausale, ref string errore)
        {
            // Stays false if the mapping call throws, since the exception hits before the
            // assignment; errore then carries the exception message.
            bool outp = false;
            try
            {
                if (!this.Login(operatoreBus, aziendaBus, dittaBus))
                {
                    errore = "Errore di autenticazione operatore " + operatoreBus + " per azienda " + aziendaBus;
                    return false;
                }

                // Only aziendaBus and the causal codes reach the mapping query.
                outp = Lanveren.Model.DB.QueryCustom.CreaMappaturaTipDocPrimaNota(aziendaBus, lstCodiciCausale, out errore);
            }
            catch (Exception e)
            {
                errore = e.Message;
            }

            return outp;
        }

        /// <summary>
        /// Attaches a file to a general registry record, found by its registry code, in the given
        /// category, then stores the category field values on the new document. The result is the
        /// attribute update's result; it is false when indexing fails or yields no row id.
        /// </summary>
        public bool SDK_Gestione_AddDocumentoAlboFornitore(string UtenteBUS, string AziendaBus, string DittaBUS, string UtenteBf, string DittaBf, int codCateg, int ag_codanagen, Dictionary<int, string> ElencoCampiCategoria, Stream sfile, string nomeFileOriginale, string PathTmp, out string errore)
        {
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(UtenteBf, DittaBf, out errore))
                    return false;

                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                // The object code chooses the registry record as target; serie and registro "*"
                // carry no order or register restriction.
                informazioniSalvataggio.CodiceOggetto = "ANAGRAFE_GENER";
                informazioniSalvataggio.TipoOggetto = "";
                informazioniSalvataggio.Serie = "*";
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.TEngine;

                // Fills ListaInfoSalvataggio with the registry key; the helper returns false only
                // if it throws.
                if (this.Anagen_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, ag_codanagen, ref informazioniSalvataggio))
                {
                    // The name check throws before anything is written when nomeFileOriginale
                    // would land outside PathTmp.
                    string pathTotFile = PercorsoInCartella(PathTmp, nomeFileOriginale);
                    ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTotFile, false, false);

                    // The indexing runs on its own instance, disposed by the using block once the
                    // attributes are written.
                    using (ClsIntegrazioneSdk intWS = new ClsIntegrazioneSdk())
                    {
                        int rowId = 0;
                        // rowId receives the identifier of the indexed document, and the attribute
                        // update needs it.
                        if (intWS.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathTotFile, false, codCateg, out rowId, out errore))
                        {
                            //Per andare ad agiornare e poter salvare i dati
                           
                            if (rowId > 0)
                            {
                                    // ElencoCampiCategoria maps field ids to values and is written
                                    // onto the document just indexed.
                                    return intWS.SDK_WS_Gestione_AggiornaAttributoDocumento(DittaBf, UtenteBf, codCateg, rowId, ElencoCampiCategoria, ref errore);

                               
                            }
                        }
                    }

                    // Reached when indexing fails or yields a rowId of 0 or less; errore then
                    // holds whatever indexing reported.
                    return false;
                }
                else
                {
                    errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception Err)
            {
                errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Replaces ListaInfoSalvataggio with a single principal entry for table "anagen", keyed by
        /// company, firm and registry code. Example: "A", "D", 42 give the keys AziendaBusiness=A,
        /// codditt=D and ag_codanag=42. It returns false only if building the entry throws.
        /// </summary>
        private bool Anagen_CreazioneChiaviSalvataggio(string codAzienda, string codditt, int ag_codanag, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            try
            {
                ClsInfoSalvataggio info = new ClsInfoSalvataggio();

                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                info = new ClsInfoSalvataggio();
                info.bPrincipale = true;
                info.TabellaGestionale = "anagen";
                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("ag_codanag", ag_codanag.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Builds the full path of a file inside a folder and throws if the name would resolve
        /// outside it. Both paths are normalised with GetFullPath, and an empty folder means the
        /// current directory.
        /// </summary>
        private static string PercorsoInCartella(string cartella, string nomeFile)
        {
            string cartellaCompleta = Path.GetFullPath(string.IsNullOrEmpty(cartella) ? "." : cartella);
            string percorsoCompleto = Path.GetFullPath(Path.Combine(cartellaCompleta, nomeFile));
            // The trailing separator stops a sibling folder from matching. Example: folder C:\tmp
            // gives prefix C:\tmp\, which C:\tmp2\a.zip does not start with.
            string prefisso = cartellaCompleta.EndsWith(Path.DirectorySeparatorChar.ToString()) ? cartellaCompleta : cartellaCompleta + Path.DirectorySeparatorChar;
            // Example: "..\x.zip" in C:\tmp resolves to C:\x.zip, fails the prefix test and
            // throws. An absolute name replaces the folder in Path.Combine and is caught the same
            // way.
            if (!percorsoCompleto.StartsWith(prefisso, StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("Nome file non valido: '" + nomeFile + "'");
            // Returns the folder as the caller wrote it, not the normalised form, so a relative
            // folder gives a relative path.
            return Path.Combine(cartella, nomeFile);
        }
       
        /// <summary>
        /// Saves an uploaded file into PathTmp and indexes it against an order, identified by type,
        /// year, series and number, in the given category. The result is the indexing result.
        /// </summary>
        public bool SDK_Gestione_AddFileOrdine(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, int codCategoria,    Stream sfile, string nomeFile, string PathTmp, out string Errore)
        {
            Errore = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();

                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                // ORDINI with the given type and series targets the order header; the register
                // stays "*".
                informazioniSalvataggio.CodiceOggetto = "ORDINI";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.TEngine;

                // The order keys are added by Ordini_CreazioneChiaviSalvataggio; if it fails,
                // nothing is written to disk.
                if (this.Ordini_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, ref informazioniSalvataggio))
                {
                    
                    string pathTot = PathTmp;
                    // Throws before writing when nomeFile would leave PathTmp; the catch turns
                    // that into false.
                    pathTot = PercorsoInCartella(pathTot, nomeFile);

                    ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTot,false, false);

                    ClsIntegrazioneSdk integr = new ClsIntegrazioneSdk();
                    // Indexing runs on a separate instance, with the path of the file just saved.
                    return integr.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathTot, false, codCategoria, out Errore);

                }
                else
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + Err.Message;
                return false;
            }
        }
        /// <summary>
        /// Saves an uploaded file and indexes it against a warehouse document. Unlike the order
        /// variant, the external company and firm come from ClsFramework after init rather than
        /// from parameters.
        /// </summary>
        public bool SDK_Gestione_AddFileDocMag(string utente, string codDitta,string UtenteBUS, string tipoOggetto, int anno, string serie, int numeroDoc,int numReg, string datareg, int codCategoria, Stream sfile, string nomeFile, string PathTmp, out string Errore)
        {
            Errore = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;
                string DittaBUS = ClsFramework.DittaBusiness;
                string AziendaBus = ClsFramework.AziendaBusiness;
                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();

                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                // DOC_MAG targets warehouse documents; the keys also carry register number and
                // registration date through DocMag_CreazioneChiaviSalvataggio.
                informazioniSalvataggio.CodiceOggetto = "DOC_MAG";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.TEngine;

                if (this.DocMag_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroDoc, numReg, datareg, ref informazioniSalvataggio))
                {
                    string pathTot = PathTmp;
                    // Same path check as the other uploads; a name leaving PathTmp throws before
                    // the save.
                    pathTot = PercorsoInCartella(pathTot, nomeFile);

                    ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTot,false, false);

                    ClsIntegrazioneSdk integr = new ClsIntegrazioneSdk();
                    // The result is the indexing result on a separate instance.
                    return integr.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathTot, false, codCategoria, out Errore);

                }
                else
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Runs automatic filing for an order header and then for each of its rows. Filing failures
        /// do not change the result: once the header keys are built and nothing throws, the method
        /// returns true, and Errore holds only the last message set.
        /// </summary>
        public bool SDK_Gestione_OrdiniFascicolazione(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, out string Errore)
        {
            Errore = "";
            try
            {
                // Init per gestione
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                    return false;

                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();

                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                informazioniSalvataggio.CodiceOggetto = "ORDINI";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.TEngine;
                // Sets the shared company in ClsFramework to the given one, and it stays set after
                // this method returns.
                ClsFramework.AziendaBusiness = AziendaBus;

                // Only a failure building the header keys stops the method with false.
                if (!this.Ordini_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, ref informazioniSalvataggio))
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio dell' ordine";
                    return false;
                }
                ClsIntegrazioneSdk integr = new ClsIntegrazioneSdk();
                // Filing is attempted only when the possibility check passes; its own result is
                // not checked, and it overwrites Errore.
                if (integr.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                {
                    integr.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                }


                ClsMovord ord = new ClsMovord();
                DataTable dtRighe = null;
                int n = 0;
                // If reading the rows fails, no row is filed and the method still returns true,
                // with that failure's message in Errore.
                if (ord.Ordini_Righe(DittaBUS, tipoOggetto, anno, serie, numeroOrdine, out dtRighe, out Errore))
                {
                    if (dtRighe != null)
                    {
                        foreach (DataRow r in dtRighe.Rows)
                        {
                            // A fresh object for each row, so keys added for one row never carry
                            // over to the next.
                            informazioniSalvataggio = new ClsBusSalvataggio();

                            informazioniSalvataggio.UtenteBUS = UtenteBUS;
                            informazioniSalvataggio.AziendaBus = AziendaBus;
                            informazioniSalvataggio.DittaBUS = DittaBUS;
                            // ORDINI_RIGHE targets single order rows rather than the header.
                            informazioniSalvataggio.CodiceOggetto = "ORDINI_RIGHE";
                            informazioniSalvataggio.TipoOggetto = tipoOggetto;
                            informazioniSalvataggio.Serie = serie;
                            informazioniSalvataggio.Registro = "*";
                            informazioniSalvataggio.Provenienza = enumTipoProvenienza.TEngine;

                            n = 0;
                            // Rows whose mo_riga does not parse as an integer, including DBNull,
                            // which gives "", are skipped silently.
                            if (int.TryParse(r["mo_riga"].ToString(), out n))
                            {
                                // The row keys take the order identifiers plus the parsed row
                                // number; the two trailing zeros go to the helper as given.
                                if (this.OrdiniRiga_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, n,0,0, ref informazioniSalvataggio))
                                {
                                    {
                                        if (integr.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                                        {
                                            integr.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }

                // Reaching this line means the header keys were built; individual filing outcomes
                // are not reflected in the result.
                return true;
            }
            catch (Exception Err)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + Err.Message;
                return false;
            }
        }

        #endregion


        #endregion
    }
}
