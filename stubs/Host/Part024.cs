// Stands in for the host ERP members that 024 (FRMQQFEIM, CLEQQFEIM, CLDQQFEIM) calls on the host's classes.
using System;
using System.Data;

namespace SytaVan
{
    public partial class CLD__BASE
    {
        // The host narrows a lookup query to the agent's own records when the user is an agent with limits;
        // the host stand-in keeps no agents' limits, so the query stays as it is.
        public virtual void ZoomArtiAggWhereAgenteLimiti(string strDitta, ref string strQuery) { }
    }
}
