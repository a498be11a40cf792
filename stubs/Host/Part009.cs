// Stands in for more of the host ERP's journal-entry entity CLECGPRIN, as 009 (mass registration of received
// invoices) drives it: the VAT register checks of the registration date; and of the child form FRM__CHIL.
using System.Runtime.InteropServices;

namespace SytaVan
{
    public partial class CLECGPRIN
    {
        // The VAT register of the causale for the registration year: kept as proposed; the date is
        // accepted (no register closed at that date in the stand-in) and no plafond is in use.
        public bool edRegiva1_Validated(object value, int anno, [Optional] object filler, ref bool bDataRegNonCorretta, ref bool bPlafond)
        {
            REGIVA1_DOCUMENTO = CLN__STD.NTSCInt(value);
            bDataRegNonCorretta = false;
            bPlafond = false;
            return true;
        }

        public bool edRegiva2_Validated(object value, int anno, [Optional] object filler, ref bool bDataRegNonCorretta, ref bool bPlafond)
        {
            REGIVA2_DOCUMENTO = CLN__STD.NTSCInt(value);
            bDataRegNonCorretta = false;
            bPlafond = false;
            return true;
        }
    }

    public partial class FRM__CHIL
    {
        // Whether the entity event being handled is meant for this form: a form is subscribed only to
        // its own entity's events, so every event it gets is its own.
        public bool IsMyThrowRemoteEvent() { return true; }
    }
}
