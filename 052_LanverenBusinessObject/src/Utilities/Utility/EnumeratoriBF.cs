using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.Utilities.Utility;

// Pulsanti che verranno visualizzati nei Messagebox
public enum MessageBoxButtonsBF
{
    // Summary:
    //     The message box displays an OK button.
    OK = 0,
    //
    // Summary:
    //     The message box displays OK and Cancel buttons.
    OKCancel = 1,
    //
    // Summary:
    //     The message box displays Abort, Retry, and Ignore buttons.
    AbortRetryIgnore = 2,
    //
    // Summary:
    //     The message box displays Yes, No, and Cancel buttons.
    YesNoCancel = 3,
    //
    // Summary:
    //     The message box displays Yes and No buttons.
    YesNo = 4,
    //
    // Summary:
    //     The message box displays Retry and Cancel buttons.
    RetryCancel = 5,
    /// <summary>
    /// Values 0 to 5 mirror the Windows Forms MessageBoxButtons numbering, so casting between the
    /// two holds only for those; 6 and 7 exist only here.
    /// </summary>
    OptionCancelVersion = 6,
    OptionCorrenteTutteAnnulla = 7
}

// Tipologia di messaggi da visualizzare alla chiusura delle finestre Messagebox
public enum enumErrorType
{
    // Attenzione
    ATTENZIONE = 0,
    // Errore
    ERRORE = 1,
    // Informazione
    INFORMAZIONE = 2
}
