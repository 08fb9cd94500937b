/*
 * Exercises Enc's windows and services after License.Init, using a registry key under the current
 * user and databases built from Enc.sql that the class deletes. The constructor creates the
 * database first, then points the licence's configuration at the test key, records the database
 * name there and rereads it before Declarations opens the connection. Tests drive forms by finding
 * controls by name and close any modal window those forms open with ChiudendoModali. Dichiarazioni
 * seeds two declarations for the search tests.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Enc;
using Enc.Common;
using Enc.Forms.Enc;
using EncModel.Common;
using EncModel.Services;
using LicenseManager;
using Microsoft.Win32;
using Xunit;
using static CSharp.Tests.Ambiente;

namespace CSharp.Tests
{
    // Enc's jobs behind the licence check (License.Init as Main does, no License.Check), on a registry key and
    // a database that the tests own and delete.
    [Collection("Declarations")]
    public class EncTests : IDisposable
    {
        /// <summary>
        /// This key belongs to the tests; Dispose deletes it with its subkeys.
        /// </summary>
        const string CHIAVE = @"Software\Misanor\CSharp.Tests";
        const string CF = "80012345678";
        /// <summary>
        /// Holds every database file made by Database(), each deleted in Dispose.
        /// </summary>
        readonly List<string> database = new List<string>();

        public EncTests()
        {
            string db = Database(); // first: it runs Avvio, beside which License reads the product list
            License.Init(ProductInfo.ProductType.EntiNonCommerciali);
            // This is set before saving, so the database name below is stored under the test key
            // and ProductConfiguration.Init rereads it from there.
            License.CurrentProductInfo.PathConfig = CHIAVE;
            ProductConfiguration.Current.SaveConfiguration(ProductConfiguration.CONF_NAME_NOME_DATABASE, db);
            ProductConfiguration.Init();
            Declarations.InizializzaConnessioneDatabase();
        }

        public void Dispose()
        {
            // With false, no exception is thrown if the key was never created.
            Registry.CurrentUser.DeleteSubKeyTree(CHIAVE, false);
            ProductSettings.Init();
            database.ForEach(File.Delete);
        }

        string Database()
        {
            // Each call adds a new file, so one test can own several databases.
            database.Add(NuovoDatabase().DatabaseName);
            return database.Last();
        }

        [Fact]
        public void LoginAccettaLUtenteDelReadmeERifiutaUnaPasswordErrata()
        {
            using (var login = new frmLogIn())
            {
                RisorseGlobali.frmLogIn = login;
                login.Show();
                C<TextBox>(login, "txtUsername").Text = "admin";
                C<TextBox>(login, "txtPassword").Text = "errata";
                // A wrong password opens exactly one modal window, titled Accesso; the login stays
                // visible and no frmMain opens.
                Assert.Equal("Accesso", Assert.Single(ChiudendoModali(C<Button>(login, "btnAccedi").PerformClick)).Text);
                Assert.True(login.Visible);
                Assert.Empty(Application.OpenForms.OfType<frmMain>());

                C<TextBox>(login, "txtPassword").Text = "admin";
                C<Button>(login, "btnAccedi").PerformClick();
                // The right password opens frmMain and hides the login; disposing frmMain at the
                // end of the block closes it.
                using (frmMain main = Application.OpenForms.OfType<frmMain>().Single())
                {
                    Assert.False(login.Visible);
                    Assert.StartsWith("Utente attualmente connesso:admin ", C<Label>(main, "lblDescrizioneLogIn").Text);
                    // Load applied the updates.
                    Assert.Equal(AggiornamentiVersione.Versione, EncConfiguration.GetConfiguration()["Versione"]);
                }
            }
        }

        [Fact]
        public void CambioPasswordSoloConLaPasswordAttuale()
        {
            Assert.True(Security.ControllaUsername("admin", "admin"));
            using (var frm = new frmModificaPassword())
            {
                frm.Show();
                C<TextBox>(frm, "txtPasswordAttuale").Text = "errata";
                C<TextBox>(frm, "txtNuovaPassword").Text = "nuova";
                C<TextBox>(frm, "txtConfermaPassword").Text = "nuova";
                // The wrong current password gets one message and leaves the password unchanged.
                Assert.Single(ChiudendoModali(C<Button>(frm, "btnConferma").PerformClick));
                Assert.True(Security.ControllaUsername("admin", "admin"));

                C<TextBox>(frm, "txtPasswordAttuale").Text = "admin";
                // With the right current password the change goes through; each test's fresh
                // database keeps the altered admin password away from other tests.
                Assert.Single(ChiudendoModali(C<Button>(frm, "btnConferma").PerformClick));
            }
            Assert.False(Security.ControllaUsername("admin", "admin"));
            Assert.True(Security.ControllaUsername("admin", "nuova"));
        }

        [Fact]
        public void NomeEnteSalvatoERiletto()
        {
            using (var frm = new frmConfiguration())
            {
                frm.Show();
                C<TextBox>(frm, "txtNomeEnte").Text = "Comune d'Esempio";
                // The value is saved and the window disposed, then reread through a new window, so
                // it must come from the database.
                C<Button>(frm, "btnSalva").PerformClick();
            }
            Assert.Equal("Comune d'Esempio", EncConfiguration.GetConfiguration()["NomeComune"]);
            using (var frm = new frmConfiguration())
            {
                frm.Show();
                Assert.Equal("Comune d'Esempio", C<TextBox>(frm, "txtNomeEnte").Text);
            }
        }

        [Fact]
        public void LicenzaComunaleCambiaDatabaseEApplicaGliAggiornamenti()
        {
            string dbComune = Database();
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(CHIAVE))
            {
                // Registers one communal licence whose database is the second file;
                // ProductConfiguration.Init rereads the key.
                key.SetValue("LicenzaComuni", "1");
                key.SetValue("NomeComune1", "Esempio");
                key.SetValue("NomeDatabase1", dbComune);
            }
            ProductConfiguration.Init();
            using (var main = new frmMain())
            {
                var licenza = (ToolStripMenuItem)C<MenuStrip>(main, "menuStrip").Items.Find("tlsiLicenza", false)[0];
                // Before the licence is chosen, the configuration has no Versione column.
                Assert.False(EncConfiguration.GetConfiguration().Table.Columns.Contains("Versione"));
                // The first entry of the licence menu selects the commune: Declarations.DB moves
                // to its file, and the label shows the commune's name in capitals.
                licenza.DropDownItems[0].PerformClick();
                Assert.Equal(dbComune, Declarations.DB.DatabaseName);
                Assert.Equal("Licenza Selezionata: ESEMPIO", C<Label>(main, "lblLicenzaSelezionata").Text);
            }
            // A fresh database is brought to the program's version; a current one stays as it is.
            Assert.Equal(AggiornamentiVersione.Versione, EncConfiguration.GetConfiguration()["Versione"]);
            // Applying the updates again to a current database leaves the version unchanged.
            AggiornamentiVersione.Applica();
            Assert.Equal(AggiornamentiVersione.Versione, EncConfiguration.GetConfiguration()["Versione"]);
        }

        /// <summary>
        /// Seeds two declarations whose three buildings all lie on sheet 12: declaration 1 has
        /// categories B01 and C02, and declaration 2 has A02 and the only QuadroCD row.
        /// </summary>
        void Dichiarazioni()
        {
            Declarations.DB.ExecQry("INSERT INTO Frontespizio (IDFrontespizio, CodiceFiscale, Denominazione) VALUES (1, '" + CF + "', 'PARROCCHIA DI SAN ROCCO'), (2, '01234567890', 'CIRCOLO CULTURALE')");
            Declarations.DB.ExecQry("INSERT INTO QuadroA (IDQuadroA, IDFrontespizio, ProgressivoModulo, ImmNumeroOrdine, ImmFoglio, ImmCatQual) VALUES (1, 1, 1, 1, '12', 'B01'), (2, 1, 1, 2, '12', 'C02'), (3, 2, 1, 1, '12', 'A02')");
            Declarations.DB.ExecQry("INSERT INTO QuadroCD (IDQuadroCD, IDFrontespizio, ProgressivoModulo) VALUES (1, 2, 1)");
        }

        [Fact]
        public void ComandoEsploraDatiCFApreLaRicercaSulCodiceFiscale()
        {
            Dichiarazioni();
            // Written before the start, as by another product's ProductLink.SendAction.
            string comandi = Path.Combine(Path.GetDirectoryName(typeof(ProductLink).Assembly.Location), ProductLink.FILE_COMANDI);
            File.WriteAllText(comandi, ProductLink.ENC_CMD_ESPLORA_DATI_CF + "," + CF + "\r\n");
            try
            {
                string filtro = null, trovati = null;
                int quadriA = 0;
                bool altroThread = true;
                // frmMain runs inside ChiudendoModali. The loop pumps messages so the form and the
                // closing timer can work, and it ends when the guard has read the search window or
                // after 20 seconds.
                var aperte = ChiudendoModali(() =>
                {
                    using (new frmMain())
                    {
                        for (DateTime fine = DateTime.Now.AddSeconds(20); filtro == null && DateTime.Now < fine; Thread.Sleep(10))
                        {
                            Application.DoEvents();
                        }
                    }
                }, f =>
                {
                    // Records whether the window belongs to another thread; false means it was
                    // opened on the test's thread.
                    altroThread = f.InvokeRequired;
                    filtro = C<TextBox>(f, "txtFiltroCodiceFiscale").Text;
                    trovati = C<Label>(f, "lblNumeroDichiarazioni").Text;
                    quadriA = C<DataGridView>(f, "grdQuadroA").Rows.Count;
                });
                // Exactly one modal window opened: the search, with the tax code as its filter,
                // one declaration found and two QuadroA rows.
                Assert.IsType<frmExploreData>(Assert.Single(aperte));
                Assert.False(altroThread);
                Assert.Equal(CF, filtro);
                Assert.Equal("1", trovati);
                Assert.Equal(2, quadriA);
            }
            finally
            {
                // The file is removed even when an assertion fails, so the command is not left for
                // a later start.
                File.Delete(comandi);
            }
        }

        [Fact]
        public void RicercaConIFiltriDellImmobileEQuadriDellaDichiarazione()
        {
            Dichiarazioni();
            using (var frm = new frmExploreData())
            {
                frm.Show();
                var grd = C<DataGridView>(frm, "grdFrontespizio");
                C<TextBox>(frm, "txtFiltroFoglio").Text = "12";
                C<Button>(frm, "btnCerca").PerformClick();
                // Sheet 12 matches all three buildings, which are spread over the two
                // declarations.
                Assert.Equal(2, grd.Rows.Count);
                // Category from GetCategoriaFilters; one row per declaration although two of its buildings match.
                SharedUtils.Utils.SharedHelpers.ComboSelezionaValore(C<ComboBox>(frm, "cmbFiltroCategoria"), "C02");
                C<TextBox>(frm, "txtFiltroFoglio").Text = "";
                C<Button>(frm, "btnCerca").PerformClick();
                Assert.Equal("PARROCCHIA DI SAN ROCCO", Assert.Single(grd.Rows.Cast<DataGridViewRow>()).Cells["Denominazione"].Value);
                // The grid for the selected declaration lists both of its buildings, not only the
                // C02 one, and the declaration has no QuadroCD row.
                Assert.Equal(2, C<DataGridView>(frm, "grdQuadroA").Rows.Count);
                Assert.Equal(0, C<DataGridView>(frm, "grdQuadroCD").Rows.Count);

                SharedUtils.Utils.SharedHelpers.ComboSelezionaValore(C<ComboBox>(frm, "cmbFiltroCategoria"), "");
                C<TextBox>(frm, "txtFiltroDenominazione").Text = "circolo";
                // Lower-case 'circolo' finds CIRCOLO CULTURALE, and its single QuadroCD row is
                // shown.
                C<Button>(frm, "btnCerca").PerformClick();
                Assert.Equal(1, C<DataGridView>(frm, "grdQuadroCD").Rows.Count);
            }
        }
    }
}
