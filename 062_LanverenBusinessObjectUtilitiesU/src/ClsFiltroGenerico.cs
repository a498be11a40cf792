/*
 * Describes one serializable filter condition and offers two static helpers. The condition holds
 * an expression, type, operator, one or two values, a name, an alias, a select field, a suffix and
 * three integer codes. One helper maps an SQL type name to SqlDbType, and the other tells whether
 * an operator string is accepted. The helpers read no instance state, so they can be called
 * without any filter instance.
 */
using System.Data;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    [System.Serializable]
    public class ClsFiltroGenerico
    {
        private string expression;

        public string Expression
        {
            get { return expression; }
            set { expression = value; }
        }
        private Tipo tipo;

        public Tipo Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }
        private string operatore;

        public string Operatore
        {
            get { return operatore; }
            set { operatore = value; }
        }
        /// <summary>
        /// These three start as empty strings, so reading them before assignment gives "" rather
        /// than null. Expression, Operatore, NomeFiltro, Valore and Valore2 return null until set.
        /// </summary>
        private string suffisso = string.Empty;
        private string _alias = string.Empty;
        private string _campoSelect = string.Empty;

        private string nomeFiltro;

        public string NomeFiltro
        {
            get { return nomeFiltro; }
            set { nomeFiltro = value; }
        }
        public string Suffisso
        {
            get
            { return suffisso; }
            set
            {
                suffisso = value;
            }
        }

        public string Alias
        {
            get
            { return _alias; }
            set
            {
                _alias = value;
            }
        }

        public string CampoSelect
        {
            get
            {
                return _campoSelect;
            }
            set
            {
                _campoSelect = value;
            }
        }
        private string valore;

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }
        private string valore2;
        public string Valore2
        {
            get { return valore2; }
            set { valore2 = value; }
        }


        private int codTabBase;

        public int CodTabBase
        {
            get { return codTabBase; }
            set { codTabBase = value; }
        }

        private int codCategoria;

        public int CodCategoria
        {
            get { return codCategoria; }
            set { codCategoria = value; }
        }

        private int progressivo;

        public int Progressivo
        {
            get { return progressivo; }
            set { progressivo = value; }
        }


        /// <summary>
        /// Matching ignores case and surrounding spaces, so " NVarChar " becomes "nvarchar" and
        /// returns SqlDbType.NVarChar. A null tipo throws at Trim, so callers must pass a string.
        /// </summary>
        public static SqlDbType GetSqlDbType(string tipo)
        {
            switch (tipo.Trim().ToLower())
            {
                case "datetime":
                    return SqlDbType.DateTime;
                case "float":
                    return SqlDbType.Float;
                case "int":
                    return SqlDbType.Int;
                case "nvarchar":
                    return SqlDbType.NVarChar;
                case "smallint":
                    return SqlDbType.SmallInt;
                case "text":
                    return SqlDbType.Text;
                case "varbinary":
                    return SqlDbType.VarBinary;
                case "nchar":
                    return SqlDbType.NChar;
                case "varchar":
                    return SqlDbType.VarChar;
                // Any name outside the nine listed, such as "decimal" or "bit", falls back to
                // SqlDbType.Variant instead of failing.
                default:
                    return SqlDbType.Variant;
            }
        }

        /// <summary>
        /// Returns true only for the seven operators listed below. " Between " and "CONTIENE" pass,
        /// while "&lt;&gt;" or "like" return false.
        /// </summary>
        public static bool checkopertoreFiltro(string operatore)
        {
            // Normalising first means the cases need only lower-case spellings; as in
            // GetSqlDbType, a null operator throws before the switch.
            operatore = operatore.Trim().ToLower();

            switch (operatore)
            {
                case "=":

                    return true;
                case "contiene":

                    return true;
                case "between":
                    return true;
                case "<=":
                    return true;
                case "<":
                    return true;
                case ">":
                    return true;
                case ">=":
                    return true;
                default:

                    return false;
            }
        }

    }
}
