namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Risposta dell'utente ai messaggi (frm_Messaggio_Custom). I valori da 0 a 7 seguono la
    /// numerazione di System.Windows.Forms.DialogResult; gli altri esistono solo qui.
    /// </summary>
    public enum DialogResultBF
    {
        None = 0,
        OK = 1,
        Cancel = 2,
        Abort = 3,
        Retry = 4,
        Ignore = 5,
        Yes = 6,
        No = 7,
        // Scelta "tutte" di OptionCorrenteTutteAnnulla (la scelta "corrente" è Yes).
        Tutte = 8,
        OperazioneAnnullata = 9,
        Continua = 10,
        ESCLUDI = 11,
        Si = Yes,
        SI = Yes,
        YES = Yes,
        NO = No,
        DialogNo = No,
        BF_OK = OK,
    }
}
