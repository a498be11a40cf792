/*
 * Pairs a start date and an end date as non-nullable DateTime values.
 */
using System;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ProgressivoData
    {
        public DateTime DataInizio { get; set; }
        public DateTime DataFine { get; set; }
    }
}
