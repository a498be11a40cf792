/*
 * Builds a throwaway fixed dialog at a given screen position, shows it modally, and returns the
 * button that closed it together with the typed text.
 */
using System.Drawing;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Asks for one line of text (prompt, title, default text, position on screen) and hands back the
    /// button pressed and the text as an InputBoxResult.
    /// </summary>
    public static class InputBox
    {
        public static InputBoxResult Show(string prompt, string title, string defaultResponse, int xPos, int yPos)
        {
            // The using block disposes the form and its controls once the result has been read.
            using (Form frm = new Form())
            {
                Label lbl = new Label { Text = prompt, Location = new Point(10, 10), AutoSize = true };
                TextBox txt = new TextBox { Text = defaultResponse, Location = new Point(10, 34), Width = 300 };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(154, 66) };
                Button annulla = new Button { Text = "Annulla", DialogResult = DialogResult.Cancel, Location = new Point(235, 66) };
                frm.Text = title;
                frm.FormBorderStyle = FormBorderStyle.FixedDialog;
                frm.MinimizeBox = frm.MaximizeBox = false;
                // Manual placement is needed because the default placement would ignore the
                // Location set next.
                frm.StartPosition = FormStartPosition.Manual;
                frm.Location = new Point(xPos, yPos);
                frm.ClientSize = new Size(320, 100);
                frm.Controls.AddRange(new Control[] { lbl, txt, ok, annulla });
                frm.AcceptButton = ok;
                frm.CancelButton = annulla;
                InputBoxResult ret = new InputBoxResult();
                ret.ReturnCode = frm.ShowDialog();
                // Only OK carries the text; Annulla, Esc or closing the window give an empty
                // string even when a default was supplied.
                ret.Text = ret.ReturnCode == DialogResult.OK ? txt.Text : string.Empty;
                return ret;
            }
        }
    }
}
