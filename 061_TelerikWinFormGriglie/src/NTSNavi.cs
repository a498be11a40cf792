using System;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// A task of a workflow model drawn as a box in the model's layout panel: the task name as the
    /// group's caption, its activity in the label, its mail in the text. Its place (col, row), its own
    /// code and its parent's code let the model screen lay out and find the tasks; a click on any part
    /// raises click.
    /// </summary>
    public class NTSNavi : VELTADEX_UserControl
    {
        public RadGroupBox radGroupBox1;
        public RadLabel txtLabel;
        private RadLabel lblTesto;

        public int codice;
        public int padreId;
        public int nRiga;
        public int col;
        public int row;

        public event EventHandler click;

        public NTSNavi()
        {
            this.radGroupBox1 = new RadGroupBox();
            this.txtLabel = new RadLabel();
            this.lblTesto = new RadLabel();
            this.radGroupBox1.Dock = DockStyle.Fill;
            this.txtLabel.Dock = DockStyle.Top;
            this.lblTesto.Dock = DockStyle.Bottom;
            this.radGroupBox1.Controls.Add(this.lblTesto);
            this.radGroupBox1.Controls.Add(this.txtLabel);
            this.Controls.Add(this.radGroupBox1);
            this.Size = new Size(180, 80);
            this.Margin = new Padding(6);
            foreach (Control c in new Control[] { this, radGroupBox1, txtLabel, lblTesto })
                c.Click += (s, e) => click?.Invoke(this, EventArgs.Empty);
        }

        public override string Text
        {
            get { return lblTesto.Text; }
            set { lblTesto.Text = value; }
        }
    }
}
