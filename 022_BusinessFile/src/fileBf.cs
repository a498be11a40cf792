/*
 * Starts the desktop application and provides two small helpers. Main prepares rendering and the
 * framework, registers a process-exit handler, then shows a splash screen whose constructor checks
 * the database connection and offers a connection-parameters dialog if it fails. If the connection
 * still fails, a static exit flag makes Main return without opening the main MDI form; otherwise
 * the splash runs the database update and shows progress text. One helper forwards event arguments
 * to a method found by reflection, and the other saves the first panorama tile group whenever a
 * tile drag stops.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using RegistrazioneBF;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
#pragma warning disable CS1591

namespace BusinessFile
{
  /// <summary>
  /// Pairs a reflected method with its target object so Invoke can be attached as an ordinary event
  /// handler.
  /// </summary>
  public class MethodAndSource
  {
    private MethodInfo method;
    private object source;

    public MethodAndSource(MethodInfo _method, object _source)
    {
      method = _method;
      source = _source;
    }

    public void Invoke(object _sender, EventArgs _args)
    {
      // The sender is discarded and only the event arguments are passed, so the method must take
      // exactly one parameter that accepts them.
      method.Invoke(source, new object[1]{ _args });
    }
  }

  public class CustomTileDragDropService : TileDragDropService
  {
    private RadPanoramaElement radOwner;

    public CustomTileDragDropService(RadPanoramaElement owner)
      : base(owner)
    {
      radOwner = owner;
    }

    protected override void OnStopped()
    {
      // Only the group at index 0 is saved; if it is not a TileGroupElement the cast gives null
      // and nothing is saved.
      TileGroupElement element = radOwner.Groups[0] as TileGroupElement;
      if (element != null)
        frmMDI.SaveRadPanorama(element);
      base.OnStopped();
    }
  }

  public class frmSplashScreen : VELTADEX_ShapedForm
  {
    public static frmSplashScreen form;
    /// <summary>
    /// The constructor sets this flag when no working connection is obtained; ShowSplashScreen
    /// copies it into the static flag that Main checks.
    /// </summary>
    public bool isForzaUscita = false;
    public static bool IsForzaUscita = false;
    private IContainer components = null;
    private RadLabel radLabel3;
    private RadLabel radLabel2;
    private RadLabel lblLoadingMessage;
    private RadLabel lblVersione;

    private frmSplashScreen()
    {
      RadControl.EnableDpiScaling = false;
      InitializeComponent();
      radLabel2.Text = string.Format("2009-{0} LanveRen Srl Tutti diritti sono riservati", DateTime.Now.Year);
      // The connection check runs inside the constructor, so any parameters dialog appears before
      // the splash is shown.
      if (!ControlloConnessioneDb())
      {
        this.isForzaUscita = true;
      }
      else
      {
        this.lblVersione.Text = ClsFramework.VersioneConFix_StringConPunto() + " " + ClsFramework.PlatformType();
        this.lblLoadingMessage.Text = null;
      }
    }

    /// <summary>
    /// Startup stops right after construction on a failed connection; otherwise it shows the splash
    /// and runs both loading steps in order.
    /// </summary>
    public static void ShowSplashScreen()
    {
      form = new frmSplashScreen();
      frmSplashScreen.IsForzaUscita = form.isForzaUscita;
      if (form.isForzaUscita)
        return;
      form.TopLevel = true;
      form.Show();
      if (frmSplashScreen.IsForzaUscita)
        return;
      frmSplashScreen.LaunchExecution1();
      if (frmSplashScreen.IsForzaUscita)
        return;
      frmSplashScreen.LaunchExecution2();
    }

    private void InitializeComponent()
    {
      ComponentResourceManager resourceManager = new ComponentResourceManager(typeof (frmSplashScreen));
      this.radLabel2 = new RadLabel();
      this.lblLoadingMessage = new RadLabel();
      this.radLabel3 = new RadLabel();
      this.lblVersione = new RadLabel();
      ((ISupportInitialize) this.radLabel2).BeginInit();
      ((ISupportInitialize) this.lblLoadingMessage).BeginInit();
      this.lblLoadingMessage.SuspendLayout();
      ((ISupportInitialize) this.radLabel3).BeginInit();
      ((ISupportInitialize) this.lblVersione).BeginInit();
      this.SuspendLayout();
      this.radLabel2.AutoSize = false;
      this.radLabel2.Location = new Point(12, 216);
      this.radLabel2.Name = "radLabel2";
      this.radLabel2.Size = new Size(155, 44);
      this.radLabel2.TabIndex = 2;
      this.radLabel2.Text = "2009-xxxx LanveRen Srl Tutti diritti sono riservati";
      this.lblLoadingMessage.AutoSize = false;
      this.lblLoadingMessage.Controls.Add(this.radLabel3);
      this.lblLoadingMessage.Font = new Font("Segoe UI", 9f);
      this.lblLoadingMessage.Location = new Point(12, 158);
      this.lblLoadingMessage.Name = "lblLoadingMessage";
      this.lblLoadingMessage.Size = new Size(231, 53);
      this.lblLoadingMessage.TabIndex = 1;
      this.lblLoadingMessage.Text = "Caricamento in corso...";
      this.lblLoadingMessage.TextAlignment = ContentAlignment.TopLeft;
      ((RadLabelElement) this.lblLoadingMessage.GetChildAt(0)).TextAlignment = ContentAlignment.TopLeft;
      ((RadItem) this.lblLoadingMessage.GetChildAt(0)).Text = "Caricamento in corso...";
      ((RadLabelElement) this.lblLoadingMessage.GetChildAt(0)).Font = new Font("Segoe UI", 9f);
      this.radLabel3.AutoSize = false;
      this.radLabel3.Font = new Font("Segoe UI", 9f);
      this.radLabel3.Location = new Point(3, 100);
      this.radLabel3.Name = "radLabel3";
      this.radLabel3.Size = new Size(236, 19);
      this.radLabel3.TabIndex = 3;
      this.radLabel3.Text = "Tutti i diritti sono riservati";
      this.lblVersione.Font = new Font("Segoe UI", 9f);
      this.lblVersione.Location = new Point(12, 133);
      this.lblVersione.Name = "lblVersione";
      this.lblVersione.Size = new Size(95, 19);
      this.lblVersione.TabIndex = 0;
      this.lblVersione.Text = "Versione: 0.0.0.0";
      this.AutoScaleDimensions = new SizeF(6f, 13f);
      this.AutoScaleMode = AutoScaleMode.Font;
      this.BackgroundImage = (Image) resourceManager.GetObject("$this.BackgroundImage");
      this.BackgroundImageLayout = ImageLayout.None;
      this.ClientSize = new Size(600, 350);
      this.Controls.Add(this.radLabel2);
      this.Controls.Add(this.lblVersione);
      this.Controls.Add(this.lblLoadingMessage);
      this.DoubleBuffered = true;
      this.Icon = (Icon) resourceManager.GetObject("$this.Icon");
      this.Name = nameof (frmSplashScreen);
      this.Text = "Business File";
      ((ISupportInitialize) this.radLabel2).EndInit();
      ((ISupportInitialize) this.lblLoadingMessage).EndInit();
      this.lblLoadingMessage.ResumeLayout(false);
      ((ISupportInitialize) this.radLabel3).EndInit();
      ((ISupportInitialize) this.lblVersione).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();
    }

    /// <summary>
    /// Returns true when creating and testing the connection both succeed. On failure it shows the
    /// parameters dialog modally, then retests once, calling only TestConnessione.
    /// </summary>
    private static bool ControlloConnessioneDb()
    {
      bool connessioneFallita = false;
      connessioneFallita = !ClsFramework.CreaConnessioneAlDb(true);
      if (!connessioneFallita)
        connessioneFallita = !ClsFramework.TestConnessione();
      if (connessioneFallita)
      {
        Frm_ParametriConnessione parametriConnessione = new Frm_ParametriConnessione();
        parametriConnessione.WindowState = FormWindowState.Normal;
        parametriConnessione.ShowDialog();
        parametriConnessione.Dispose();
        connessioneFallita = !ClsFramework.TestConnessione();
        if (connessioneFallita)
          return false;
      }
      return true;
    }

    private static void LaunchExecution1()
    {
      frmSplashScreen.form.lblLoadingMessage.Text = "Caricamento database...";
      // Processes pending messages so the new status text is painted before the blocking database
      // update.
      Application.DoEvents();
      if (!ClsSecurity.AggiornaDatabaseFix(out string _exception))
        Utility.ClsException.GestException("Errore in aggiornamento database. Exception: " + _exception, Utility.enumErrorType.error, "LaunchExecution1");
      // The version label is read again after the update, so it shows the state that follows it.
      frmSplashScreen.form.lblVersione.Text = ClsFramework.VersioneConFix_StringConPunto() + " " + ClsFramework.PlatformType();
      System.Threading.Thread.Sleep(1000);
    }

    private static void LaunchExecution2()
    {
      frmSplashScreen.form.lblLoadingMessage.Text = "Caricamento procedure framework...";
      Application.DoEvents();
    }

    /// <summary>
    /// Relies on the static form set by ShowSplashScreen; calling it earlier dereferences null.
    /// </summary>
    public static void CloseDialog()
    {
      form.Close();
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && this.components != null)
        this.components.Dispose();
      base.Dispose(disposing);
    }
  }

  internal static class Program
  {
    [DllImport("user32.dll")]
    private static extern bool SetProcessDPIAware();

    [STAThread]
    private static void Main(string[] args)
    {
      // The wait cursor is restored in finally whether startup completes, exits early or throws.
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
      try
      {
        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false);
        ClsSecurity.InizializzaFramework();
        // Registered before the splash, so exit cleanup also runs when the splash forces an early
        // return.
        AppDomain.CurrentDomain.ProcessExit += new EventHandler(CurrentDomain_ProcessExit);
        frmSplashScreen.ShowSplashScreen();
        if (frmSplashScreen.IsForzaUscita)
          return;
        // Blocks until the main form closes.
        Application.Run(new frmMDI());
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.error, "Main");
      }
      finally
      {
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
      }
    }

    private static void CurrentDomain_ProcessExit(object sender, EventArgs e)
    {
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
      try
      {
        // Logs the application close, then clears the application's files; any exception goes to
        // the shared error handler.
        ClsGDPR_Log.InsertLogChiudi(Utility.ClsStrutture.enumTipoProvenienzaLog.BF);
        ClsGestoreFiles.ClearApp();
      }
      catch (Exception ex)
      {
        Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.error, "CurrentDomain_ProcessExit");
      }
      finally
      {
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
      }
    }
  }
}
