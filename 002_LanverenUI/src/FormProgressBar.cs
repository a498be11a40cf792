/*
 * A small fixed-size window with a title label and a progress bar. Its wrapper members pass the
 * title, range and value straight to the two controls.
 */
using System.Windows.Forms;

namespace Lanveren.UI
{
    /// <summary>
    /// Progress window that FormParametri shows while BFLive downloads: a title and a bar,
    /// driven by BFLive's progress events.
    /// </summary>
    public class FormProgressBar : Form
    {
        private Label lblTitolo = new Label();
        private ProgressBar progressBar = new ProgressBar();

        public FormProgressBar() : this(true)
        {
        }

        /// <summary>
        /// The controls are placed at absolute bounds inside a 420×70 client area.
        /// </summary>
        public FormProgressBar(bool isConnessioneAttiva)
        {
            this.Text = "BF Live";
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ShowInTaskbar = false;
            this.ClientSize = new System.Drawing.Size(420, 70);
            lblTitolo.SetBounds(10, 8, 400, 20);
            progressBar.SetBounds(10, 34, 400, 22);
            this.Controls.Add(lblTitolo);
            this.Controls.Add(progressBar);
        }

        public string LabelProgressBar
        {
            get { return lblTitolo.Text; }
            set { lblTitolo.Text = value; }
        }

        public int MinProgressBar
        {
            get { return progressBar.Minimum; }
            set { progressBar.Minimum = value; }
        }

        public int MaxProgressBar
        {
            get { return progressBar.Maximum; }
            set { progressBar.Maximum = value; }
        }

        /// <summary>
        /// ProgressBar.Value throws outside its range, so the value is clamped first: with a 0–100
        /// range, 150 becomes 100 and -5 becomes 0. DoEvents lets the window repaint while the
        /// calling thread is busy.
        /// </summary>
        public void SetProgressBarValue(int value)
        {
            progressBar.Value = System.Math.Max(progressBar.Minimum, System.Math.Min(progressBar.Maximum, value));
            Application.DoEvents();
        }
    }
}
