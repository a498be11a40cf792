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
    INFORMAZIONE = 2,

    // Other spellings used by callers: each is the same as one of the three above.
    A = ERRORE,
    ActionIndication = ERRORE,
    Aggiungi = ERRORE,
    Alert = ATTENZIONE,
    APPLICATION = ERRORE,
    AVVERTENZA = ERRORE,
    BF = ERRORE,
    Blocking = ERRORE,
    critical = ERRORE,
    Critical = ERRORE,
    Critico = ERRORE,
    Custom = ERRORE,
    DaLogMostra = ERRORE,
    Danger = ERRORE,
    E = ERRORE,
    EC = ERRORE,
    EM = ERRORE,
    ERR = ERRORE,
    Error = ERRORE,
    ERROR = ERRORE,
    error = ERRORE,
    ERROR_EXCEPTION = ERRORE,
    ERROR_MESSAGE = ERRORE,
    Errore = ERRORE,
    errore = ERRORE,
    ERRTYP_ERRORE = ERRORE,
    ERRTYP_INFORMATIVO = ERRORE,
    Exception = ERRORE,
    ExcessExc = ERRORE,
    Fatal = ERRORE,
    Forced = ERRORE,
    GestErr = ERRORE,
    GestError = ERRORE,
    GestErrore = ERRORE,
    GestErrRep = ERRORE,
    GlobalNts = ERRORE,
    info = INFORMAZIONE,
    Info = INFORMAZIONE,
    INFO_MESSAGE = INFORMAZIONE,
    Information = INFORMAZIONE,
    Informazione = INFORMAZIONE,
    Interactive = ERRORE,
    Interface = ERRORE,
    LogFile = ERRORE,
    LOGGED_S_M = ERRORE,
    MESSAGE = INFORMAZIONE,
    Message = INFORMAZIONE,
    messaggio = ERRORE,
    MessaggioSegnalazione = ERRORE,
    Mostra = ERRORE,
    MSGBOX = ERRORE,
    MsgBox = ERRORE,
    MSGBOX_ERROR = ERRORE,
    MSGBOXINFO = ERRORE,
    NONBLOCCANTE = ERRORE,
    Notification = ERRORE,
    OperationCompleted = ERRORE,
    Operatore = ERRORE,
    OPERAZIONE = ERRORE,
    s_Err = ERRORE,
    Silenzioso = ERRORE,
    SISTEMA = ERRORE,
    STATUSBAR = ERRORE,
    STOP = ERRORE,
    Success = ERRORE,
    Tecnico = ERRORE,
    Warning = ATTENZIONE,
    WarningMsg = ATTENZIONE,
    WRR = ERRORE,
}
