/*
 * Each method builds a modal frm_Messaggio_Custom from a text and a button set, shows it with
 * ShowDialog, and returns the form's ret value as the user's answer. The text is either looked up
 * by code through clsErrori.GetErrorDescription, sometimes with format arguments, or passed in as
 * a literal string. Around the dialog, every method saves whether the wait cursor was active and
 * sets it back afterwards, so a busy operation that shows a message keeps its wait cursor once the
 * dialog closes.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System.Windows.Forms;

namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// classe per la gestione CENTRALIZZATA di tutti i MESSAGGI 
    /// che vengono visualizzati nell'applicazione
    /// </summary>
    public static class ClsMessaggioCustom
    {
        public static DialogResultBF showOptionCancel(enumErrore codMessaggio)
        {
            // Checked before the dialog opens; afterwards the cursor becomes WaitCursor if it was,
            // otherwise Default, so any other cursor in use beforehand is not put back.
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            // The code is looked up without format arguments, paired with the OptionCancelVersion
            // button set.
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(clsErrori.GetErrorDescription(codMessaggio), MessageBoxButtonsBF.OptionCancelVersion);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            // ShowDialog blocks until the user closes the form, so ret holds the choice made.
            return frmAvviso.ret;
        }
        /// <summary>
        /// The string is shown as given, with no lookup by code.
        /// </summary>
        public static DialogResultBF showOptionCorrenteTutteAnnulla(string Messaggio)
        {
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(Messaggio, MessageBoxButtonsBF.OptionCorrenteTutteAnnulla);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            return frmAvviso.ret;
        }

        public static DialogResultBF showOptionOKCancel(enumErrore codMessaggio, params string[] args)
        {
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            // The args go to GetErrorDescription with the code; a call with no extra arguments
            // passes an empty array.
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(clsErrori.GetErrorDescription(codMessaggio, args), MessageBoxButtonsBF.OKCancel);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            return frmAvviso.ret;
        }

        public static DialogResultBF showOptionSiNo(enumErrore codMessaggio, params string[] args)
        {
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(clsErrori.GetErrorDescription(codMessaggio, args), MessageBoxButtonsBF.YesNo);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            return frmAvviso.ret;
        }

        public static DialogResultBF show(enumErrore codMessaggio, MessageBoxButtonsBF tipo)
        {
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            // The caller picks the button set here, unlike the fixed-button methods above.
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(clsErrori.GetErrorDescription(codMessaggio), tipo);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            return frmAvviso.ret;
        }
        public static DialogResultBF show(string messaggio, MessageBoxButtonsBF tipo)
        {
            bool cursoreAttesa = (Cursor.Current == Cursors.WaitCursor);
            frm_Messaggio_Custom frmAvviso = new frm_Messaggio_Custom(messaggio, tipo);
            frmAvviso.ShowDialog();
            Cursor.Current = (cursoreAttesa ? Cursors.WaitCursor : Cursors.Default);
            return frmAvviso.ret;
        }
    }
}
