using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using VelnoZo;
using Xunit;

namespace DeferredLink.Tests
{
    // 011's screens as 022's menu opens them, behind the sign-in and the module check: the session of user Admin
    // on company DEFAULT, tied to the ERP company D1 of the ERP database AZ1, and two objects open to the deferred link.
    // Messages go to the list (as the programs' silent runs keep them); the confirmations a screen asks are answered.
    public class ScreensTests : IClassFixture<SuiteDb>
    {
        private readonly SuiteDb db;

        public ScreensTests(SuiteDb db)
        {
            this.db = db;
            Assert.True(db.Creato, db.Messaggi);
            if (Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM BUS_Ditte")) == 0)
            {
                db.Valore("INSERT INTO BUS_Connessioni (AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, TipoDatabase) VALUES ('AZ1', 'ERP', @s, 'sa', '', 'AZ1', 'N', 'SQLSERVER')",
                    new SqlParameter("@s", SuiteDb.Server));
                db.Valore("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'AZ1', 'D1')");
                db.Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, Fl_Diff, TabellaGestionale, CampoRicerca, Visibile) VALUES ('ANAGRAFE_CLIENTI', 'Clienti', 'S', 'anagra', 'an_conto', 'S')");
                db.Valore("INSERT INTO BUS_Oggetti (Codice, Descrizione, Fl_Diff, TabellaGestionale, CampoRicerca, Visibile) VALUES ('DOC_MAG', 'Documenti', 'S', 'testmag', 'tm_numdoc', 'S')");
            }
            typeof(ClsFramework).GetField("gLogin", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, "Admin");
            ClsFramework.gCodiceDitta = "DEFAULT";
            ClsFramework.ForzaLettura_AziendaBusiness();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DB;
            ClsException.SetMessaggiArray(true);
        }

        private static T Campo<T>(object form, string nome)
        {
            return (T)form.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
        }

        // The handler the form joined to a control's event, called as the event calls it.
        private static void Gestore(object form, string nome, EventArgs e)
        {
            form.GetType().GetMethod(nome, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, e });
        }

