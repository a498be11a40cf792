/*
 * Adds extra string properties to FW_MessaggiLing so that rows from the joined message queries,
 * which return columns beyond the table's own, have matching properties.
 */
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public partial class FW_MessaggiLing
    {
        public string codMsg { get; set; }
        public string Livelli1e2 { get; set; }
        public string Livello3 { get; set; }
        public string Livello1{ get; set; }
        public string Livello2 { get; set; }
        public string Tipo { get; set; }
        public string NomeProp { get; set; }
        public string TestoIta { get; set; }
    }
}
