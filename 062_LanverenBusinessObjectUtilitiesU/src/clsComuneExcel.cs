/*
 * Holds constants for a spreadsheet import template: the worksheet name and the starting cell (row
 * 3, column A). It also has a decimal character-width factor and a set of integer codes whose
 * names refer to border, line and alignment settings.
 */
namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ClsComuneExcel
    {
        public const string NOME_WOORKSHEET = "BusinessFile_Modello_Import";
        public const int ID_RIGA_PARTENZA = 3;
        public const string ID_COLONNA_PARTENZA = "A";


        public const decimal E_LARGH_CHAR = 1.9m;


        public const int E_XLDIAGONALDOWN = 5;
        public const int E_XLNONE = -4142;
        public const int E_XLDIAGONALUP = 6;
        public const int E_XLEDGELEFT = 7;
        public const int E_XLCONTINOUS = 1;
        public const int E_XLTHIN = 2;
        public const int E_XLAUTOMATIC = -4105;
        public const int E_XLEDGETOP = 8;
        public const int E_XLEDGEBOTTOM = 9;
        public const int E_XLEDGERIGHT = 10;
        public const int E_XLINSIDEVERTICAL = 11;
        public const int E_XLINSIDEHORIZONTAL = 12;
        public const int E_XLCENTER = -4108;

    }
}
