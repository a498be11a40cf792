/*
 * Builds a message window entirely in code. The constructor sizes the window, picks a system icon
 * from the error type, fills a read-only message box and an optional input box, then adds the
 * buttons for the requested layout. Each click handler stores its DialogResultBF in ret and the
 * typed text in retInserita, then closes. OnFormClosing fills in ret when the window is closed any
 * other way. Callers read both fields after the form closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Finestra dei messaggi del programma: il testo, l'icona del tipo di messaggio, i pulsanti
    /// scelti con MessageBoxButtonsBF e, se richiesto, una casella in cui l'utente scrive un testo.
    /// La risposta è in ret, il testo scritto in retInserita.
    /// </summary>
    public partial class frm_Messaggio_Custom : Form
    {
        /// <summary>
        /// Stays None until a button is clicked. OnFormClosing relies on this to tell a button
        /// close from a window close.
        /// </summary>
        public DialogResultBF ret = DialogResultBF.None;
        public string retInserita = string.Empty;

        private readonly TextBox txtMessaggio = new TextBox();
        private readonly TextBox txtInserita = new TextBox();
        private readonly PictureBox picIcona = new PictureBox();
        private readonly FlowLayoutPanel pnlPulsanti = new FlowLayoutPanel();

        /// <summary>
        /// The shorter overloads default to the information icon, centred text and no input box.
        /// </summary>
        public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo)
            : this(messaggio, tipo, enumErrorType.INFORMAZIONE, false, false)
        {
        }

        public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo, enumErrorType tipoErrore)
            : this(messaggio, tipo, tipoErrore, false, false)
        {
        }

        public frm_Messaggio_Custom(string messaggio, MessageBoxButtonsBF tipo, enumErrorType tipoErrore, bool bAllineaTestoSinistra, bool bEditing)
        {
            Text = "Business File";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            // The input box needs the extra 40 pixels. The button panel is placed from this height
            // further down, so ClientSize must be set before it.
            ClientSize = new Size(480, bEditing ? 240 : 200);

            picIcona.SetBounds(12, 12, 32, 32);
            // ERRORE and ATTENZIONE get their own icons. Every other enumErrorType value shows the
            // information icon.
            picIcona.Image = (tipoErrore == enumErrorType.ERRORE ? SystemIcons.Error
                            : tipoErrore == enumErrorType.ATTENZIONE ? SystemIcons.Warning
                            : SystemIcons.Information).ToBitmap();

            txtMessaggio.SetBounds(56, 12, 412, 130);
            txtMessaggio.Multiline = true;
            txtMessaggio.ReadOnly = true;
            txtMessaggio.BorderStyle = BorderStyle.None;
            txtMessaggio.BackColor = BackColor;
            txtMessaggio.ScrollBars = ScrollBars.Vertical;
            txtMessaggio.TabStop = false;
            txtMessaggio.TextAlign = bAllineaTestoSinistra ? HorizontalAlignment.Left : HorizontalAlignment.Center;
            // CRLF is first turned into LF so it is not doubled, then every LF becomes
            // Environment.NewLine, which the multiline TextBox needs to break lines. A null
            // message shows as empty.
            txtMessaggio.Text = (messaggio ?? string.Empty).Replace("\r\n", "\n").Replace("\n", Environment.NewLine);

            txtInserita.SetBounds(56, 150, 412, 24);
            txtInserita.Visible = bEditing;

            pnlPulsanti.FlowDirection = FlowDirection.RightToLeft;
            // The panel top sits 44 pixels above the bottom edge: at 156 for a height of 200, or
            // at 196 for 240, which is below the input box ending at 174.
            pnlPulsanti.SetBounds(12, ClientSize.Height - 44, 456, 36);

            Controls.Add(picIcona);
            Controls.Add(txtMessaggio);
            Controls.Add(txtInserita);
            Controls.Add(pnlPulsanti);

            // Buttons are added right to left, so the last one added is the leftmost.
            switch (tipo)
            {
                case MessageBoxButtonsBF.OKCancel:
                    AggiungiPulsanti(new[] { "Annulla", "OK" }, new[] { DialogResultBF.Cancel, DialogResultBF.OK });
                    break;
                case MessageBoxButtonsBF.AbortRetryIgnore:
                    AggiungiPulsanti(new[] { "Ignora", "Riprova", "Interrompi" }, new[] { DialogResultBF.Ignore, DialogResultBF.Retry, DialogResultBF.Abort });
                    break;
                case MessageBoxButtonsBF.YesNoCancel:
                case MessageBoxButtonsBF.OptionCancelVersion:
                    AggiungiPulsanti(new[] { "Annulla", "No", "Sì" }, new[] { DialogResultBF.Cancel, DialogResultBF.No, DialogResultBF.Yes });
                    break;
                case MessageBoxButtonsBF.YesNo:
                    AggiungiPulsanti(new[] { "No", "Sì" }, new[] { DialogResultBF.No, DialogResultBF.Yes });
                    break;
                case MessageBoxButtonsBF.RetryCancel:
                    AggiungiPulsanti(new[] { "Annulla", "Riprova" }, new[] { DialogResultBF.Cancel, DialogResultBF.Retry });
                    break;
                case MessageBoxButtonsBF.OptionCorrenteTutteAnnulla:
                    AggiungiPulsanti(new[] { "Annulla", "Tutte", "Corrente" }, new[] { DialogResultBF.Cancel, DialogResultBF.Tutte, DialogResultBF.Yes });
                    break;
                default:
                    AggiungiPulsanti(new[] { "OK" }, new[] { DialogResultBF.OK });
                    break;
            }
        }

        private void AggiungiPulsanti(string[] testi, DialogResultBF[] risposte)
        {
            for (int i = 0; i < testi.Length; i++)
            {
                // Copied into a variable declared inside the loop, so each click handler captures
                // its own result instead of the shared loop index.
                DialogResultBF risposta = risposte[i];
                Button b = new Button { Text = testi[i], Width = 90, Height = 28 };
                b.Click += (s, e) =>
                {
                    ret = risposta;
                    retInserita = txtInserita.Text;
                    Close();
                };
                pnlPulsanti.Controls.Add(b);
                // && binds tighter than ||, so a Cancel button always becomes CancelButton and a
                // No button does so only if none is set yet. With YesNoCancel, Annulla is added
                // first and Esc stays on it; with YesNo, Esc maps to No.
                if (risposta == DialogResultBF.Cancel || risposta == DialogResultBF.No && CancelButton == null)
                    CancelButton = b;
                // The last button added is the leftmost and becomes AcceptButton, so Enter picks
                // OK, Sì, Riprova, Interrompi or Corrente.
                if (i == testi.Length - 1)
                    AcceptButton = b;
            }
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // Closing with the window button counts as Cancel (or the single OK).
            if (ret == DialogResultBF.None)
                ret = pnlPulsanti.Controls.Count == 1 ? DialogResultBF.OK : DialogResultBF.Cancel;
            base.OnFormClosing(e);
        }
    }
}
