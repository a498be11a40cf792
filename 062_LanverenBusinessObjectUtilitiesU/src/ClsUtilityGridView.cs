/*
 * Builds Telerik grid combo-box columns and copies cell values from one column to another in a
 * RadGridView.
 */
using Telerik.WinControls.UI;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    static public class ClsUtilityGridView
    {

        public static GridViewComboBoxColumn GetComboBoxColumn(string HeaderText, string FieldName, string DisplayMember, object DataSource, string ValueMember)
        {
            GridViewComboBoxColumn combo = new GridViewComboBoxColumn();
            combo.DataSource = DataSource;
            combo.HeaderText = HeaderText;
            combo.FieldName = FieldName;
            combo.DisplayMember = DisplayMember;
            // An empty ValueMember leaves the column's own default in place, and the four-argument
            // overload relies on this by passing string.Empty.
            if (ValueMember != string.Empty)
                combo.ValueMember = ValueMember;
            return combo;
        }

        public static GridViewComboBoxColumn GetComboBoxColumn(string HeaderText, string FieldName, string DisplayMember, object DataSource)
        {
            return GetComboBoxColumn(HeaderText, FieldName, DisplayMember, DataSource, string.Empty);
        }


        /// <summary>
        /// Questo metodo corre il contenuto della grid da una colonna a un altra.
        /// cosi evitiamo una join con alter table
        /// </summary>
        /// <param name="grd"></param>
        /// <param name="colonnaOrigine"></param>
        /// <param name="colonnaDest"></param>
        public static void CopiaColonnaValue(RadGridView grd, string colonnaOrigine, string colonnaDest)
        {
            // Walks every row by index and overwrites the destination cell with the source cell's
            // value. Both column names must exist in each row's Cells, and values are assigned as
            // they are, with no conversion.
            for (int i = 0; i < grd.Rows.Count; i++)
            {
                grd.Rows[i].Cells[colonnaDest].Value = grd.Rows[i].Cells[colonnaOrigine].Value;
            }
        }
    }
}
