/*
 * User control base with a protected constructor that exposes message lookup by code through the
 * security class.
 */
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
  public class VELTADEX_UserControl : System.Windows.Forms.UserControl
  {
    protected VELTADEX_UserControl()
      : base()
    {

    }

    public string GetMsg(string codMsg)
    {
      return ClsSecurity.GetMsg(codMsg);
    }
  }
}
