/*
 * Builds search filters for a document category and returns the matching documents' file bytes,
 * names or field values. It also lists users, categories with document counts, and documents
 * linked to an article. Each public entry point first prepares the instance with
 * InitFunzioniGestione, or with Login and a lookup of the internal ditta and user codes, and stops
 * with false if that fails. The search methods then turn each caller filter into a
 * ClsFiltroGenerico, using the category field definition found by
 * ClsStrutturaProspettive.GetByCodiceNumCampo. They append the fixed CodiceDitta and "Ultima
 * Revisione" filters, query ClsDocumento for document ids and load each document. Errors are
 * returned as text through out parameters, not thrown, wherever a try/catch is present.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Returns the file bytes of every document in CodCategoria that matches the rows of
        /// dtFiltri. Column 0 of each row is the field number, column 1 the value and an optional
        /// column 2 the operator. The result is true only when at least one document is found; an
        /// empty search returns false with MsgError empty and bytesFileStream null.
        /// </summary>
        public bool SDK_Gestione_RicercaGenericaAllFile(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out List<byte[]> bytesFileStream, out string MsgError)
        {
            bool flag = true;
            MsgError = string.Empty;
            new ClsDocumento(null);
            bytesFileStream = null;
            bool result;
            // If preparation fails, MsgError keeps the message set by InitFunzioniGestione and no
            // filter is built.
            if (!this.InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
            {
                result = false;
            }
            else
            {
                List<ClsFiltroGenerico> list = new List<ClsFiltroGenerico>();
                foreach (object obj in dtFiltri.Rows)
                {
                    DataRow dataRow = (DataRow)obj;
                    // Convert.ToInt32 throws on a non-numeric or null field number, and this
                    // method has no try/catch, so such a row raises to the caller.
                    int num = Convert.ToInt32(dataRow[0]);
                    string text = dataRow[1].ToString();
                    string text2 = "=";
                    // The operator column is optional: with only two columns, or an empty third
                    // cell, the comparison defaults to "=".
                    if (dtFiltri.Columns.Count > 2 && !string.IsNullOrEmpty(dataRow[2].ToString()))
                    {
                        text2 = dataRow[2].ToString();
                    }
                    // The field number must exist in the category structure; the first unknown one
                    // aborts the whole search with a NOSTRUTTURAFRAMEWORK message that carries the
                    // category and field number, e.g. category 12, field 7.
                    ClsStrutturaProspettive clsStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, num);
                    if (clsStrutturaProspettive == null)
                    {
                        MsgError = clsErrori.GetErrorDescription(enumErrore.NOSTRUTTURAFRAMEWORK, new string[]
                        {
                            CodCategoria.ToString(),
                            num.ToString()
                        });
                        return false;
                    }
                    ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
                    // The filter is keyed by the structure's field name and typed from its type
                    // letter, not by the number the caller passed.
                    clsFiltroGenerico.NomeFiltro = clsStrutturaProspettive.Nome;
                    clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(clsStrutturaProspettive.Tipo);
                    clsFiltroGenerico.Operatore = text2;
                    clsFiltroGenerico.Valore = text;
                    list.Add(clsFiltroGenerico);
                }
                // Every search is also limited to the caller's ditta code, so documents of other
                // ditte are not returned even if the other filters match them.
                ClsFiltroGenerico clsFiltroGenerico2 = new ClsFiltroGenerico();
                clsFiltroGenerico2.NomeFiltro = "CodiceDitta";
                clsFiltroGenerico2.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico2.Operatore = "=";
                clsFiltroGenerico2.Valore = codDittaBusFile;
                list.Add(clsFiltroGenerico2);
                // A second fixed filter requires the "Ultima Revisione" field to equal "S", so it
                // is added to whatever filters the caller supplied.
                ClsFiltroGenerico clsFiltroGenerico3 = new ClsFiltroGenerico();
                clsFiltroGenerico3.NomeFiltro = "Ultima Revisione";
                clsFiltroGenerico3.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico3.Operatore = "=";
                clsFiltroGenerico3.Valore = "S";
                list.Add(clsFiltroGenerico3);
                // The flag is reset here so that it becomes true again only inside the loop, once
                // a document has actually been read.
                flag = false;
                List<int> listaDocumenti = ClsDocumento.GetListaDocumenti(CodCategoria, list);
                if (listaDocumenti != null && listaDocumenti.Count > 0)
                {
                    bytesFileStream = new List<byte[]>();
                    foreach (int idDocumento in listaDocumenti)
                    {
                        // StreamFile is cast to MemoryStream; the document is fetched with the
                        // third argument false.
                        MemoryStream memoryStream = (MemoryStream)ClsDocumento.GetDocumentoById(CodCategoria, idDocumento, false).StreamFile;
                        byte[] array = null;
                        array = new byte[memoryStream.Length];
                        array = memoryStream.ToArray();
                        // Byte arrays are added in the order of the ids returned by
                        // GetListaDocumenti.
                        bytesFileStream.Add(array);
                        flag = true;
                    }
                }
                result = flag;
            }
            return result;
        }

        /// <summary>
        /// Returns a DataTable named "ElencoFile" with one row per matching document. The
        /// FilePdf_RET column holds the file bytes, plus one column per filter row whose column 3
        /// is "1". Rows of dtFiltri must have at least four columns, because column 3 is read
        /// without a count check. A row whose field number is -1 is a control row, not a filter.
        /// </summary>
        public bool SDK_Gestione_RicercaGenericaAllFileImg(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out DataTable dtRet, out string MsgError)
        {
            // The table is built before preparation so that the caller gets an empty "ElencoFile"
            // table even when the method returns false.
            dtRet = new DataTable();
            dtRet.TableName = "ElencoFile";
            dtRet.Columns.Add("FilePdf_RET", typeof(byte[]));
            // flag controls whether file bytes are copied into FilePdf_RET; flag2 selects the
            // GetDataTable path instead of loading documents one by one.
            bool flag = true;
            bool flag2 = false;
            bool result = true;
            MsgError = string.Empty;
            new ClsDocumento(null);
            bool result2;
            if (!this.InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
            {
                result2 = false;
            }
            else
            {
                List<ClsFiltroGenerico> list = new List<ClsFiltroGenerico>();
                foreach (object obj in dtFiltri.Rows)
                {
                    DataRow dataRow = (DataRow)obj;
                    // A field number of -1 marks a control row; only the control named
                    // FilePdf_RET, compared case-insensitively after trimming, is recognised
                    // below.
                    if (Convert.ToInt32(dataRow[0]) != -1)
                    {
                        int num = Convert.ToInt32(dataRow[0]);
                        string text = dataRow[1].ToString();
                        string text2 = "=";
                        if (dtFiltri.Columns.Count > 2 && !string.IsNullOrEmpty(dataRow[2].ToString()))
                        {
                            text2 = dataRow[2].ToString();
                        }
                        ClsStrutturaProspettive clsStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, num);
                        if (clsStrutturaProspettive == null)
                        {
                            MsgError = clsErrori.GetErrorDescription(enumErrore.NOSTRUTTURAFRAMEWORK, new string[]
                            {
                                CodCategoria.ToString(),
                                num.ToString()
                            });
                            return false;
                        }
                        ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
                        clsFiltroGenerico.NomeFiltro = clsStrutturaProspettive.Nome;
                        clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(clsStrutturaProspettive.Tipo);
                        clsFiltroGenerico.Operatore = text2;
                        clsFiltroGenerico.Valore = text;
                        list.Add(clsFiltroGenerico);
                        // When column 3 is "1", the field also becomes an output column named
                        // after its number, e.g. field 5 gives column "5", which the fill loop
                        // later matches against NumCampo.
                        if (dataRow[3].ToString() == "1")
                        {
                            // Type letters map as N to Int32, D to DateTime and V to Decimal; any
                            // other letter leaves the column as String.
                            Type dataType = Type.GetType("System.String");
                            if (clsStrutturaProspettive.Tipo == "N")
                            {
                                dataType = Type.GetType("System.Int32");
                            }
                            if (clsStrutturaProspettive.Tipo == "D")
                            {
                                dataType = Type.GetType("System.DateTime");
                            }
                            if (clsStrutturaProspettive.Tipo == "V")
                            {
                                dataType = Type.GetType("System.Decimal");
                            }
                            dtRet.Columns.Add(num.ToString(), dataType);
                        }
                    }
                    else if (dataRow[1].ToString().Trim().ToLower() == "FilePdf_RET".ToLower())
                    {
                        // A FilePdf_RET control row with "0" keeps the FilePdf_RET column in the
                        // table but leaves its cells empty.
                        if (dataRow[3].ToString() == "0")
                        {
                            flag = false;
                        }
                        // A FilePdf_RET control row with "1" makes the method return
                        // GetDataTable's table in place of the columns built above.
                        if (dataRow[3].ToString() == "1")
                        {
                            flag2 = true;
                        }
                    }
                }
                ClsFiltroGenerico clsFiltroGenerico2 = new ClsFiltroGenerico();
                clsFiltroGenerico2.NomeFiltro = "CodiceDitta";
                clsFiltroGenerico2.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico2.Operatore = "=";
                clsFiltroGenerico2.Valore = codDittaBusFile;
                list.Add(clsFiltroGenerico2);
                ClsFiltroGenerico clsFiltroGenerico3 = new ClsFiltroGenerico();
                clsFiltroGenerico3.NomeFiltro = "Ultima Revisione";
                clsFiltroGenerico3.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico3.Operatore = "=";
                clsFiltroGenerico3.Valore = "S";
                list.Add(clsFiltroGenerico3);
                result = false;
                if (flag2)
                {
                    // This replaces dtRet entirely, so any output columns added from column 3 are
                    // dropped. The method returns true here even when no document matches.
                    dtRet = ClsDocumento.GetDataTable(true, CodCategoria, list);
                    dtRet.TableName = "ElencoFile";
                    result = true;
                    result2 = result;
                }
                else
                {
                    // On this path the result stays false unless at least one document id is
                    // returned.
                    List<int> listaDocumenti = ClsDocumento.GetListaDocumenti(CodCategoria, list);
                    if (listaDocumenti != null && listaDocumenti.Count > 0)
                    {
                        foreach (int idDocumento in listaDocumenti)
                        {
                            ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById(CodCategoria, idDocumento, false);
                            // An empty row is added first, and its cells are filled afterwards;
                            // cells that receive no value stay DBNull.
                            DataRow dataRow2 = dtRet.Rows.Add(new object[0]);
                            if (flag)
                            {
                                MemoryStream memoryStream = (MemoryStream)clsDocumento.StreamFile;
                                byte[] array = null;
                                array = new byte[memoryStream.Length];
                                array = memoryStream.ToArray();
                                dataRow2[0] = array;
                            }
                            // Every column except FilePdf_RET is filled from the document body
                            // value whose field number, as text, equals the column name. A field
                            // missing from the document leaves its cell empty.
                            foreach (object obj2 in dtRet.Columns)
                            {
                                DataColumn dataColumn = (DataColumn)obj2;
                                if (dataColumn.ColumnName != "FilePdf_RET")
                                {
                                    using (ValoriCorpoDocumento valoriCorpoDocumento = clsDocumento.ValoriCorpo.Find(delegate (ValoriCorpoDocumento x)
                                    {
                                        return x.CorpoCat.NumCampo.ToString() == dataColumn.ColumnName;
                                    }))
                                    {
                                        if (valoriCorpoDocumento != null)
                                        {
                                            // The value is stored into a column typed Int32,
                                            // DateTime or Decimal, so it must convert to that type
                                            // or the assignment throws.
                                            dataRow2[dataColumn.ColumnName] = valoriCorpoDocumento.Valore;
                                        }
                                    }
                                }
                            }
                            result = true;
                        }
                    }
                    result2 = result;
                }
            }
            return result2;
        }

        /// <summary>
        /// Works like the DataTable overload, but filters come as field number to value. A value
        /// such as "100|&gt;=" is split into value "100" and operator "&gt;=". It also returns each
        /// document's original file name in a list parallel to the byte arrays.
        /// </summary>
        public bool SDK_Gestione_RicercaGenericaAllFile(string codDittaBusFile, string UtenteBusFile, int CodCategoria, Dictionary<int, string> lstFiltri, out List<byte[]> bytesFileStream, out List<string> nomeDocInBytesStream, out string MsgError)
        {
            bool flag = true;
            MsgError = string.Empty;
            new ClsDocumento(null);
            bytesFileStream = null;
            nomeDocInBytesStream = null;
            bool result;
            if (!this.InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
            {
                result = false;
            }
            else
            {
                List<ClsFiltroGenerico> list = new List<ClsFiltroGenerico>();
                foreach (KeyValuePair<int, string> keyValuePair in lstFiltri)
                {
                    ClsStrutturaProspettive clsStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, keyValuePair.Key);
                    if (clsStrutturaProspettive == null)
                    {
                        MsgError = clsErrori.GetErrorDescription(enumErrore.NOSTRUTTURAFRAMEWORK, new string[]
                        {
                            CodCategoria.ToString(),
                            keyValuePair.Key.ToString()
                        });
                        return false;
                    }
                    string text = keyValuePair.Value;
                    string text2 = "=";
                    // Only the first two parts of the split are used: "a|b|c" gives value "a" and
                    // operator "b", and "a|" gives an empty operator.
                    if (keyValuePair.Value.Contains("|"))
                    {
                        string[] array = keyValuePair.Value.Split('|');
                        text = array[0];
                        text2 = array[1];
                    }
                    ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
                    clsFiltroGenerico.NomeFiltro = clsStrutturaProspettive.Nome;
                    clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(clsStrutturaProspettive.Tipo);
                    clsFiltroGenerico.Operatore = text2;
                    clsFiltroGenerico.Valore = text;
                    list.Add(clsFiltroGenerico);
                }
                ClsFiltroGenerico clsFiltroGenerico2 = new ClsFiltroGenerico();
                clsFiltroGenerico2.NomeFiltro = "CodiceDitta";
                clsFiltroGenerico2.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico2.Operatore = "=";
                clsFiltroGenerico2.Valore = codDittaBusFile;
                list.Add(clsFiltroGenerico2);
                ClsFiltroGenerico clsFiltroGenerico3 = new ClsFiltroGenerico();
                clsFiltroGenerico3.NomeFiltro = "Ultima Revisione";
                clsFiltroGenerico3.Tipo = Tipo.GetTipoGenericByLettera("A");
                clsFiltroGenerico3.Operatore = "=";
                clsFiltroGenerico3.Valore = "S";
                list.Add(clsFiltroGenerico3);
                flag = false;
                List<int> listaDocumenti = ClsDocumento.GetListaDocumenti(CodCategoria, list);
                if (listaDocumenti != null && listaDocumenti.Count > 0)
                {
                    bytesFileStream = new List<byte[]>();
                    nomeDocInBytesStream = new List<string>();
                    foreach (int idDocumento in listaDocumenti)
                    {
                        ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById(CodCategoria, idDocumento, false);
                        MemoryStream memoryStream = (MemoryStream)clsDocumento.StreamFile;
                        byte[] array2 = null;
                        array2 = new byte[memoryStream.Length];
                        array2 = memoryStream.ToArray();
                        bytesFileStream.Add(array2);
                        // Names are added in the same loop as the bytes, so index i of both lists
                        // refers to the same document.
                        nomeDocInBytesStream.Add(clsDocumento.GetNomeFileOriginale());
                        flag = true;
                    }
                }
                result = flag;
            }
            return result;
        }

        /// <summary>
        /// Entry point that takes business-side credentials. It checks them, logs in, and maps the
        /// business ditta and user to their internal DittaBed and UtenteBed codes. It then runs the
        /// multi-file search with those codes. Any exception is caught and returned as its full
        /// text in msgError.
        /// </summary>
        public bool SDK_Gestione_RicercaGenerica(string aziendaBus, string codDittaBus, string utenteBus, int codCategoria, Dictionary<int, string> lstFiltri, out List<byte[]> bytesFileStream, out List<string> nomeOriginaleFile, out string msgError)
        {
            string text = null;
            string text2 = null;
            // The out lists start empty but are replaced by the inner search's outputs, which are
            // null when nothing matches.
            bytesFileStream = new List<byte[]>();
            nomeOriginaleFile = new List<string>();
            msgError = null;
            bool result;
            try
            {
                // All three credentials must be non-null; an empty string passes this check and is
                // left to Login.
                bool flag = aziendaBus != null && codDittaBus != null && utenteBus != null;
                if (!flag)
                {
                    msgError = "Attenzione! Le credenziali sono parametri obbgligatori";
                    result = false;
                    return result;
                }
                flag = this.Login(utenteBus, aziendaBus, codDittaBus);
                if (!flag)
                {
                    msgError = "Attenzione! Non è possibile effettuare il Login con le credenziali fornite";
                    result = false;
                    return result;
                }
                // The lookup result is used without a null check; a missing ditta raises inside
                // the try and ends in the catch with the exception text.
                using (ClsBusDitte clsBusDitte = ClsBusDitte.GetByDittaBusiness(codDittaBus, aziendaBus))
                {
                    text = clsBusDitte.DittaBed;
                }
                using (ClsBusUtenti clsBusUtenti = ClsBusUtenti.GetByUtenteBusiness(utenteBus))
                {
                    text2 = clsBusUtenti.UtenteBed;
                }
                // If either internal code is null, the method returns false with msgError still
                // null, because no message is set on this path.
                flag = (text != null && text2 != null);
                result = (flag && this.SDK_Gestione_RicercaGenericaAllFile(text, text2, codCategoria, lstFiltri, out bytesFileStream, out nomeOriginaleFile, out msgError));
            }
            catch (Exception ex)
            {
                msgError = ex.ToString();
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Single-file variant with business credentials. After Login it resolves the internal
        /// ditta code and passes it as the ditta argument of the private single-result search. It
        /// has no try/catch, so lookup or search exceptions reach the caller. A failed Login
        /// returns false with msgError empty.
        /// </summary>
        public bool SDK_Gestione_RicercaGenerica(string aziendaBus, string codDittaBus, string utenteBus, int codCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string nomeOriginaleFile, out string msgError)
        {
            bytesFileStream = null;
            msgError = string.Empty;
            nomeOriginaleFile = string.Empty;
            bool result;
            if (!this.Login(utenteBus, aziendaBus, codDittaBus))
            {
                result = false;
            }
            else
            {
                string utente = ClsBusDitte.GetByDittaBusiness(codDittaBus, aziendaBus).DittaBed;
                result = this.SDK_Gestione_RicercaGenerica(utente, codCategoria, lstFiltri, out bytesFileStream, out nomeOriginaleFile, out msgError);
            }
            return result;
        }

        /// <summary>
        /// Single-file search with internal codes. It prepares the instance with
        /// InitFunzioniGestione, then delegates to the private overload and drops the file name
        /// that overload returns.
        /// </summary>
        public bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, string UtenteBusFile, int CodCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string MsgError)
        {
            bytesFileStream = null;
            string text = string.Empty;
            bool result;
            if (!this.InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
            {
                result = false;
            }
            else
            {
                result = this.SDK_Gestione_RicercaGenerica(codDittaBusFile, CodCategoria, lstFiltri, out bytesFileStream, out text, out MsgError);
            }
            return result;
        }

        /// <summary>
        /// Shared single-result search. It builds the same filter list as the multi-file methods
        /// but loads only the first id returned by GetListaDocumenti, using the two-argument
        /// GetDocumentoById. The returned name is PathCompletoFile, not the original file name. It
        /// assumes the caller has already prepared the instance.
        /// </summary>
        private bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, int CodCategoria, Dictionary<int, string> lstFiltri, out byte[] bytesFileStream, out string nomeFile, out string MsgError)
        {
            MsgError = string.Empty;
            new ClsDocumento(null);
            bytesFileStream = null;
            nomeFile = string.Empty;
            List<ClsFiltroGenerico> list = new List<ClsFiltroGenerico>();
            foreach (KeyValuePair<int, string> keyValuePair in lstFiltri)
            {
                ClsStrutturaProspettive clsStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, keyValuePair.Key);
                if (clsStrutturaProspettive == null)
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.NOSTRUTTURAFRAMEWORK, new string[]
                    {
                        CodCategoria.ToString(),
                        keyValuePair.Key.ToString()
                    });
                    return false;
                }
                string text = keyValuePair.Value;
                string text2 = "=";
                // Same "value|operator" convention as the multi-file dictionary overload; without
                // a pipe the operator defaults to "=".
                if (keyValuePair.Value.Contains("|"))
                {
                    string[] array = keyValuePair.Value.Split('|');
                    text = array[0];
                    text2 = array[1];
                }
                ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
                clsFiltroGenerico.NomeFiltro = clsStrutturaProspettive.Nome;
                clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(clsStrutturaProspettive.Tipo);
                clsFiltroGenerico.Operatore = text2;
                clsFiltroGenerico.Valore = text;
                list.Add(clsFiltroGenerico);
            }
            ClsFiltroGenerico clsFiltroGenerico2 = new ClsFiltroGenerico();
            clsFiltroGenerico2.NomeFiltro = "CodiceDitta";
            clsFiltroGenerico2.Tipo = Tipo.GetTipoGenericByLettera("A");
            clsFiltroGenerico2.Operatore = "=";
            clsFiltroGenerico2.Valore = codDittaBusFile;
            list.Add(clsFiltroGenerico2);
            ClsFiltroGenerico clsFiltroGenerico3 = new ClsFiltroGenerico();
            clsFiltroGenerico3.NomeFiltro = "Ultima Revisione";
            clsFiltroGenerico3.Tipo = Tipo.GetTipoGenericByLettera("A");
            clsFiltroGenerico3.Operatore = "=";
            clsFiltroGenerico3.Valore = "S";
            list.Add(clsFiltroGenerico3);
            List<int> listaDocumenti = ClsDocumento.GetListaDocumenti(CodCategoria, list);
            bool result;
            // Returns false when no id matches or the list is null, with MsgError left empty, so
            // callers cannot tell "no match" from other outcomes by the message alone.
            if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                ClsDocumento documentoById = ClsDocumento.GetDocumentoById(CodCategoria, listaDocumenti[0]);
                MemoryStream memoryStream = (MemoryStream)documentoById.StreamFile;
                bytesFileStream = new byte[memoryStream.Length];
                bytesFileStream = memoryStream.ToArray();
                nomeFile = documentoById.PathCompletoFile;
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Returns the Login of every user returned by ClsUtenti.GetUtenti. lstUtentiRet is never
        /// null: it stays empty when preparation fails, when GetUtenti fails or when it returns a
        /// null list.
        /// </summary>
        public bool SDK_Gestione_GetElencoUtenti(string utente, string codDitta, out List<string> lstUtentiRet, out string Errore)
        {
            Errore = "";
            lstUtentiRet = new List<string>();
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    List<ClsUtenti> list = new List<ClsUtenti>();
                    bool flag = !ClsUtenti.GetUtenti(out list);
                    if (flag)
                    {
                        Errore = "Attenzione non è stato possibile restituire l'elenco degli utenti.";
                        result = false;
                    }
                    else
                    {
                        // A null list from a successful GetUtenti is treated as zero users and
                        // still returns true.
                        bool flag2 = list != null;
                        if (flag2)
                        {
                            foreach (ClsUtenti clsUtenti in list)
                            {
                                lstUtentiRet.Add(clsUtenti.Login);
                            }
                        }
                        result = true;
                    }
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco degli utenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Lists, for article ar_codart, each category with its document count from
        /// ClsFiltro.GetCategorieWithCountDoc. lCategorieAssociate is replaced only after
        /// preparation succeeds, so on failure the caller's list is left untouched.
        /// </summary>
        public bool SDK_Gestione_GetCategorieWithCountDoc(string utente, string codDitta, string ar_codart, ref List<Categorie> lCategorieAssociate, out string Errore)
        {
            Errore = "";
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    lCategorieAssociate = new List<Categorie>();
                    foreach (Categoria categoria in ClsFiltro.GetCategorieWithCountDoc(ar_codart))
                    {
                        // Each Categoria is copied field by field into the Categorie shape
                        // returned to callers: id, description and document count.
                        Categorie item = new Categorie
                        {
                            CodiceCategoria = categoria.idCategoria,
                            DescCategoria = categoria.DescrizioneCategoria,
                            numRecord = categoria.numDocInCat
                        };
                        lCategorieAssociate.Add(item);
                    }
                    result = true;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Same as the category count method, but ClsFiltro is also given the business azienda and
        /// ditta codes and the bEsteso flag. On an exception the caller's list may already have
        /// been replaced and partly filled.
        /// </summary>
        public bool SDK_Gestione_GetElencoCategorieByCodArtInFascicolo(string utente, string codDitta, string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, bool bEsteso, ref List<Categorie> lCategorieAssociate, out string Errore)
        {
            Errore = "";
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    lCategorieAssociate = new List<Categorie>();
                    foreach (Categoria categoria in ClsFiltro.GetListaCategorieWithCountDoc(CodiceAziendaBusiness, codiceDittaBusiness, ar_codart, bEsteso))
                    {
                        Categorie item = new Categorie
                        {
                            CodiceCategoria = categoria.idCategoria,
                            DescCategoria = categoria.DescrizioneCategoria,
                            numRecord = categoria.numDocInCat
                        };
                        lCategorieAssociate.Add(item);
                    }
                    result = true;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Looks up the fascicolo for an article by passing one principal ClsInfoSalvataggio,
        /// holding the business azienda, ditta and article code, to
        /// CheckFascicoloAutomaticoAssociato. fas is always created, but it is loaded with
        /// ValorizzaClsFascicoloByCodice only on success. CodFascicolo is whatever the check set,
        /// -1 before the call.
        /// </summary>
        private bool GetFascicoloByArticolo(string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, ref string Errore, out int CodFascicolo, out ClsFascicolo fas)
        {
            fas = new ClsFascicolo(this);
            ClsInfoSalvataggio item = new ClsInfoSalvataggio
            {
                bPrincipale = true,
                ListCampiValore = new Dictionary<string, string>()
            };
            item.ListCampiValore.Add("AziendaBusiness", CodiceAziendaBusiness);
            item.ListCampiValore.Add("codditt", codiceDittaBusiness);
            item.ListCampiValore.Add("ar_codart", ar_codart);
            ClsInfoBus clsInfoBus = new ClsInfoBus();
            clsInfoBus.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
            clsInfoBus.ListaInfoSalvataggio.Add(item);
            bool flag = false;
            CodFascicolo = -1;
            string text = string.Empty;
            bool result;
            if (!clsInfoBus.CheckFascicoloAutomaticoAssociato(out CodFascicolo, out text, out flag, out Errore))
            {
                // When the check itself fails, its own error is kept and the not-found text is
                // appended on a new line.
                Errore = Errore + Environment.NewLine + " Nessun fascicolo trovato.";
                result = false;
            }
            else
            {
                // When the check succeeds but its third out value is true, the result is not
                // found, and Errore is overwritten rather than appended.
                if (flag)
                {
                    Errore = " Nessun fascicolo trovato.";
                    result = false;
                }
                else
                {
                    fas.ValorizzaClsFascicoloByCodice(CodFascicolo);
                    result = true;
                }
            }
            return result;
        }

        /// <summary>
        /// Returns a Categorie holding the given id and the name from
        /// ClsCategoria.TrovaNomeCategoria. There is no existence check, so an unknown id still
        /// returns true with whatever description that call yields.
        /// </summary>
        public bool SDK_Gestione_GetCategoriaByCodice(string utente, string codDitta, int idCategoria, out Categorie catTrovata, out string Errore)
        {
            Errore = "";
            catTrovata = new Categorie();
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    catTrovata.DescCategoria = ClsCategoria.TrovaNomeCategoria(idCategoria);
                    catTrovata.CodiceCategoria = idCategoria;
                    result = true;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Returns, as a DataTable, the documents of category idCategoria that are linked to
        /// article ar_codart for the given business azienda and ditta. bEstesa is passed to
        /// ClsFiltro. Each document is reloaded by id, and one that cannot be loaded is skipped.
        /// </summary>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, string CodiceAziendaBusiness, string codiceDittaBusiness, int idCategoria, bool bEstesa, out DataTable dtRet, out string Errore)
        {
            Errore = "";
            dtRet = new DataTable();
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    List<Documento> listaDocumentiByCategoriaByCodArticolo = ClsFiltro.GetListaDocumentiByCategoriaByCodArticolo(CodiceAziendaBusiness, codiceDittaBusiness, ar_codart, idCategoria, bEstesa);
                    List<ClsDocumento> list2 = new List<ClsDocumento>();
                    foreach (Documento documento in listaDocumentiByCategoriaByCodArticolo)
                    {
                        ClsDocumento documentoById = ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);
                        bool flag = documentoById == null;
                        if (!flag)
                        {
                            bool flag2 = false;
                            // Only documents with a permission level greater than zero are kept,
                            // so zero and negative values both exclude a document.
                            bool flag3 = ClsDocumento.GetPermessoDocumento(documento.idCategoria, documentoById, ref flag2) > 0;
                            if (flag3)
                            {
                                list2.Add(documentoById);
                            }
                        }
                    }
                    // The result is ConvertToDataTable's own outcome, which fills dtRet and may
                    // set Errore.
                    result = ClsDocumento.ConvertToDataTable(list2, ref dtRet, ref Errore);
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Shorthand that searches with bPrincipale set to true.
        /// </summary>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, int idCategoria, out DataTable dtRet, out string Errore)
        {
            return this.SDK_Gestione_GetDocsByArticoloCat(utente, codDitta, ar_codart, idCategoria, true, out dtRet, out Errore);
        }

        /// <summary>
        /// Like the business-code variant, but the azienda and ditta are read from ClsFramework
        /// after preparation, and ClsFiltro is asked for documents not tied to a fascicolo.
        /// bPrincipale is passed through to that query.
        /// </summary>
        public bool SDK_Gestione_GetDocsByArticoloCat(string utente, string codDitta, string ar_codart, int idCategoria, bool bPrincipale, out DataTable dtRet, out string Errore)
        {
            Errore = "";
            dtRet = new DataTable();
            bool result;
            try
            {
                if (!this.InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    result = false;
                }
                else
                {
                    string aziendaBusiness = ClsFramework.AziendaBusiness;
                    string dittaBusiness = ClsFramework.DittaBusiness;
                    List<Documento> list2 = ClsFiltro.GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(aziendaBusiness, dittaBusiness, ar_codart, idCategoria, bPrincipale);
                    List<ClsDocumento> list3 = new List<ClsDocumento>();
                    foreach (Documento documento in list2)
                    {
                        ClsDocumento documentoById = ClsDocumento.GetDocumentoById(documento.idCategoria, documento.idDocumento, false);
                        bool flag = documentoById == null;
                        if (!flag)
                        {
                            bool flag2 = false;
                            // Here any non-zero permission keeps the document, so a negative value
                            // passes, unlike the > 0 test in the other overload.
                            bool flag3 = ClsDocumento.GetPermessoDocumento(documento.idCategoria, documentoById, ref flag2) != 0;
                            if (flag3)
                            {
                                list3.Add(documentoById);
                            }
                        }
                    }
                    result = ClsDocumento.ConvertToDataTable(list3, ref dtRet, ref Errore);
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                result = false;
            }
            return result;
        }
    }
}
