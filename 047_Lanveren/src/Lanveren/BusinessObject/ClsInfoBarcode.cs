/*
 * Pairs a barcode string with category and mapping codes, and compares read barcode results by
 * their Value alone, so duplicate reads can be dropped.
 */
using System.Collections.Generic;
using Vintasoft.Barcode;

namespace Lanveren.BusinessObject
{
    internal class ClsInfoBarcode
    {
        public string Barcode { get; set; }
        public int CodCategoria { get; set; }
        public string DescrCategoria { get; set; }
        public int CodMappatura { get; set; }
    }
    internal class CompareBarcodeInfo : System.Collections.Generic.IEqualityComparer<Vintasoft.Barcode.IBarcodeInfo>
    {
        public bool Equals(IBarcodeInfo x, IBarcodeInfo y)
        {
            if (x.Value == y.Value)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Every result hashes to 0, so hash-based lookups settle each match through Equals.
        /// </summary>
        public int GetHashCode(IBarcodeInfo codeh)
        {
            return 0;
        }
    }
}
