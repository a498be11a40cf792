using System.Collections.Generic;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// One state of a workflow activity (the letter stored in Stato) and its caption, for the grids' combo columns.
    /// </summary>
    public class StatoWorkFlow
    {
        public string StatoValue { get; set; }
        public string StatoDecodifica { get; set; }

        /// <summary>
        /// The states an activity takes: A open, C closed.
        /// </summary>
        public static List<StatoWorkFlow> GetAllDecodificaStatoWF()
        {
            return new List<StatoWorkFlow>
            {
                new StatoWorkFlow { StatoValue = "A", StatoDecodifica = "Aperta" },
                new StatoWorkFlow { StatoValue = "C", StatoDecodifica = "Chiusa" }
            };
        }
    }
}
