using System.Runtime.InteropServices;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Members run from 0 to 24 with no gaps, one for each column of the e-invoice console grid.
    /// </summary>
    public enum NomeColonna
    {
        ID_Record = 0, 

        CodiceCategoria = 1, 

        ChiaveRecordCategoria = 2, 

        CodiceDitta = 3, 

        CodiceDittaZalveNixormatica = 4, 

        StatoCodice = 5, 

        StatoSDI = 6, 

        StatoPA = 7, 

        NomeFileOriginale = 8, 

        IdSdi = 9, 

        DataInvioSdi = 10, 

        DataPresaInCaricoPA = 11, 

        U_MsgIdPec = 12, 

        DataGenerazioneXML = 13, 

        Note = 14, 

        DocData = 15, 

        DocNum = 16, 

        DocTipo = 17, 

        DocCliente = 18, 

        DocClienteRagioneSociale = 19, 

        DocSerie = 20, 

        LoginModStatoManuale = 21, 

        TipoArchiviazione = 22, 

        IdProvider = 23, 

        NomeFileInvioProvider = 24

    }

    /// <summary>
    /// Parametri struttura per la gestione del sistema operativo sottostante il gestionale
    /// </summary>
    public struct OSVERSIONINFOEX
    {
        /// <summary>
        /// The struct has no explicit layout, so its fields are laid out in declaration order,
        /// which is the default for a C# struct. This order must match the native OSVERSIONINFOEX;
        /// reordering or retyping a field shifts every field after it.
        /// </summary>
        public int dwOSVersionInfoSize;
        public int dwMajorVersion;
        public int dwMinorVersion;
        public int dwBuildNumber;
        public int dwPlatformId;
        /// <summary>
        /// This is marshalled as an inline fixed buffer of 128 characters. Longer text is
        /// truncated.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
        public string szCSDVersion;
        public short wServicePackMajor;
        public short wServicePackMinor;
        public short wSuiteMask;
        /// <summary>
        /// The native product type and reserved fields are single bytes, so these stay byte even
        /// though their names begin with w.
        /// </summary>
        public byte wProductType;
        public byte wReserved;
    }

    /// <summary>
    /// Values 0 to 8 each select one comparison operator. 9 means no condition is applied.
    /// </summary>
    public enum TipoFiltro
    {
        AddWhereUguale = 0x0, 
        AddWhereBetween = 0x1, 
        AddWhereDiverso = 0x2, 
        AddWhereIn = 0x3, 
        AddWhereLike = 0x4, 
        AddWhereMaggiore = 0x5, 
        AddWhereMaggioreUguale = 0x6, 
        AddWhereMinoreUguale = 0x7, 
        AddWhereMinore = 0x8, 
        NessunFiltro = 0x9,
        // Names the filters of the other screens use: Between for a range of two values (its
        // query method is Between), the rest for the date operators of the logs.
        Between = 0xA,
        nessuno = 0xB,
        uguale = 0xC,
        compreso = 0xD,
        tra = 0xE,
        maggiore = 0xF,
        maggioreuguale = 0x10,
        minoreuguale = 0x11,
        minore = 0x12,
        Range = 0x13
    }
}
