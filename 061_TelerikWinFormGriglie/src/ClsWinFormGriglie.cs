using System;
using System.Linq;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.Layouts;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public class ClsWinFormGriglie : Cls_BaseUtilityInterfaccia
    {

        public ClsWinFormGriglie()
        {

        }

        //GESTIONE CURSORE GRIGLIA
        public static void MoveCursorToFirstRow(RadGridView grid)
        {

            grid.GridNavigator.SelectFirstRow();

        }
        public static void MoveCursorToLastRow(RadGridView grid)
        {
            try
            {
                grid.GridNavigator.SelectLastRow();
                // Moving past the last row places the cursor beyond the data rows; any exception
                // from the navigator is swallowed.
                grid.GridNavigator.SelectNextRow(1);
                // The first column becomes current so the cell cursor always starts from the left
                // edge.
                grid.Columns[0].IsCurrent = true;
            }
            catch
            {
            }
        }
        public static void MoveCursorToNextRow(RadGridView grid)
        {
            try
            {
                grid.GridNavigator.SelectNextRow(1);
                grid.Columns[0].IsCurrent = true;
            }
            catch
            {
            }
        }
        public static void MoveCursorToPrevRow(RadGridView grid)
        {
            try
            {
                grid.GridNavigator.SelectPreviousRow(1);
                grid.Columns[0].IsCurrent = true;
            }
            catch
            {
            }
        }
        //FINE GESTIONE CURSORE GRIGLIA
        public static void EndEditor(RadGridView grd)
        {
            if (grd.ActiveEditor != null)
            {
                grd.CloseEditor();
                if (grd.MasterView.CurrentRow is GridViewNewRowInfo)
                {
                    ((GridViewNewRowInfo)grd.MasterView.CurrentRow).EndAddNewRow();
                    // After EndAddNewRow the grid may stay on the new row; the Escape key is
                    // queued to the focused control to leave that row.
                    SendKeys.Send("{ESC}");
                }
            }
        }

        /// <summary>
        /// Il parametro di out restituisce errore chiamando da dove richiamata la funzione, se c'è errore annulla else no
        /// </summary>
        public static bool AnnullaIfInsertStringaVuota(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = String.Empty;
            // A null value and a value that is only whitespace are both treated as missing; the
            // cast throws InvalidCastException if the column does not hold strings.
            if (String.IsNullOrEmpty((string)rigaCorrente.Cells[strNomeColonna].Value) || ((string)rigaCorrente.Cells[strNomeColonna].Value).Trim() == String.Empty)
            {
                //colonna obbligatoria
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + rigaCorrente.Cells[strNomeColonna].ColumnInfo.HeaderText + ": E\' obbligatorio inserire un valore.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            // Appending an empty string leaves ErrorText unchanged, so messages from earlier
            // checks on the same row are kept and returned through errore.
            rigaCorrente.ErrorText = rigaCorrente.ErrorText + String.Empty;
            errore = rigaCorrente.ErrorText;
            return false;
        }
        /// <summary>
        /// Il parametro di out restituisce errore chiamando da dove richiamata la funzione, se c'è errore annulla else no
        /// </summary>
        public static bool AnnullaIfInsertInteroVuoto(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = String.Empty;
            // A null cell or a stored 0 counts as missing. The unboxing cast
            // throws if the cell holds anything other than a boxed int.
            if (rigaCorrente.Cells[strNomeColonna].Value == null || (int)rigaCorrente.Cells[strNomeColonna].Value == 0)
            {
                //colonna obbligatoria
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + rigaCorrente.Cells[strNomeColonna].ColumnInfo.HeaderText + ": E\' obbligatorio inserire un valore.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            rigaCorrente.ErrorText = rigaCorrente.ErrorText + String.Empty;
            errore = rigaCorrente.ErrorText;
            return false;
        }
        /// <summary>
        /// Il parametro di out restituisce errore chiamando da dove richiamata la funzione, se c'è errore annulla else no
        /// </summary>
        public static bool AnnullaIfLength(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = String.Empty;
            ClsMetadato clMetadato = new ClsMetadato();
            // An empty cell passes the check, and the limit is
            // looked up by column name, not by header text.
            if (rigaCorrente.Cells[strNomeColonna].Value != null && rigaCorrente.Cells[strNomeColonna].Value.ToString().Length > clMetadato.GetLengthPerson(strNomeColonna))
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strNomeColonna + ": La lunghezza massima consentita è errata.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            else
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + String.Empty;
                errore = rigaCorrente.ErrorText;
                return false;
            }
        }

        public static bool AnnullaIfAlfanumericoHaLunghezzaNulla(GridViewRowInfo rigaCorrente, string  strLunghezza, out string errore)
        {
            errore = String.Empty;
            // The length is required only when the type cell holds "A"; a null type cell does not
            // require it.
            if (rigaCorrente.Cells["cmbTipo"].Value != null && rigaCorrente.Cells["cmbTipo"].Value.ToString().Equals("A"))
            {
                if (rigaCorrente.Cells["Lunghezza"].Value == null || String.IsNullOrEmpty(rigaCorrente.Cells["Lunghezza"].Value.ToString()))
                {
                    rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strLunghezza + ": " + ClsMessaggi.ALFANUMERICO_LENGHT_NOT_NULL;
                    errore = rigaCorrente.ErrorText;
                    return true;
                }
            }
            rigaCorrente.ErrorText = rigaCorrente.ErrorText + String.Empty;
            errore = rigaCorrente.ErrorText;
            return false;
        }

        /// <summary>
        /// Ordina griglia sulla colonna passata in ordine Ascending
        /// </summary>
        /// <param name="grid">la grid</param>
        /// <param name="nomeColonna">la colonna da ordinare</param>
        public static bool OrdinaGrid(RadGridView grid, string nomeColonna)
        {
            try
            {
                // Existing sort descriptors are removed first, so the grid ends up sorted on this
                // single column only.
                grid.MasterTemplate.SortDescriptors.Clear();
                SortDescriptor objsort = new SortDescriptor();
                objsort.PropertyName = nomeColonna;
                objsort.Direction = ListSortDirection.Ascending;
                grid.MasterTemplate.SortDescriptors.Add(objsort);
                return true;
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "OrdinaGrid");
                return false;
            }
        }

        /// <summary>
        /// Verifica se la grid è ordinata su una colonna
        /// </summary>
        /// <returns>true/false</returns>
        public static bool IsGridOrdinato(RadGridView grd, string nomeColonna)
        {
            try
            {
                // With no sort descriptors at all the method returns false, so an unsorted grid
                // counts as not sorted on any column.
                if (grd.MasterTemplate.SortDescriptors.Count > 0)
                {
                    if (!grd.MasterTemplate.SortDescriptors.Contains(nomeColonna))
                    {
                        return false;
                    }
                }
                return grd.MasterTemplate.SortDescriptors.Count > 0;
            }
            catch (Exception e)
            {
                // Any exception is logged and reported as not sorted.
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "IsGridOrdinato");
                return false;
            }
        }

        /// <summary>
        /// Mi permette di annullare le modifiche effettuate a un record.
        /// Di quel record era già stato fatto il Salva() su DB, ma vengono annullate 
        /// le modifiche che non vengono ancora salvate.
        /// </summary>
        public static void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                // Outside edit mode nothing happens, so values already committed to the row stay
                // in place.
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    // After the edit is cancelled the selection moves up one row.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");

            }
        }
 }
}
