// Stand-in for Telerik UI for WinForms: what RadForm and RadDateTimePicker do for the screens that the main
// program (022) opens as MDI children and dialogs.
using System;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
  public partial class RadForm
  {
    // A form that closes itself in Load is disposed; Mono still raises its first LocationChanged after Load, and its
    // MDI window manager then reaches for the parent that the closed child no longer has.
    protected override void OnLocationChanged(EventArgs e) { if (!IsDisposed) base.OnLocationChanged(e); }
  }

  public partial class RadDateTimePicker
  {
    // Mono still delivers the pointer moves queued for a closed dialog's picker after the dialog is disposed; the
    // disposed picker has no window to track them with.
    protected override void WndProc(ref Message m) { if (!IsDisposed || m.Msg != 0x200) base.WndProc(ref m); }
  }
}
