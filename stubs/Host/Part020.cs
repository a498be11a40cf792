// Stands in for members of the host ERP's child form and toolbar that 020 (FRMQQCKIN) uses:
// the form's look-and-feel object (DevExpress) and the toolbar's tooltip set-up under its SOLNONEX name.
namespace SytaVan
{
    public partial class FRM__CHIL
    {
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    public partial class NTSBar
    {
        public void SOLNONEXSetToolTip() { NTSSetToolTip(); }
    }
}