        // Answers the custom message box a handler opens with the button that reads `risposta`; the texts shown.
        private static List<string> Rispondi(string risposta, Action azione)
        {
            List<string> mostrati = new List<string>();
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f is frm_Messaggio_Custom).ToList())
                {
                    mostrati.Add(((frm_Messaggio_Custom)f).Controls.OfType<TextBox>().First().Text);
                    Button b = f.Controls.Cast<Control>().SelectMany(c => c.Controls.Cast<Control>()).OfType<Button>().FirstOrDefault(x => x.Text == risposta);
                    if (b != null) b.PerformClick(); else f.Close();
                }
            };
            timer.Start();
            try { azione(); }
            finally { timer.Stop(); timer.Dispose(); }
            return mostrati;
        }

        // The newest run's rows: type, company and outcome of each, in order.
        private string Esiti()
        {
            List<string> righe = new List<string>();
            using (SqlConnection cn = new SqlConnection("Data Source=" + SuiteDb.Server + ";Initial Catalog=" + db.Nome + ";User ID=sa;Password=BusinessFile!2026"))
            using (SqlCommand cmd = new SqlCommand("SELECT TipoElab, DittaBusiness, Esito FROM DIFF_log WHERE Id_Elab = (SELECT MAX(Id_Elab) FROM DIFF_log) ORDER BY NRiga", cn))
            {
                cn.Open();
                using (SqlDataReader r = cmd.ExecuteReader())
                    while (r.Read()) righe.Add(r[0] + " " + r[1] + " " + r[2]);
            }
            return string.Join(",", righe);
        }

        // A schedule is edited, saved and deleted. Which range its object takes (dates or codes) is read from the ERP
        // database, whose connection is opened with the licence's key: with no licence that read stops (the load reports
        // it; a new schedule's button fails there), and the rest of the job goes on.
        [Fact]
        public void Schedula_ModificataSalvataConISuoiCampiEPoiEliminata()
        {
            db.Valore("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, CODINI, codFine, assMultipla, Bus_To_BF, BF_To_Bus, GiorniBefore) " +
                "VALUES (1, 'admin', 'DEFAULT', 'DOC_MAG', '', '0', '999', 'N', 'S', 'N', 0)");
            using (TorroTia.Frm_Schedula form = new TorroTia.Frm_Schedula())
            {
                form.Show();
                Application.DoEvents();
                Assert.Equal("1", Campo<RadTextBox>(form, "txtid").Text);
                Assert.Equal("DOC_MAG", Campo<RadDropDownList>(form, "cmbOggettiBusiness").SelectedValue);
                RadTextBox fine = Campo<RadTextBox>(form, "txtcodfine");
                fine.Text = "500";
                fine.DataBindings["Text"].WriteValue(); // as leaving the box writes it
                Campo<RadCheckBox>(form, "ckAssocMultipla").IsChecked = true;
                Rispondi("Sì", () => Gestore(form, "btnSalva_Click", EventArgs.Empty));

                Assert.Equal("DEFAULT|DOC_MAG|0|500|S", db.Valore(
                    "SELECT DittaBF + '|' + OggettoBusiness + '|' + CODINI + '|' + codFine + '|' + assMultipla FROM DIFF_Schedulazione"));

                Rispondi("Sì", () => Gestore(form, "btnElimina_Click", EventArgs.Empty));
                Assert.Equal(0, Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM DIFF_Schedulazione")));

                Exception fermo = Assert.Throws<TargetInvocationException>(() => Gestore(form, "btnNuovo_Click", EventArgs.Empty));
                Assert.Contains("TnetSql.ScriviConnessioneDbAlternativo", fermo.GetBaseException().StackTrace);
                form.Close();
            }
        }

        // The deleted schedule, the first and only one, leaves the screen's list.
        [Fact]
        public void Schedula_EliminataLaPrimaNonRestaInElenco()
        {
            db.Valore("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, CODINI, codFine, assMultipla, Bus_To_BF, BF_To_Bus, GiorniBefore) " +
                "VALUES (2, 'admin', 'DEFAULT', 'DOC_MAG', '', '0', '999', 'N', 'S', 'N', 0)");
            using (TorroTia.Frm_Schedula form = new TorroTia.Frm_Schedula())
            {
                form.Show();
                Application.DoEvents();
                Rispondi("Sì", () => Gestore(form, "btnElimina_Click", EventArgs.Empty));
                Assert.Equal(0, Campo<BindingSource>(form, "BindingSource1").Count);
                form.Close();
            }
        }

        [Fact]
        public void VisualizzaLog_RigheDellUltimaElaborazioneFiltratePerEsito()
        {
            clsGestione_Diff_Log log = new clsGestione_Diff_Log();
            log.begin("D1", "Admin", 0, "M");
            log.appendE(clsGestione_Diff_Log.E2, "D1", "Admin", 7, "M", "x");
            Assert.True(log.commit("D1", "Admin", 0, "M"));

            using (TorroTia.Frm_VisualizzaLog form = new TorroTia.Frm_VisualizzaLog())
            {
                form.Show();
                Application.DoEvents();
                // the load filled the runs and the warning list, so the filters are open to the user
                Assert.True(Campo<Control>(form, "pnRighePerTipo").Enabled);
                // The company list shows the ERP companies (value DittaBusiness); the user picks the session's one.
                Campo<RadDropDownList>(form, "cmbDitteBusiness").SelectedValue = "D1";
                RadGridView griglia = Campo<RadGridView>(form, "grdLog");
                Assert.Equal(3, ((List<clsDiff_log>)griglia.DataSource).Count);
                Gestore(form, "opErrori_MouseClick", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
                Assert.Equal(7, Assert.Single((List<clsDiff_log>)griglia.DataSource).CodCategoria);
                form.Close();
            }
        }

        [Fact]
        public void ElaboraLink_EsecuzioneManualeSullaDittaESullOggettoScelti()
        {
            int prima = Convert.ToInt32(db.Valore("SELECT COALESCE(MAX(Id_Elab), 0) FROM DIFF_log"));
            using (TorroTia.Frm_ElaboraLink form = new TorroTia.Frm_ElaboraLink())
            {
                form.Show();
                Application.DoEvents();
                Assert.Equal("DEFAULT", Campo<RadDropDownList>(form, "cmbDitteBusinessFile").SelectedValue);
                Assert.Equal("ANAGRAFE_CLIENTI", Campo<RadDropDownList>(form, "cmbOggettiBusiness").SelectedValue);
                Campo<RadCheckBox>(form, "chkBusToBF").IsChecked = true;
                List<string> chiesti = Rispondi("OK", () => Gestore(form, "btnSalvaEsci_Click", EventArgs.Empty));
                // the confirmation, then the closing message: 0 documents processed, 0 linked
                Assert.Equal(new[] { clsErrori.GetErrorDescription(enumErrore.Errore2509), clsErrori.GetErrorDescription(enumErrore.Errore2214, "0", "0") }, chiesti);
                form.Close();
            }
            // A manual run ("M") of the session's ERP company D1: begun and ended; the object has no ERP table linked to
            // a category yet, so no ERP document is read (reading one would need the licensed ERP connection).
            Assert.Equal(prima + 1, Convert.ToInt32(db.Valore("SELECT MAX(Id_Elab) FROM DIFF_log")));
            Assert.Equal("M D1 I1,M D1 I33", Esiti());
        }

        // The field links screen opens on the session's ERP company and the deferred-link objects; the ERP tables an
        // object's categories are linked to are listed from the ERP database, whose connection is opened with the
        // licence's key: with no licence the load stops there (reported), and no link is written.
        [Fact]
        public void AssociaCategorie_AziendaEOggetti_TabelleDelGestionaleDietroLaLicenza()
        {
            using (TorroTia.frm_DiffAssociaCategorieLink form = new TorroTia.frm_DiffAssociaCategorieLink())
            {
                form.Show();
                Application.DoEvents();
                Assert.Equal("AZ1", Campo<RadDropDownList>(form, "cmbAziendeBusiness").SelectedValue);
                Assert.Equal("ANAGRAFE_CLIENTI", Campo<RadDropDownList>(form, "cmbOggettiBusiness").SelectedValue);
                Assert.Contains(ClsException.GetListaMessaggiErrore(), m => m.Chiamante == "GetAllTables");
                form.Close();
            }
            Assert.Equal(0, Convert.ToInt32(db.Valore("SELECT COUNT(*) FROM DIFF_LinkOggettiCategorie")));
        }
    }
}
