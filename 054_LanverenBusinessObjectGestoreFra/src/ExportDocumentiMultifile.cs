/*
 * Exports documents of one category to a folder, driven by settings read from an XML file.
 * ExporDocumentiBatch loads the settings and runs Export. Export first has ControlliFormali
 * validate them and look up the category attribute and base-table field they name. It then builds
 * a list of filters, queries the category records and downloads each matching document, renaming
 * it on a name clash. After a successful run the batch entry point writes today's date back into
 * the same XML file, so the next run's date filter only picks up documents modified after it.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using System;
using System.Collections.Generic;
using System.IO;
using System.Data;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public static class ExportDocumentiMultifile
    {
        /// <summary>
        /// Returns true whenever no exception escapes, even when Export reports failure. Every
        /// outcome, success included, goes out as a ClsException message of type ERRORE, which is
        /// the only place the caller sees the result.
        /// </summary>
        public static bool ExporDocumentiBatch(string pathFile)
        {
            try
            {
                // Sets a static message mode, so it also affects messages raised later by other
                // code in the process.
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Tray;
                ExporDocumenti impostazioni = (ExporDocumenti)ClsUtilityXml.DeSerializeFromFile(pathFile, typeof(ExporDocumenti));
                string log = "";
                if (!Export(impostazioni, out log))
                {
                    ClsException.GestException("Elaborazione terminata in errore." + Environment.NewLine + log, enumErrorType.ERRORE, "ExporDocumentiBatch");
                }
                else
                {
                    // Re-reads the file instead of reusing the instance, because Export rewrites
                    // tabellaBase.valori in place with quoted SQL fragments; saving that instance
                    // would store those fragments back into the settings.
                    impostazioni = (ExporDocumenti)ClsUtilityXml.DeSerializeFromFile(pathFile, typeof(ExporDocumenti));
                    // Uses the current culture's short date format. ControlliFormali later reads
                    // it back with DateTime.TryParse under the same culture, and it becomes the
                    // "DataUltimaModifica >" filter on the next run.
                    impostazioni.data = DateTime.Now.ToShortDateString();
                    if (!ClsUtilityXml.SerializeToFile(pathFile, impostazioni, typeof(ExporDocumenti), ref log))
                    {
                        ClsException.GestException("Elaborazione terminata in errore, file correttamente copiati data file xml non aggiornata.", enumErrorType.ERRORE, "ExporDocumentiBatch");
                    }
                    else
                    {
                        ClsException.GestException("Elaborazione terminata.", enumErrorType.ERRORE, "ExporDocumentiBatch");
                    }

                }
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException("Elaborazione terminata in errore. Err: " + ex.ToString(), enumErrorType.ERRORE, "ExporDocumentiBatch");
                return false;
            }
        }

        /// <summary>
        /// Log collects messages across all steps. Returns false on a validation failure, on an
        /// empty base-table result, on a missing key column or on an exception. Returns true
        /// otherwise, even when no document matches or some downloads fail; those cases only add
        /// lines to Log.
        /// </summary>
        public static bool Export(ExporDocumenti impostazioni, out string Log)
        {
            Log = "";
            try
            {
                DateTime dtFiltro = new DateTime();
                TestaCategoria Categoria = new TestaCategoria("");
                CorpoCategoria CorpoCategoriaAttributo = null;
                CorpoTabellaBase CampoTabellaBase = null;
                if (!ControlliFormali(impostazioni, ref Log, ref dtFiltro, ref Categoria, ref CorpoCategoriaAttributo, ref CampoTabellaBase))
                {
                    return false;
                }
                // impostazione della ricerca
                List<ClsFiltroGenerico> ListFiltri = new List<ClsFiltroGenerico>();

                // The category attribute filter is added only when ControlliFormali found the
                // attribute. With "=" the values become an IN list, for example {"A","B"} becomes
                // " IN " with "A,B". Any other operator takes the single value that
                // ControlliFormali allows.
                if (CorpoCategoriaAttributo != null && impostazioni.categoria.valori != null)
                {
                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                    filtro.NomeFiltro = CorpoCategoriaAttributo.Nome;
                    if (impostazioni.categoria.TipoFiltro == "=")
                    {
                        filtro.Operatore = " IN ";
                    }
                    else
                    {
                        filtro.Operatore = impostazioni.categoria.TipoFiltro;
                    }
                    filtro.Tipo = Tipo.GetTipoGenericByLettera(CorpoCategoriaAttributo.Tipo);
                    filtro.Valore = String.Join(",", impostazioni.categoria.valori) ?? "";
                    ListFiltri.Add(filtro);
                }



                // campi collegati alla tabella di base
                string keyTab = "";
                // Name of the category result column that holds the base-table key, built as the
                // base table description, "_" and the key field name. For example, description X
                // and key K give "X_K". It stays empty when no base table code is set, which
                // disables the file-name suffix further down.
                string KeyXmlFieldName = "";
                ClsTabellaBase tab = new ClsTabellaBase(null);
                if (impostazioni.tabellaBase.codice > 0)
                {

                    tab.ValorizzaClasseTabellaByCodice(impostazioni.tabellaBase.codice);
                    keyTab = tab.GetNomeCampKeyPrincipale();

                    KeyXmlFieldName = "" + tab.TestataTB.Descrizione +"_"+keyTab ;
                }
                string idAssociazione  = "";

                // This filter is not applied to the category query directly. It selects base-table
                // rows whose keys then limit the category records through the association filter
                // below.
                if (CampoTabellaBase != null && impostazioni.tabellaBase.valori != null)
                {
                    List<ClsFiltroGenerico> ListFiltriTab = new List<ClsFiltroGenerico>();
                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                    filtro.NomeFiltro = CampoTabellaBase.Nome;
                    string apici = "";
                    if (impostazioni.tabellaBase.TipoFiltro == "=")
                    {
                        filtro.Operatore = " IN ";
                        apici = "'";
                    }
                    else
                    {
                        filtro.Operatore = impostazioni.tabellaBase.TipoFiltro;
                    }
                    filtro.Tipo = Tipo.GetTipoGenericByLettera(CampoTabellaBase.Tipo);
                    for (int i = 0; i < impostazioni.tabellaBase.valori.Length; i++)
                    {
                        // Values are rewritten in place as SQL fragments. For type A, embedded
                        // quotes are doubled, and with "=" the value is also wrapped in quotes, so
                        // O'Hara becomes " 'O''Hara' ". Type D values are wrapped in
                        // CONVERT(DATETIME, ..., 102). Other types pass through unchanged.
                        if (CampoTabellaBase.Tipo == "A")
                        {
                            impostazioni.tabellaBase.valori[i] = " " + apici + (impostazioni.tabellaBase.valori[i] ?? "").Replace("'", "''") + apici + " ";
                        }
                        else if (CampoTabellaBase.Tipo == "D")
                        {
                            impostazioni.tabellaBase.valori[i] = " CONVERT(DATETIME, " + apici + impostazioni.tabellaBase.valori[i] + apici + ", 102) ";
                        }
                    }
                    if (impostazioni.tabellaBase.TipoFiltro == "=")
                    {
                        // With "=" this gives a parenthesised list such as "( 'a' , 'b' )";
                        // otherwise the single value is used on its own, trimmed.
                        filtro.Valore = "(" + String.Join(" , ", impostazioni.tabellaBase.valori) + ")";
                    }
                    else
                    {
                        filtro.Valore = String.Join("", impostazioni.tabellaBase.valori).Trim();
                    }
                    // An IN list with nothing between the parentheses is left out, so the base
                    // table is then queried without this field filter.
                    if (filtro.Valore.Replace(" ", "") != "()")
                    {
                        ListFiltriTab.Add(filtro);
                    }


                    DataTable dtTabBase = tab.GetTabellaBase(false, ListFiltriTab, " AND ");
                    idAssociazione = tab.TestataTB.IdentificativoAssociazioneMultipla;

                    // Stops the whole export when the base-table side has no rows or lacks its key
                    // column, since no association filter could be built.
                    if (dtTabBase == null || dtTabBase.Rows.Count == 0)
                    {
                        Log += "Attenzione Nessun record delle tabella di base soddisfa il filtro." + Environment.NewLine;
                        return false;
                    }
                    if (!dtTabBase.Columns.Contains(keyTab))
                    {
                        Log += "Attenzione nessun campo chiave trovato nella tabella base." + Environment.NewLine;
                        return false;
                    }
                    ClsFiltroGenerico filtroTabBase = new ClsFiltroGenerico();
                    filtroTabBase.NomeFiltro = "MultiFile_Associazione.ValoreKeyTabBase";
                    filtroTabBase.Operatore = " IN ";
                    filtroTabBase.Tipo = Tipo.GetTipoGenericByLettera("A");
                    filtroTabBase.CodTabBase = impostazioni.tabellaBase.codice;
                    filtroTabBase.CodCategoria = impostazioni.categoria.codice;
                    // Reads the key column as string, so a key column of another type throws here
                    // and Export returns false through the catch. For example, keys "1" and "2"
                    // give the value "1,2".
                    string[] arrkey =  dtTabBase.AsEnumerable().Select(r => r.Field<string>(keyTab)).ToArray();
                    filtroTabBase.Valore = String.Join(",", arrkey) ?? "";
                    ListFiltri.Add(filtroTabBase);
                }
                // Carries only the category and base-table codes, with no operator or value; it is
                // added whenever a base table code is set, even without a field filter.
                if (impostazioni.tabellaBase != null && impostazioni.tabellaBase.codice > 0)
                {
                    ClsFiltroGenerico filtroVisualizzazione = new ClsFiltroGenerico();
                    filtroVisualizzazione.NomeFiltro = "MultiFile_Associazione.Visualizzazione";
                    filtroVisualizzazione.CodCategoria = impostazioni.categoria.codice;
                    filtroVisualizzazione.CodTabBase = impostazioni.tabellaBase.codice;
                    ListFiltri.Add(filtroVisualizzazione);
                }


                // Always restricts the results to rows marked "S" for the last revision and to the
                // current ClsFramework company code.
                ClsFiltroGenerico filtroDitta = new ClsFiltroGenerico();
                filtroDitta.NomeFiltro = "Ultima Revisione";
                filtroDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroDitta.Operatore = "=";
                filtroDitta.Valore = "S";
                ListFiltri.Add(filtroDitta);

                ClsFiltroGenerico fildit = new ClsFiltroGenerico();
                fildit.NomeFiltro = "CodiceDitta";
                fildit.Tipo = Tipo.GetTipoGenericByLettera("A");
                fildit.Operatore = "=";
                fildit.Valore = ClsFramework.CodiceDitta;
                ListFiltri.Add(fildit);

                // Only null skips this filter; an empty date string still adds it, with an empty
                // value.
                if (impostazioni.data != null)
                {
                    ClsFiltroGenerico filtroData = new ClsFiltroGenerico();
                    filtroData.NomeFiltro = "DataUltimaModifica";
                    filtroData.Tipo = Tipo.GetTipoGenericByLettera("D");
                    filtroData.Operatore = ">";
                    filtroData.Valore = impostazioni.data;
                    ListFiltri.Add(filtroData);
                }


                ClsCategoria c = new ClsCategoria(null);
                c.ValorizzaClasseCategoriaByCodice(impostazioni.categoria.codice);
                DataTable dt = c.GetRecordCategoria(false, 0, ListFiltri, " AND ", null, "");
                if (dt != null && dt.Rows.Count > 0)
                {
                    foreach (DataRow r in dt.Rows)
                    {
                        // Rows whose IdCampo does not parse or is not positive are skipped without
                        // a log line.
                        int id = 0;
                        int.TryParse(r["IdCampo"].ToString(), out id);
                        if (id > 0)
                        {
                            ClsDocumento doc = ClsDocumento.GetDocumentoById(impostazioni.categoria.codice, id, false);


                            string pathFile = impostazioni.path;
                            string FullPathFile = "";


                            string nomeFile = Path.GetFileName(doc.getNomeFile(false));

                            // The key suffix is applied only when the column exists and its value
                            // is not "-". Any occurrence of the association identifier is removed
                            // from the name first. For example, name "doc" with key "42" becomes
                            // "doc_42", and then "doc_42.pdf" once the extension is added.
                            if (!String.IsNullOrEmpty(KeyXmlFieldName) && dt.Columns.Contains(KeyXmlFieldName) && r[KeyXmlFieldName].ToString() != "-")
                            {

                                if (!String.IsNullOrEmpty(idAssociazione))
                                {
                                    nomeFile = nomeFile.Replace(idAssociazione, "");
                                }
                                if (r[KeyXmlFieldName].ToString() != String.Empty)
                                {
                                    nomeFile = nomeFile + "_" + r[KeyXmlFieldName].ToString();
                                }
                            }
                            nomeFile += Path.GetExtension(doc.PathCompletoFile);
                            FullPathFile = pathFile + "\\" + nomeFile;
                            // On a clash, counts the files in the target folder that match the
                            // name plus "*" plus the extension, and appends that count in
                            // parentheses. If doc_42.pdf and doc_42(1).pdf exist, the pattern
                            // matches 2, so the new file is doc_42(2).pdf.
                            if (ClsGestoreFiles.EsistenzaFile(FullPathFile, false))
                            {

                                string sWildCardName = Path.GetFileNameWithoutExtension(FullPathFile) + "*" + ClsGestoreFiles.FileInfoExtension(FullPathFile, false);

                                DirectoryInfo dir_FilePIANO = new DirectoryInfo(ClsGestoreFiles.FileInfoDirectoryFullName(FullPathFile, false));
                                string Ver = "(" + dir_FilePIANO.GetFiles(sWildCardName).Count().ToString() + ")";

                                FullPathFile = Path.Combine(ClsGestoreFiles.FileInfoDirectoryFullName(FullPathFile, false), Path.GetFileNameWithoutExtension(FullPathFile) + Ver + Path.GetExtension(FullPathFile));
                            }
                            // A failed download is logged by document id, and the loop continues
                            // with the next row.
                            if (!doc.DowloadFile(FullPathFile, false))
                            {
                                Log += "Attenzione documento non scaricato. Id:'" + doc.IdDocumento.Value.ToString() + "'" + Environment.NewLine;
                            }
                        }
                    }
                }
                else
                {
                    Log += "Nessun documento trovato per la ricerca impostata." + Environment.NewLine;
                }
                return true;
            }
            catch (Exception ex)
            {
                Log += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks in three stages, and each stage appends all of its messages before returning
        /// false. The first stage checks the date, the path and the category. The second looks up
        /// the attribute and the base-table field and checks how many values each has. The third
        /// checks the type of every value. The ref outputs hand the lookups to Export, which builds
        /// the attribute and field filters only when they are not null.
        /// </summary>
        private static bool ControlliFormali(ExporDocumenti impostazioni, ref string Log, ref DateTime dtFiltro, ref TestaCategoria Categoria, ref CorpoCategoria CorpoCategoriaAttributo, ref CorpoTabellaBase CampoTabellaBase)
        {
            bool retVal = true;
            // An empty date is accepted and skips parsing; only a non-empty string that fails to
            // parse is rejected.
            if (!String.IsNullOrEmpty(impostazioni.data) && !DateTime.TryParse(impostazioni.data, out dtFiltro))
            {
                Log += "Data ultima esportazione non valorizzata correttamente." + Environment.NewLine;
                retVal = false;
            }
            if (String.IsNullOrEmpty(impostazioni.path))
            {
                Log += "Path non valorizzato." + Environment.NewLine;
                retVal = false;
            }
            else if (!ClsGestoreFiles.EsistenzaCartella(impostazioni.path, false))
            {
                Log += "Path non valorizzato correttamente, percorso non valido." + Environment.NewLine;
                retVal = false;
            }

            if (impostazioni.categoria.codice == 0)
            {
                Log += "Codice Categoria non valorizzata." + Environment.NewLine;
                retVal = false;
            }
            else
            {
                Categoria = TestaCategoria.GetByPk(impostazioni.categoria.codice);
                if (Categoria == null)
                {
                    Log += "Codice Categoria non valorizzata correttamente." + Environment.NewLine;
                    retVal = false;
                }
            }

            // Returns early so the attribute and field lookups below run only with a valid
            // category.
            if (!retVal)
            {
                return false;
            }

            if (impostazioni.categoria.numAttributo > 0)
            {
                CorpoCategoriaAttributo = CorpoCategoria.GetByPk(impostazioni.categoria.codice, impostazioni.categoria.numAttributo);
                if (CorpoCategoriaAttributo == null)
                {
                    Log += "Attributo Categoria non valorizzata correttamente." + Environment.NewLine;
                    retVal = false;
                }
                else
                {
                    if (impostazioni.categoria.valori == null || String.Join("", impostazioni.categoria.valori) == String.Empty)
                    {
                        Log += "Attributo Categoria non valorizzata correttamente. Filtri non inseriti per l'attributo." + Environment.NewLine;
                        retVal = false;
                    }
                    // Only "=" turns into an IN list; any other operator compares against one
                    // value, so more than one is rejected.
                    if (impostazioni.categoria.TipoFiltro != "=" && impostazioni.categoria.valori.Count() > 1)
                    {
                        Log += "Attributo Categoria il filtro selezionate permette di inserire un solo valore di filtro." + Environment.NewLine;
                        retVal = false;
                    }
                }

            }
            // The field is looked up by the base table code plus the field number, so a wrong
            // table code shows up here as a missing field.
            if (impostazioni.tabellaBase.numCampo > 0)
            {
                CampoTabellaBase = CorpoTabellaBase.GetByPK(impostazioni.tabellaBase.codice, impostazioni.tabellaBase.numCampo);
                if (CampoTabellaBase == null)
                {
                    Log += "Campo tabella base non valorizzata correttamente." + Environment.NewLine;
                    retVal = false;
                }
                else
                {
                    if (impostazioni.tabellaBase.valori == null || String.Join("", impostazioni.tabellaBase.valori) == String.Empty)
                    {
                        Log += "Attributo Tabella di base non valorizzata correttamente. Filtri non inseriti per il campo selezionato." + Environment.NewLine;
                        retVal = false;
                    }
                    if (impostazioni.tabellaBase.TipoFiltro != "=" && impostazioni.tabellaBase.valori.Count() > 1)
                    {
                        Log += "Campo tabella di base  il filtro selezionato permette di inserire un solo valore di filtro." + Environment.NewLine;
                        retVal = false;
                    }
                }

            }

            if (!retVal)
            {
                return false;
            }
            // Checked only after both lookups succeed, because the type letter comes from the
            // attribute or field found above.
            if (CorpoCategoriaAttributo != null && impostazioni.categoria.valori != null)
            {
                foreach (string valore in impostazioni.categoria.valori)
                {
                    if (!validaTipo(valore, CorpoCategoriaAttributo.Tipo))
                    {
                        Log += "Filtro non corretto per il tipo di attributo scelto. Valore errato: '" + valore + "'" + Environment.NewLine;
                        retVal = false;
                    }
                }
            }
            if (CampoTabellaBase != null && impostazioni.tabellaBase.valori != null)
            {

                foreach (string valore in impostazioni.tabellaBase.valori)
                {
                    if (!validaTipo(valore, CampoTabellaBase.Tipo))
                    {
                        Log += "Filtro non corretto per il tipo di campo scelto. Valore errato: '" + valore + "'" + Environment.NewLine;
                        retVal = false;
                    }
                }
            }
            if (!retVal)
            {
                return false;
            }

            return true;



        }



        /// <summary>
        /// Type letter A accepts any value, N needs an int, V needs a decimal and D needs a date,
        /// with the last two parsed under the current culture. Any other type letter fails, so
        /// values for such an attribute or field never pass validation.
        /// </summary>
        private static bool validaTipo(string Valore, string tipo)
        {
            switch (tipo)
            {
                case "A":
                    return true;
                case "N":
                    int numero = 0;
                    return int.TryParse(Valore, out numero);
                case "V":
                    decimal numeroDec = new decimal();
                    return decimal.TryParse(Valore, out numeroDec);
                case "D":
                    DateTime dtData = new DateTime();
                    return DateTime.TryParse(Valore, out dtData);

            }
            return false;
        }

    }
}
