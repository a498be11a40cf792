/*
 * Drives Excel through COM interop to build and read back import templates for base tables.
 * GeneraModello, reached through CreazioneModelloExcel and CreaModelloExcel, writes a sheet named
 * "BusinessFile_Modello_Import": the table description goes in B1, key, unique and mandatory
 * markers go in row 3, and field names go in row 4. Importazione opens such a workbook, reads the
 * table key from B1, and checks the table, the user's permission and the header count against the
 * table definition. It then inserts one record per sheet row, starting at row 5. Both paths call
 * ControlliPreliminari for file checks and finish by quitting Excel through the Esci/Scarica
 * helpers. The file-dialog helpers at the end let a user pick a workbook.
 */
using System;
using System.Drawing;
using System.Windows;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Microsoft.Office.Interop;



using System.IO;
using System.Collections.Generic;
using System.Reflection;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

using Image = System.Drawing.Image;
using Telerik.WinControls.Primitives;

using Telerik.WinControls.UI.Localization;

using Telerik.WinControls;
using Telerik.WinControls.UI.Docking;



using Telerik.WinControls.Layouts;

using Telerik.WinControls.Data;


namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Every member shown is static, so the class serves as a holder of helpers. It has no
    /// per-instance state, and callers pass the Excel application, workbook, sheet and range
    /// objects into each call.
    /// </summary>
    public class ClsUtilityInterfaccia : Lanveren.BusinessObject.GestoreFramework.Cls_Base
    {
        const string NomeClasse = "ClsUtilityInterfaccia";

        /// <summary>
        /// Static and shared by all callers: Importazione passes it to the ClsTabellaBase
        /// constructor. It must therefore be set before an import, and concurrent imports would see
        /// whichever value was set last.
        /// </summary>
        public static Object senderStatico;
        #region Bottoni e menu di esportazione su excel


        #region Gestione pulsante uscita da excel e successiva esportazione file
        /// <summary>
        /// Quits Excel through EsciEScaricaExcel first and only then passes the path to
        /// ClsFramework.ApriCartellaConProgrammaPredefinito with true. The Excel instance driven
        /// here is therefore shut down before the file is handed on.
        /// </summary>
        public static void EsciScaricaExcelEApriFile(string pathModelloExcel,
                                                     Microsoft.Office.Interop.Excel.Application objExcel,
                                                     Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                                     Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                                     Microsoft.Office.Interop.Excel.Range objRange)
        {
            EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
            ClsFramework.ApriCartellaConProgrammaPredefinito(pathModelloExcel, true);
            // Resets the wait cursor that Importazione turns on at its start, because this helper
            // is one of the places where an import ends.
            Cursor.Current = Cursors.Default;
        }
        #endregion

        #region Gestione pulsante uscita da excel e scaricamento variabili Excel
        /// <summary>
        /// Quits the Excel application and then calls ScaricaOggettiExcel. Unlike ScaricaExcel, it
        /// does not test objExcel, so the caller must pass a live Application.
        /// </summary>
        public static void EsciEScaricaExcel(Microsoft.Office.Interop.Excel.Application objExcel,
                                             Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                             Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                             Microsoft.Office.Interop.Excel.Range objRange)
        {
            // A null objExcel throws here. Callers that may hold no Application use ScaricaExcel,
            // which checks for null first.
            objExcel.Quit();
            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
            Cursor.Current = Cursors.Default;
        }

        #endregion

        #region Importazione su tabella di base
        /// <summary>
        /// Importazione su tabella di base
        /// </summary>
        /// <param name="pathFileExcel"></param>
        /// <param name="login"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="titoloMsgBox"></param>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        /// <param name="bOverwriteDati"></param>
        /// <param name="bVisMsgConferma"></param>
        /// <returns></returns>
        public static bool Importazione(string pathFileExcel,
                                        string login,
                                        string codiceDitta,
                                        string titoloMsgBox,
                                        Microsoft.Office.Interop.Excel.Application objExcel,
                                        Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                        Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                        Microsoft.Office.Interop.Excel.Range objRange,
                                        Boolean bOverwriteDati,
                                        Boolean bVisMsgConferma)
        {
            // In this method true means that errors were met, not that the method succeeded. At
            // the end it chooses between the "completed with errors" message and the "data
            // imported" message, while the return value is decided separately.
            Boolean blnResult = false;
            // Governs the row loop: each sheet row sets it again, and the loop ends after the
            // first row that yields no non-empty value.
            Boolean blnContinua = true;
            // Holds the table key read from cell B1, which is the cell GeneraModello fills with
            // the table description.
            String strTabKey = string.Empty;
            List<object> listOggettiExcel = new List<object>();
            // Sheet row currently being imported. It starts at row 5 and grows by one after each
            // pass of the row loop.
            Int32 iRiga;
            // Sheet column of the next visible field to read. It moves right once per visible
            // field and goes back to the starting column for each new row.
            Int32 iColonna;
            // Column where every data row starts. It is read from the Range object of column A, so
            // it is 1.
            Int32 iColonnaPartenzaInserimentoRiga;

            // Built from the irreversibility warning, used only when overwriting, followed by the
            // import confirmation text that carries the upper-cased table key.
            String strMsg = string.Empty;

            // File extension taken from the path, compared below against exactly ".xls" and
            // ".xlsx".
            String strExt = string.Empty;
            // The table-base object is built with the shared senderStatico. It is filled further
            // on by ValorizzaClasseTabellaByCodice once the table header is found by name.
            Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(senderStatico);
            // Header record of the target table, looked up by the key read from B1. It may come
            // back null.
            Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase testataTabBase;
            // Field definitions excluding the autoincrement one. Their order decides which sheet
            // column feeds which field.
            Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase_Collection corpoTabBase_Collection;
            // Definition of the autoincrement field. Its value is generated, not read from the
            // sheet, and the row loop treats null as "no such field".
            Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase corpoTabellaBaseAutoinc;

            // Index into corpoTabBase_Collection for the field being filled in the current row.
            int iContatoreLetture = 0;

            try
            {
                // Wait cursor for the whole import. The early returns and the catch block below
                // set it back to the default.
                Cursor.Current = Cursors.WaitCursor;
                #region Verifiche preliminari
                // An empty path reports a request for the Excel file and stops. A null path would
                // throw instead and be handled by the outer catch.
                if (pathFileExcel.Equals(string.Empty))
                {
                    Cursor.Current = Cursors.Default;
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.io_essereConoscereIlFileExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                    return false;
                }

                // verifico se l'excel da importare è presente
                if (!ClsGestoreFiles.EsistenzaFile(pathFileExcel))
                {
                    // The file must exist on disk before Excel is asked to open it. Otherwise the
                    // missing path is reported as the error detail.
                    Cursor.Current = Cursors.Default;
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRORE_FILENONTROVATO, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, pathFileExcel);
                    return false;
                }

                // verifico se l'excel da importare deve essere di tipo xls oppure xlsx
                if (System.IO.Path.GetExtension(pathFileExcel).Equals(string.Empty))
                {
                    // A path with no extension at all ends the import with false and no message,
                    // unlike the other checks in this block.
                    Cursor.Current = Cursors.Default;
                    return false;
                }

                // The comparison below is case-sensitive, so "Dati.XLSX" gives ".XLSX" and is
                // rejected, while "Dati.xlsx" passes.
                strExt = System.IO.Path.GetExtension(pathFileExcel);

                if (!strExt.Equals(".xls") && !strExt.Equals(".xlsx"))
                {
                    Cursor.Current = Cursors.Default;
                    // Wrong extensions are reported as information, not as errors, with the path
                    // as detail, and the import returns false.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.nonERRORE_ESTENSIONE_FILE_AMMESSA_MA_RINOMINATO, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, pathFileExcel);
                    return false;
                }
                #endregion

                #region Apertura File Excel
                // Opens the workbook in the Application passed in by the caller; Importazione does
                // not create one. Type.Missing leaves every optional Open argument at Excel's
                // default.
                objWoorkbook = objExcel.Workbooks.Open(pathFileExcel, Type.Missing, Type.Missing,
                                         Type.Missing, Type.Missing, Type.Missing,
                                         Type.Missing, Type.Missing, Type.Missing,
                                         Type.Missing, Type.Missing, Type.Missing,
                                         Type.Missing, Type.Missing, Type.Missing);
                #endregion

                #region Verifica su File Excel di importazione
                // ********************************************************************
                // verifica struttura foglio di excel
                // 
                // Verifico che il foglio di excel chiamato 'BusinessFile_Modello_Import
                // sia presente all'interno del file
                // ********************************************************************
                try
                {
                    // Set when any sheet in the workbook has exactly the template name. The ==
                    // comparison is case-sensitive.
                    Boolean bFoglioDiLavoro = false;

                    // Walks every sheet without stopping at the first match, so the flag only
                    // records whether the name occurs at least once.
                    foreach (Microsoft.Office.Interop.Excel.Worksheet foglioDiLavoro in objWoorkbook.Worksheets)
                    {
                        if (foglioDiLavoro.Name == "BusinessFile_Modello_Import")
                        {
                            bFoglioDiLavoro = true;
                        }
                    }

                    // When no sheet has the template name, the missing sheet is reported, Excel is
                    // quit, and blnResult marks the run as having errors.
                    if (!bFoglioDiLavoro)
                    {
                        Cursor.Current = Cursors.Default;
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInExcelWorksheetNotFound, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "BusinessFile_Modello_Import");
                        ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                        blnResult = true;
                    }
                    // Looks the sheet up by name through the Application's Worksheets. A name that
                    // is not found raises an exception, which the catch just below handles.
                    objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objExcel.Worksheets["BusinessFile_Modello_Import"];
                }
                catch
                {
                    // Any failure while searching the sheets gives the same "worksheet not found"
                    // report, Excel is quit, and blnResult marks the run as having errors.
                    Cursor.Current = Cursors.Default;
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInExcelWorksheetNotFound, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, "BusinessFile_Modello_Import");
                    ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    blnResult = true;
                }
                // ********************************************************************
                // verifica nome tabella di importazione dati in excel
                // 
                // recupero il nome della tabella che devo importare dati e verifico la presenza
                // sulla tabella TabTab
                // ********************************************************************

                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[1, "B"];
                // B1 holds the table key. FormulaR1C1 returns the cell's formula text, which for a
                // plain value is the value itself.
                strTabKey = objRange.FormulaR1C1.ToString();
                // The name checked is the string form of the base-table prefix followed by the key
                // from B1.
                if (!clsTabBase.IsTabellaEsistente(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.Prefisso.TabellaBase.ToString() + strTabKey))
                {
                    // An empty B1 and a name with no matching table get different messages. Both
                    // set blnResult, quit Excel and open the file for the user.
                    if (strTabKey.Equals(string.Empty))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errNomeTabellaNonImpostatoInPaginaFoglioExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    }
                    else
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errNomeTabellaNonPresente, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    }
                    blnResult = true;
                    EsciScaricaExcelEApriFile(pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange);
                }

                // Finds the table header by the key read from the sheet. When one is found,
                // clsTabBase is loaded from its Codice, so TestataTB below refers to this table.
                testataTabBase = Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase.GetByNome(strTabKey);
                if (testataTabBase != null)
                {
                    clsTabBase.ValorizzaClasseTabellaByCodice(testataTabBase.Codice);
                }
                #endregion

                // Passing false makes ControlliPreliminari require that the file exist, and makes
                // it open the file once more to test for read-only access.
                if (ControlliPreliminari(clsTabBase, pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange, false) == false)
                {
                    Cursor.Current = Cursors.Default;
                    return false;
                }

                // With overwrite on, the confirmation text begins with the warning that the
                // operation cannot be undone, because existing rows are deleted further down.
                if (bOverwriteDati)
                {
                    strMsg = clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.msg_AttenzioneOperazioneIrreversibile);
                }
                else
                {
                    strMsg = "";
                }
                // The table key is upper-cased for display only. strTabKey itself keeps its
                // original case for the later messages.
                strMsg += clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.msg_confermaImportazione, strTabKey.ToUpper());

                String strWhere = "";
                // A loaded header whose Codice is -1 makes the import quit Excel here.
                if (clsTabBase.TestataTB.Codice == -1)
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                // Only the full permission (FUL) on the ENTITY object with this table's code lets
                // the import go on. Any other level reports ERR_PRIVILEGI with the table key,
                // quits Excel and returns false.
                if (ClsSecurity.GetPermesso(login, codiceDitta, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoDiOggetto.ENTITY, Convert.ToInt32(clsTabBase.TestataTB.Codice)) != Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi.FUL)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_PRIVILEGI, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, strTabKey);
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    blnResult = true;
                    return false;
                }

                // Tables whose header has Generale set to "S" keep an empty strWhere.
                if (clsTabBase.TestataTB.Generale.Equals("S"))
                {
                    strWhere = "";
                }


                // Ottengo il foglio di lavoro (excel) su cui lavorare
                objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objExcel.Worksheets["BusinessFile_Modello_Import"];
                // Verifico che la struttura del foglio sia ok
                if (!VerificaStrutturaTabella(clsTabBase, objExcel, titoloMsgBox, objWoorkbook, objWoorksheet, objRange))
                {
                    // When VerificaStrutturaTabella returns false, Excel is quit here. That method
                    // returns false only when it throws; a header-count mismatch is only reported.
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                }

                // Elimino i dati in tabella
                if (bOverwriteDati)
                {
                    // With overwrite on, existing rows that match the filter for this table, this
                    // company code and Importato "N" are deleted. This happens before any sheet
                    // row is read.
                    clsTabBase.DeleteTabDinamicaTabelleBase(clsTabBase.GetFiltroCodiceDittaImportato(clsTabBase.TestataTB.Codice, codiceDitta, "N"));
                }

                //ottengo il range (cella excel) con indicazioni nomi colonna da dove iniziare a scrivere
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, "A"];
                iColonnaPartenzaInserimentoRiga = objRange.Column;
                // inizializzo le variabili per l'inserimento dati
                corpoTabBase_Collection = ClsTabellaBase.GetCollection_NotAutoinc(clsTabBase.TestataTB.Codice);
                // Fetched once, outside the row loop. When present, each inserted row gets a value
                // for this field from the system.
                corpoTabellaBaseAutoinc = ClsTabellaBase.GetCampo_Autoinc(clsTabBase.TestataTB.Codice);

                // Data rows begin at A5, below the table name in row 1, the markers in row 3 and
                // the field names in row 4.
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[5, "A"];
                iColonnaPartenzaInserimentoRiga = objRange.Column;

                // Reading starts at column 1 of row 5; iColonna goes back to this start at the end
                // of every row.
                iColonna = iColonnaPartenzaInserimentoRiga;
                iRiga = objRange.Row;

                //--scorro le righe del file excel
                while (blnContinua)
                {
                    // Cleared at the start of each row. Once any field value in the row is
                    // non-empty it stays true for the rest of that row, so later empty cells no
                    // longer stop it. For example, with visible fields Codice and Descr: A5 empty
                    // ends the import at the first field, while A5 "X" with B5 empty still inserts
                    // a row with an empty Descr.
                    blnContinua = false;

                    //scorro i campi
                    List<Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase> valoriCorpoTabellaBase_Collection = new List<Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase>();
                    // Walks every non-autoincrement field in collection order. Visible fields are
                    // read from the sheet, and hidden ones get fixed values.
                    for (iContatoreLetture = 0; iContatoreLetture < corpoTabBase_Collection.Count; iContatoreLetture++)
                    {
                        Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase valoriCorpoTabellaBase = new ClsValoriCorpoTabellaBase();
                        // Each value object carries its field definition, so the insert knows
                        // which column the value belongs to.
                        valoriCorpoTabellaBase.CorpoTabellaBase = corpoTabBase_Collection[iContatoreLetture];

                        // Only fields marked visible with "S" take a sheet column. Hidden fields
                        // are filled without moving iColonna, so the sheet holds visible fields
                        // only.
                        if (corpoTabBase_Collection[iContatoreLetture].Visibile.Equals("S"))
                        {
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[iRiga, iColonna];
                            // Range.Text is the text Excel displays. The template formats every
                            // column as text ("@"), so entries such as 00123 come back as typed.
                            valoriCorpoTabellaBase.Valore = objRange.Text.ToString();
                            if (valoriCorpoTabellaBase.Valore != null && !valoriCorpoTabellaBase.Valore.Equals(string.Empty))
                            {
                                blnContinua = true;
                            }

                            // The column moves right only after a visible field, so the Nth
                            // visible field always comes from the Nth column counted from A.
                            iColonna = iColonna + 1;

                            if (corpoTabBase_Collection[iContatoreLetture].ChiavePrimaria.Equals("S"))
                            {
                            }
                        }
                        //--è un campo non visibile (nascosto), gestire i campi da nascondere.
                        else
                        {
                            // A hidden primary-key field takes the company code passed in, so
                            // imported rows belong to the calling company without a sheet column
                            // for it.
                            if (valoriCorpoTabellaBase.CorpoTabellaBase.ChiavePrimaria.Equals("S"))
                            {
                                valoriCorpoTabellaBase.Valore = codiceDitta;
                            }
                            // A field named exactly "Importato" gets "N". This matches the "N"
                            // used in the delete filter when overwriting.
                            if (corpoTabBase_Collection[iContatoreLetture].Nome.Equals("Importato"))
                            {
                                valoriCorpoTabellaBase.Valore = "N";
                            }
                            // Hidden fields given a value also count as data for the row. A hidden
                            // primary key filled with a non-empty company code therefore makes
                            // blnContinua true at that field.
                            if (valoriCorpoTabellaBase.Valore != null && !valoriCorpoTabellaBase.Valore.Equals(string.Empty))
                            {
                                blnContinua = true;
                            }
                        }
                        // Breaks out of the field loop only while no value in this row has been
                        // non-empty so far. After that every remaining field is added, including
                        // empty ones.
                        if (!blnContinua)
                        {
                            break;
                        }
                        else
                        {
                            valoriCorpoTabellaBase_Collection.Add(valoriCorpoTabellaBase);
                        }
                        
                    }
                    // Go back to the first column and move down one row before the next pass of
                    // the loop.
                    iColonna = iColonnaPartenzaInserimentoRiga;
                    iRiga = iRiga + 1;


                    // A row is inserted only when the field loop ended with blnContinua true. A
                    // row that broke early inserts nothing and ends the while loop.
                    if (blnContinua)
                    {
                        // When the table has an autoincrement field, its value from
                        // GetValoreSistemaPerColonnaTabellaBase is added as the last entry of the
                        // row's value list.
                        if (corpoTabellaBaseAutoinc != null)
                        {
                            Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase valoriCorpoTabellaBase = new ClsValoriCorpoTabellaBase();
                            valoriCorpoTabellaBase.CorpoTabellaBase = corpoTabellaBaseAutoinc;
                            valoriCorpoTabellaBase.Valore = corpoTabellaBaseAutoinc.GetValoreSistemaPerColonnaTabellaBase().ToString();
                            valoriCorpoTabellaBase_Collection.Add(valoriCorpoTabellaBase);
                        }

                        //--verifico se ci sono dati da inserire su riga
                        if (clsTabBase.InsertTabDinamicaTabellaBase(valoriCorpoTabellaBase_Collection, false) == -1)
                        {
                            blnResult = true;
                        }

                    }
                }

                // Excel is quit as soon as the rows are processed, before the final message is
                // shown.
                EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                // Rows that failed, or earlier reported problems, give the "completed with errors"
                // message and reopen the workbook so the user can see it. Otherwise the "data
                // imported" message is shown.
                if (blnResult)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.msg_completatoErroriFileExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                    objExcel.Quit();
                    ClsFramework.ApriFileCartellaConProgrammaPredefinito(pathFileExcel, true);
                }
                else
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.msg_completatoDatiImportati, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                }

                Cursor.Current = Cursors.Default;
                // Reaching this point returns true whether or not some rows failed. The two cases
                // differ only in the message shown above.
                return true;
            }
            catch (Exception ex)
            {
                Cursor.Current = Cursors.Default;
                // Any exception in the import is reported with its full text as the insert-error
                // message, Excel is quit, and the method returns false.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.msg_errInserimentoDatiNellaTabella, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());

                EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                return false;
            }

        }


        #endregion

        #region Verifica Struttura Tabella
        /// <summary>
        /// Verifica Struttura Tabella
        /// </summary>
        /// <param name="clsTabBase"></param>
        /// <param name="objExcel"></param>
        /// <param name="titoloMsgBox"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        /// <returns></returns>
        public static Boolean VerificaStrutturaTabella(Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase,
                                                       Microsoft.Office.Interop.Excel.Application objExcel,
                                                       string titoloMsgBox,
                                                       Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                                       Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                                       Microsoft.Office.Interop.Excel.Range objRange)
        {
            // Becomes true once the header row has been walked without an exception, whatever the
            // count comparison finds.
            Boolean blnResult = false;
            try
            {
                //inizializzo la riga per le verifiche dopo aver verificato il foglio di lavoro
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, "A"]; //--inizio verifica riga a partire da A3
                // Field names are expected on row 4, where GeneraModello writes them.
                Int32 iRigaNomeColonna;   //--riga dove cominciare a verificare i nomi delle colonne
                Int32 iColonnaVerificaStruttura = objRange.Column;    //--colonna dove cominciare a verificare
                Int32 iNColVisibili;
                Int32 iContatoreLetture = 0;
                iRigaNomeColonna = 4; //--riga dove cominciare a verificare i nomi delle colonne
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[iRigaNomeColonna, "A"];
                // The walk starts at column A of that row, which is column 1.
                iColonnaVerificaStruttura = objRange.Column;    //--colonna dove cominciare a verificare

                //---ottengo la quantità di colonne visibili per la tabella bese
                iNColVisibili = ClsTabellaBase.GetNumCampiTabellaVisibili_Not_Autoincrement(clsTabBase.TestataTB.Codice);
                // Counts the same thing as iContatoreLetture.
                Int32 i = 0;

                //scorro le colonne del foglio 
                while (((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[iRigaNomeColonna, iColonnaVerificaStruttura]).FormulaR1C1 != null
                       && !((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[iRigaNomeColonna, iColonnaVerificaStruttura]).FormulaR1C1.ToString().Equals(string.Empty))
                {
                    // Each non-empty cell in row 4 counts as one header and moves the check one
                    // column right. For example, names in A4 through C4 with D4 empty give a count
                    // of 3.
                    if ((object)((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[iRigaNomeColonna, iColonnaVerificaStruttura]).FormulaR1C1 != null)
                    {
                        ++i;
                        ++iColonnaVerificaStruttura;
                        iContatoreLetture = iContatoreLetture + 1;
                    }
                }

                // Only the number of headers is compared, not their text. A mismatch is reported
                // with the expected count but does not change the result returned.
                if (iNColVisibili != iContatoreLetture)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errImpossibileImportareLeColonne, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, iNColVisibili.ToString());
                }

                blnResult = true;
            }
            catch (Exception ex)
            {
                // An exception during the walk is reported with its text, and the method returns
                // false.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInVerificaStrutturaTabellaBase, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
            }
            return blnResult;
        }

        #endregion

        #region Fine
        /// <summary>
        /// Fine
        /// </summary>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        private static void ScaricaOggettiExcel(Microsoft.Office.Interop.Excel.Application objExcel,
                                                Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                                Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                                Microsoft.Office.Interop.Excel.Range objRange)
        {
            objExcel = null;
            objWoorkbook = null;
            objWoorksheet = null;
            objRange = null;
        }

        /// <summary>
        /// Scarica Excel
        /// </summary>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        public static void ScaricaExcel(Microsoft.Office.Interop.Excel.Application objExcel,
                                        Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                        Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                        Microsoft.Office.Interop.Excel.Range objRange)
        {
            // Null-tolerant version of EsciEScaricaExcel: Quit is called only when an Application
            // was passed.
            if (objExcel != null)
            {
                objExcel.Quit();
            }
            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
        }
        #endregion
        #endregion

        #region Creazione Modello Excel
        /// <summary>
        /// Creazione Modello Excel
        /// </summary>
        /// <param name="clsTabBase"></param>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objrange"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="pathFileExcelGenerato"></param>
        /// <returns></returns>
        public static Boolean CreazioneModelloExcel(Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase,
                                                    Microsoft.Office.Interop.Excel.Application objExcel,
                                                    Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                                    Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                                    Microsoft.Office.Interop.Excel.Range objrange,
                                                    string pathFileExcel, out string pathFileExcelGenerato)
        {

            // The out parameter is set first because C# requires it to be assigned on every return
            // path, including the early ones below.
            pathFileExcelGenerato = "";
            try
            {
                // Verifico che la testata sia specificata
                if (clsTabBase.TestataTB.Descrizione == null || clsTabBase.TestataTB.Descrizione.Equals(string.Empty))
                {
                    // A table header with no description is rejected without a message, since the
                    // description becomes both the B1 key and the default file name.
                    return false;
                }
                // A header Codice of 0 or -1 is rejected without a message, before any Excel work
                // starts.
                if (clsTabBase.TestataTB.Codice == null || clsTabBase.TestataTB.Codice == 0 || clsTabBase.TestataTB.Codice == -1)
                {
                    return false;
                }
                // Chiamo la funzione atta a scrivere sul foglio di excel.
                if (CreaModelloExcel(clsTabBase, objExcel, objWoorkbook, objWoorksheet, objrange, pathFileExcel, out pathFileExcelGenerato) == false)
                {
                    // A failed generation is reported together with the path GeneraModello chose,
                    // which may be empty if it failed before choosing one.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInCreazioneModelloPerExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE, pathFileExcelGenerato);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions while validating or generating are reported with their text, and the
                // method returns false.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInCreazioneModelloExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Crea Modello Excel
        /// </summary>
        /// <param name="clsTabBase"></param>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objrange"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="pathFileExcelGenerato"></param>
        /// <returns></returns>
        public static Boolean CreaModelloExcel(Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase,
                                               Microsoft.Office.Interop.Excel.Application objExcel,
                                               Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                               Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                               Microsoft.Office.Interop.Excel.Range objrange,
                                               string pathFileExcel, out string pathFileExcelGenerato)
        {
            // Wraps GeneraModello and turns any exception escaping it into the
            // errInGenerazioneModelloExcel report.
            Boolean blnResult = false;
            pathFileExcelGenerato = "";
            #region Apertura, creazione e modifica file Excel
            try
            {
                if (!GeneraModello(clsTabBase, objExcel, objWoorkbook, objWoorksheet, objrange, pathFileExcel, out pathFileExcelGenerato))
                {
                    // GeneraModello already reports its own failures, so this path returns false
                    // without another message.
                    return blnResult;
                }
                blnResult = true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInGenerazioneModelloExcel, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
            }
            #endregion
            return blnResult;
        }

        /// <summary>
        /// Generazione Excel
        /// </summary>
        /// <param name="clsTabBase"></param>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="pathGenerato"></param>
        /// <returns></returns>
        public static Boolean GeneraModello(Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase,
                                            Microsoft.Office.Interop.Excel.Application objExcel,
                                            Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                            Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                            Microsoft.Office.Interop.Excel.Range objRange,
                                            string pathFileExcel,
                                            out string pathGenerato)
        {
            // Assigned empty at once to satisfy C#'s out rule. It gets the final path before the
            // preliminary checks run, so callers see the chosen path even if those checks fail.
            pathGenerato = "";
            Boolean flgResult;
            string strColonna;
            // Column of the header being written. The row-3 marker and the row-4 field name of one
            // field share this column.
            int iColonnaPartenzaCreazioneModello = 1;
            Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase_Collection corpoTabBase_Collection;
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                // Stays true on every path that reaches the end of the try block. The failures all
                // return false directly.
                flgResult = true;
                //---verifico se l'utente a inserito la path del futuro omdello excel
                if (pathFileExcel.Equals(string.Empty))
                {
                    //path file excel di default
                    if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PathApplicazione, ClsFramework.GetCartellaExcel))
                    {
                        // With no path given, the default folder under the application path must
                        // exist or be creatable. Otherwise the method returns false at once.
                        Cursor.Current = Cursors.Default;
                        return false;
                    }

                    // Default path: the qualified application path, then the qualified Excel
                    // folder, then the table description with ".xls" appended as the file name.
                    pathFileExcel = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) + ClsGestoreFiles.QualifyPath(ClsFramework.GetCartellaExcel) + clsTabBase.TestataTB.Descrizione + ".xls";

                }
                pathGenerato = pathFileExcel;

                // Passing true makes ControlliPreliminari refuse a path where a file already
                // exists, so an existing template is never silently replaced at this step.
                if (ControlliPreliminari(clsTabBase, pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange, true) == false)
                {
                    Cursor.Current = Cursors.Default;
                    return false;
                }

                // A new workbook is added in the Application passed in, which must not be null
                // here. Its first sheet receives the template.
                objWoorkbook = objExcel.Workbooks.Add(Type.Missing);
                objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objWoorkbook.Worksheets[1];
                // The sheet gets exactly the name Importazione searches for, so a generated file
                // passes that check.
                objWoorksheet.Name = "BusinessFile_Modello_Import";

                objWoorksheet.Range["A1", Type.Missing].FormulaR1C1 = "Tabella:";
                // B1 receives the table description, which Importazione later reads from B1 as the
                // table key.
                objWoorksheet.Range["B1", Type.Missing].FormulaR1C1 = clsTabBase.TestataTB.Descrizione;

                ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns["A:B", Type.Missing]).EntireColumn.AutoFit();
                // The label and the table name in row 1 are bold at size 12, and the AutoFit just
                // above sizes columns A and B to them.
                objWoorksheet.Range["A1:B1", Type.Missing].Font.Bold = true;
                objWoorksheet.Range["A1:B1", Type.Missing].Font.Size = 12;

                corpoTabBase_Collection = ClsTabellaBase.GetCollection_NotAutoinc(clsTabBase.TestataTB.Codice);
                // A table with no non-autoincrement fields cannot have a template. The error is
                // reported, the workbook is closed, Excel is quit and false is returned.
                if (corpoTabBase_Collection.Count == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInImportNessunCampoTabellaBase, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);

                    objWoorkbook.Close(Type.Missing, Type.Missing, Type.Missing);
                    objExcel.Quit();
                    ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                    Cursor.Current = Cursors.Default;
                    return false;
                }

                // This visible-only collection is not what the loop below walks, since that loop
                // uses clsTabBase.CorpoTB. Its Count only decides whether the header row gets
                // borders and whether the file is saved.
                corpoTabBase_Collection = clsTabBase.GetVisibiliByCodice_NotAutoinc(clsTabBase.TestataTB.Codice);

                // The first written field goes to A4, and each later one to the cell to its right.
                // Autoincrement fields do not use up a column.
                Boolean blnPrimaFormattazione = true;
                foreach (Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase item in clsTabBase.CorpoTB)
                {

                    // Autoincrement fields get no column, which matches the import, where their
                    // value comes from the system.
                    if (item.Autoincrementante != "S")
                    {
                        //--attivo la prossima cella tramite il range
                        if (blnPrimaFormattazione)
                        {
                            blnPrimaFormattazione = false;
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, "A"];
                        }
                        else
                        {
                            // Moves one cell to the right. Each marker branch ends by selecting
                            // row 4 again, so Next stays on the header row.
                            objRange = objRange.Columns.Next;
                        }
                        objRange.Select();


                        //--verifico se è chiave primaria
                        if (item.ChiavePrimaria.Equals("S"))
                        {
                            //--sfondo dell'intestazione della colonna Chiave_Primaria
                            iColonnaPartenzaCreazioneModello = objRange.Column;
                            // Marker priority is primary key, then unique, then mandatory. A field
                            // flagged several ways gets only the first label, written in row 3
                            // above its header.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, iColonnaPartenzaCreazioneModello];

                            objRange.Select();
                            objRange.FormulaR1C1 = "Chiave";
                            //--allineamento nome colonna
                            objRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter;

                            // Fill and font colour indexes mark the primary-key label. Each marker
                            // kind uses its own fill index.
                            objRange.Interior.ColorIndex = 6;
                            objRange.Font.ColorIndex = 5;
                            objRange.Font.Bold = true;

                            //--bordo colonna sulla linea
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            // Back to row 4 in the same column, so the field name below is written
                            // under its marker.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, iColonnaPartenzaCreazioneModello];
                            objRange.Select();
                        }
                        else if (item.Univoco.Equals("S"))
                        {
                            iColonnaPartenzaCreazioneModello = objRange.Column;
                            // Unique fields that are not primary keys get the "Univoco" label in
                            // row 3, with a different fill index from the key label.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, iColonnaPartenzaCreazioneModello];
                            objRange.Select();
                            objRange.FormulaR1C1 = "Univoco";
                            //--allineamento nome colonna
                            objRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter;

                            objRange.Interior.ColorIndex = 40;
                            objRange.Font.ColorIndex = 5;
                            objRange.Font.Bold = true;
                            //--bordo colonna sulla linea
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;
                            // Same framing as the primary-key marker: no diagonals, and a
                            // continuous weight-2 line on each edge.
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            // Back to the header row so that Columns.Next on the next field moves
                            // along row 4.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, iColonnaPartenzaCreazioneModello];
                            objRange.Select();

                        }
                        else if (item.Obbligatorio.Equals("S"))
                        {
                            iColonnaPartenzaCreazioneModello = objRange.Column;
                            // Mandatory fields that are neither key nor unique get the "Obblig."
                            // label in row 3.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, iColonnaPartenzaCreazioneModello];
                            objRange.Select();
                            objRange.FormulaR1C1 = "Obblig.";
                            //--allineamento nome colonna
                            objRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter;

                            objRange.Interior.ColorIndex = 34;
                            objRange.Font.ColorIndex = 5;
                            objRange.Font.Bold = true;
                            //--bordo colonna sulla linea
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;
                            // Same border set as the other markers, so all three kinds look alike
                            // apart from fill colour and text.
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].Weight = 2;
                            objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                            // Back to row 4 before the field name is written into the header cell.
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, iColonnaPartenzaCreazioneModello];
                            objRange.Select();

                        }

                        // The header cell holds the field name. The import only counts the headers
                        // and does not compare their text with the field names.
                        objRange.FormulaR1C1 = item.Nome;
                        objRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter;

                        //colora il campo generico
                        objRange.Interior.ColorIndex = 35;
                        // Every header cell gets the same fill and font colour, whatever marker
                        // sits above it.
                        objRange.Font.ColorIndex = 41;

                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).Select();

                        //--aggiungo la funzione per cambiare il tipo di campo di inserimento nel foglio di excel
                        switch (item.Tipo)
                        {

                            //--campo alphanumerico
                            case "A":
                                // Alphanumeric: text format. Width is 1.9 per character, capped at
                                // 38. For example, Lunghezza 15 with Nome "Cap" gives 28.5,
                                // Lunghezza 8 with Nome "Descrizione" (11 characters) gives 20.9,
                                // and any Lunghezza over 20 gives 38.
                                objRange.NumberFormat = "@";

                                //--imposto la larghezza delle colonne
                                if (item.Lunghezza <= 20)
                                {
                                    // When the name is longer than the field length, the name
                                    // decides the width so the header stays readable.
                                    if (item.Nome.Length > item.Lunghezza)
                                    {
                                        // A name of up to 20 characters gives 1.9 times its
                                        // length; a longer one gives the 38 cap, which equals 1.9
                                        // times 20.
                                        if (item.Nome.Length <= 20)
                                        {
                                            ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)1.9 * item.Nome.Length;
                                        }
                                        else
                                        {
                                            ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(38.0);
                                        }
                                    }
                                    else
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)1.9 * item.Lunghezza;
                                    }

                                }
                                else
                                {
                                    ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(38.0);
                                }

                                // Types other than A, N, V and D match no case, so their column
                                // keeps Excel's default format and width.
                                break;
                            //--campo numerico
                            case "N":
                                // Numeric columns are also text-formatted. Width is 19 for names
                                // of up to 10 characters, which equals 1.9 times 10, so the width
                                // grows without a jump past that point.
                                objRange.NumberFormat = "@";
                                //--imposto la larghezza delle colonne
                                if (item.Nome.Length <= 10)
                                {
                                    ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(19.0);
                                }
                                else
                                {
                                    // For example, Nome "QuantitaMinima" (14 characters) gives
                                    // 26.6. Names over 20 characters give 38.
                                    if (item.Nome.Length <= 20)
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)1.9 * item.Nome.Length;

                                    }
                                    else
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(38.0);

                                    }
                                }

                                // Numeric width depends only on the name length, not on Lunghezza.
                                break;
                            //--campo check sigla in EsisteonTabella
                            case "V":
                                // V columns are text-formatted with a floor of 22.8, which is 1.9
                                // times 12, for names of up to 12 characters. For example,
                                // "Provincia" gets 22.8.
                                objRange.NumberFormat = "@";
                                //--imposto la larghezza delle colonne
                                if (item.Nome.Length <= 12)
                                {
                                    ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(22.8);
                                }
                                else
                                {
                                    // Names of 13 to 20 characters use 1.9 per character, and
                                    // longer names use the 38 cap.
                                    if (item.Nome.Length <= 20)
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)1.9 * item.Nome.Length;

                                    }
                                    else
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(38.0);

                                    }


                                }

                                // Like the numeric case, the V width ignores Lunghezza.
                                break;
                            //--campi data
                            case "D":
                                // Dates are text-formatted too, so what the user types is read
                                // back as displayed, with no conversion to an Excel date serial.
                                objRange.NumberFormat = "@";
                                // Same width rule as numeric columns: 19 up to 10 characters, then
                                // 1.9 per character, capped at 38.
                                if (item.Nome.Length <= 10)
                                {
                                    ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)19;
                                }
                                else
                                {
                                    // For example, a date field named "DataInizioValidita" (18
                                    // characters) gets 34.2.
                                    if (item.Nome.Length <= 20)
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)1.9 * item.Nome.Length;
                                    }
                                    else
                                    {
                                        ((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing]).ColumnWidth = (decimal)(38.0);
                                    }
                                }
                                // Ends the date case. The loop then goes on to the next field
                                // definition.
                                break;


                        }
                    }

                }

                // Borders and saving happen only when the table has visible non-autoincrement
                // fields. Otherwise the workbook is closed below without SaveAs.
                if (corpoTabBase_Collection.Count > 0)
                {
                    //--bordo sulla riga dei nomi colonna
                    strColonna = objRange.get_Address(Type.Missing, Type.Missing, Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1, Type.Missing, Type.Missing);
                    // The range runs from A4 to the last header cell, so the outer border frames
                    // all field names at once.
                    objRange = objWoorksheet.Range["A" + 4, strColonna];
                    objRange.Select();

                    // Diagonals are cleared and each outer edge of the header row gets a
                    // continuous weight-2 line.
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone;

                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].Weight = 2;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].Weight = 2;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].Weight = 2;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].Weight = 2;
                    objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                    if (corpoTabBase_Collection.Count > 1)
                    {
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].Weight = 2;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].Weight = 2;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;

                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].Weight = 2;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;


                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].Weight = 2;
                        objRange.Borders[Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight].ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic;
                    }

                    //--salvo il foglio
                    objWoorksheet.Range["A1", Type.Missing].Select();

                    // Any file already at the path has its attributes set to normal and is
                    // deleted, so SaveAs writes a fresh file.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileExcel))
                    {
                        ClsGestoreFiles.SetAttributesNormal(pathFileExcel);
                        ClsGestoreFiles.DeleteFile(pathFileExcel);
                    }
                    // Type.Missing keeps the workbook's default format, and xlNoChange leaves the
                    // access mode unchanged.
                    objWoorkbook.SaveAs(pathFileExcel, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange);
                }

                // The workbook is closed with the save flag set. The file is then opened with the
                // default program and this Excel instance is quit.
                objWoorkbook.Close(true, Type.Missing, Type.Missing);
                ClsFramework.ApriFileCartellaConProgrammaPredefinito(pathFileExcel, true);
                ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                Cursor.Current = Cursors.Default;

                // Returns true here, since every failing step above returned false on its own.
                return flgResult;
            }
            catch (Exception ex)
            {
                Cursor.Current = Cursors.Default;
                // Any exception is reported with its text. Excel is quit and the method returns
                // false, so CreaModelloExcel sees a failure without catching anything.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInImportFoglioDiExcelPresentePerColonneFrequenti, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
                objExcel.Quit();
                ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                return false;
            }

        }

        #endregion

        #region Controlli Preliminari
        /// <summary>
        /// Controlli Preliminari
        /// </summary>
        /// <param name="clsTabBase"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        /// <param name="bChiamatoDaCreazioneModello"></param>
        /// <returns></returns>
        public static Boolean ControlliPreliminari(Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase,
                                                    string pathFileExcel,
                                                    Microsoft.Office.Interop.Excel.Application objExcel,
                                                    Microsoft.Office.Interop.Excel.Workbook objWoorkbook,
                                                    Microsoft.Office.Interop.Excel.Worksheet objWoorksheet,
                                                    Microsoft.Office.Interop.Excel.Range objRange,
                                                    Boolean bChiamatoDaCreazioneModello)
        {

            try
            {
                // Holds the workbook opened only to test for read-only access. It is used only
                // when the file already exists.
                Microsoft.Office.Interop.Excel.Workbook objWb = null;
                try
                {
                    if (bChiamatoDaCreazioneModello)
                    {
                        // Only the model-creation path creates a new Application here. Any failure
                        // while creating it is reported as errInExcelNonQuantificabile and returns
                        // false.
                        objExcel = new Microsoft.Office.Interop.Excel.Application();
                    }
                }
                catch
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInExcelNonQuantificabile, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return false;
                }

                // An existing file means opposite things for the two callers: model creation
                // refuses to overwrite it, while import goes on to test whether it can be opened
                // for writing.
                if (ClsGestoreFiles.EsistenzaFile(pathFileExcel))
                {
                    if (bChiamatoDaCreazioneModello)
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInExcelGiaPresente, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, pathFileExcel);
                        return false;
                    }
                    // Attributes are set to normal first, so a read-only result below does not
                    // come from the file's own read-only flag.
                    ClsGestoreFiles.SetAttributesNormal(pathFileExcel);
                    //verifica se l'excel contenente l'excel è aperto
                    try
                    {
                        // Any exception while opening is swallowed, and the check goes straight on
                        // to the ReadOnly test.
                        objWb = objExcel.Workbooks.Open(pathFileExcel, Type.Missing, Type.Missing,
                                                     Type.Missing, Type.Missing, Type.Missing,
                                                     Type.Missing, Type.Missing, Type.Missing,
                                                     Type.Missing, Type.Missing, Type.Missing,
                                                     Type.Missing, Type.Missing, Type.Missing);
                    }
                    catch
                    {
                    }

                    // A workbook that opens read-only makes Excel quit, reports errExcelReadOnly
                    // with no detail and returns false.
                    if (objWb.ReadOnly)
                    {
                        objExcel.Quit();
                        ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errExcelReadOnly, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, System.Array.Empty<string>());
                        return (false);
                    }
                }
                else
                {
                    // A missing file is an error only for import. For model creation it is the
                    // expected case, and the method returns true.
                    if (!bChiamatoDaCreazioneModello)
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errExcelFileNonTrovato, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, pathFileExcel);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions are reported with the method name as detail and turn into
                // false, so callers only ever see a boolean.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ControlliPreliminari");
                return false;
            }
        }

        #endregion

        #region Varie



        /// <summary>
        /// Builds the dialog settings: the Excel folder under the application path, an .xls/.xlsx
        /// filter and xlsx as the default extension. It returns true whenever BrowseForFile comes
        /// back, and BrowseForFile catches its own exceptions.
        /// </summary>
        private static bool ImpostaDialogSceltaFile(string pathFile)
        {
            bool bRet = false;
            try
            {
                string initialDir = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) + ClsFramework.GetCartellaExcel;

                // WinForms filter syntax: the text shown before the bar, and the
                // semicolon-separated patterns after it.
                string filter = "Foglio di Excel per import dati (*.xls;*.xlsx)|*.xls;*.xlsx";
                string defaultExt = "xlsx";
                string captionDialog = "Scegli foglio di Excel per import dati in tabella di base";

                // The picked path is stored in pathFile, and bRet is set right after, whether or
                // not a file was chosen.
                pathFile = BrowseForFile(initialDir, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumFlagBrowseForFile.FILES, filter, defaultExt, captionDialog);
                bRet = true;

                return bRet;
            }
            catch
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInDialogForFile, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
            }
            return bRet;
        }

        /// <summary>
        /// Falls back to ClsFramework.PATH_APPLICAZIONE when the start folder does not exist.
        /// Returns the chosen path, or an empty string when the dialog is cancelled or fails.
        /// </summary>
        public static String BrowseForFile(string cartellaIniziale, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumFlagBrowseForFile flags, string filtroEstenzioni, string estensioneDefault, string captionDialog)
        {
            String sStr = string.Empty;
            try
            {
                if (!ClsGestoreFiles.EsistenzaCartella(cartellaIniziale))
                {
                    // Guarantees the dialog opens on an existing folder even when the configured
                    // Excel folder is missing.
                    cartellaIniziale = ClsFramework.PATH_APPLICAZIONE;
                }
                sStr = SfogliaFiles(cartellaIniziale, flags, filtroEstenzioni, estensioneDefault, captionDialog);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInOpenFileDialog, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ex.ToString());
                // After an error the result is forced back to empty, so callers test a single
                // empty value for both cancel and failure.
                sStr = string.Empty;
            }
            return sStr;
        }

        /// <summary>
        /// Shows an OpenFileDialog with the given folder, filter, default extension and title, and
        /// returns the selected FileName.
        /// </summary>
        public static String SfogliaFiles(string cartellaIniziale, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumFlagBrowseForFile flags, string filtroEstenzioni, string estensioneDefault, string captionDialog)
        {
            String sStr = string.Empty;

            try
            {
                OpenFileDialog dlog = new OpenFileDialog();
                dlog.InitialDirectory = cartellaIniziale;
                dlog.Filter = filtroEstenzioni;
                dlog.DefaultExt = estensioneDefault;
                dlog.Title = captionDialog;
                // FileName starts empty, so after a cancel it is still empty. That empty string is
                // how callers tell a cancel apart from a choice.
                dlog.FileName = string.Empty;
                // The DialogResult is not checked; only FileName decides the outcome.
                dlog.ShowDialog();
                sStr = dlog.FileName;
                dlog.Dispose();
            }
            catch (Exception ex)            
            {
                sStr = string.Empty;
                // A dialog failure is reported with its text, and the method returns an empty
                // string, the same as a cancel.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errInOpenFileDialog, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,ex.ToString());
            }
            return sStr;
        }
        #endregion
    }
}
