/*
 * Main window of the program. The constructor fills the licence menu and the status labels from
 * ProductConfiguration.Current, then points the command-file watcher at the executable's folder
 * and processes any pending command. Toolbar and menu handlers each open a modal dialog or start
 * an external process. Choosing a licence entry makes it the active one, reopens the database
 * connection, refreshes the label and applies version updates again; these updates also run on
 * Load. A command read from the watched file is dispatched to a worker thread, which passes this
 * form and the dialog-opening code to SharedHelpers.EseguiThreadForm.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using SharedUtils.Utils;
using System.Threading;
using EncModel.Services;
using System.Windows.Forms;
using UIElement.Forms;
using Updater.Classi;
using LicenseManager;
using Backup;
using EncModel.Common;
using Enc.Common;
using Enc.Forms.Enc;

namespace Enc
{
    public partial class frmMain : Form
    {

        /// <summary>
        /// Read only on closing: when true, closing the main window shows the login form again
        /// instead of exiting the application.
        /// </summary>
        private bool Disconnetti;

        #region "Form - Init"

        /// <summary>
        /// InitializeComponent must run first, because the licence setup fills tlsiLicenza and the
        /// labels it creates. That setup can select a licence, which also applies version updates
        /// here, before Load runs.
        /// </summary>
        public frmMain()
        {
            InitializeComponent();

            // inizializzo informazioni Comune/Licenza
            InizializzaLicenzeComuni();
            InizializzaInformazioniVersioneLicenzaUtente();

            fswComandi.Path = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
            // Handles a command file already written before the watcher existed, since the watcher
            // only reports later LastWrite changes. Path is set on the line above so that
            // Comandi.dat is watched in the executable's folder. The handle is made first, so that the command's
            // thread hands its window over to this (UI) thread, as it does for later commands.
            CreateHandle();
            fswComandi_Changed(fswComandi, new FileSystemEventArgs(WatcherChangeTypes.Changed, Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), "Comandi.dat"));
        }

        #endregion

        #region "Events - Procedure Specifiche"

        private void btnEsploraDati_Click(object sender, EventArgs e)
        {
            frmExploreData form = new frmExploreData();
            form.ShowDialog();
        }

        private void btnImportFlussi_Click(object sender, EventArgs e)
        {
            // Each click builds a new EncImport service for its own dialog, so no import state is
            // shared between openings.
            var frm = new frmImport(new EncModel.Services.EncImport()) { Icon = Properties.Resources.enc };
            frm.ShowDialog();
        }

        private void btnRiepilogoFlussi_Click(object sender, EventArgs e)
        {
            var frm = new frmImportResume(new EncModel.Services.EncImport()) { Icon = Properties.Resources.enc };
            frm.ShowDialog();
        }

        private void btnControllaAggiornamenti_Click(object sender, EventArgs e)
        {
            try
            {
                Aggiornamento updater = new Aggiornamento();
                updater.ControllaAggiornamento(0, true);
            }
            catch (Exception ex)
            {
                // A failure is reported as a warning and goes no further; the main window stays
                // open.
                MessageBox.Show("Impossibile controllare la presenza di aggiornamenti.\n-" + ex.Message + "\n\nScaricare il pacchetto 'Live update' sul sito http://www.fornitore.example", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void btnSuggerimenti_Click(object sender, EventArgs e)
        {
            // Opens a fixed web page through xdg-open and does not wait for the process to end.
            System.Diagnostics.Process.Start("xdg-open", "http://www.associazione.example/index.php?option=com_resource&view=article&article=19143&Itemid=353");
        }

        #endregion

        #region "Chiusura"

        private void mnuFileEsci_Click(object sender, EventArgs e)
        {
            // The closing handler sees CloseReason.ApplicationExitCall for this exit and does not
            // call Application.Exit a second time.
            Application.Exit();
        }

        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (Disconnetti)
            {
                // Closing goes on for this window, while the login form is shown again and the
                // application keeps running.
                RisorseGlobali.frmLogIn.Visible = true;
                return;
            }
            // Application.Exit closes every form again (ApplicationExitCall): under Mono that raises this event anew.
            if (e.CloseReason != CloseReason.ApplicationExitCall) Application.Exit();
        }

        #endregion

        #region "menuStrip1"

        private void mnuFileConfigurazioneIniziale_Click(object sender, EventArgs e)
        {
            var frm = new LicenseManager.frmConfigurazione() { Icon = Properties.Resources.enc };
            // Only on OK are the product configuration and the database connection reloaded;
            // Cancel leaves the current connection as it is.
            if (frm.ShowDialog() == DialogResult.OK)
            {
                LicenseManager.ProductConfiguration.Init();
                Declarations.InizializzaConnessioneDatabase();
            }
        }

        private void mnuFileBackupDatabase_Click(object sender, EventArgs e)
        {
            var frm = new frmBackup();
            // The backup dialog is initialised for the EntiNonCommerciali product type before it
            // is shown.
            frm.Init(ProductInfo.ProductType.EntiNonCommerciali);
            frm.ShowDialog();
        }

        private void mnuFileApriCartellaDatabase_Click(object sender, EventArgs e)
        {
            // Opens the parent of the folder that holds the database file: a NomeDatabase of
            // /data/enc/db/enc.db gives /data/enc/db, then /data/enc. The quotes keep a path with
            // spaces as one argument.
            System.Diagnostics.Process.Start("xdg-open", "\"" + new DirectoryInfo(Path.GetDirectoryName(ProductConfiguration.Current.NomeDatabase)).Parent.FullName + "\"");
        }

        private void mnuInfoVersione_Click(object sender, EventArgs e)
        {
            UIElement.Forms.frmInfo frm = new UIElement.Forms.frmInfo("MISANOR", "0000000000", "segreteria@associazione.example", "1", "0", "0") { Icon = Properties.Resources.enc };
            frm.ShowDialog();
        }

        private void mnuInfoProgramma_Click(object sender, EventArgs e)
        {
            var frm = new frmInfoVersione("1", "0", "0", "NOVITA E MODIFICHE VERSIONI:\n\n1.0.0\n-Rilascio versione") { Icon = Properties.Resources.enc };
            frm.ShowDialog();
        }

        #endregion

        private void frmMain_Load(object sender, EventArgs e)
        {
            // Version updates also run whenever a licence is selected, so they can run more than
            // once in a session.
            EseguiAggiornamentiVersione();
        }

        private void configurazioneSistemaToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Forms.Enc.frmConfiguration frm = new Forms.Enc.frmConfiguration();
            frm.ShowDialog();
        }

        private void cambioPasswordToolStripMenuItem_Click(object sender, EventArgs e)
        {
            frmModificaPassword frm = new frmModificaPassword();
            frm.ShowDialog();
        }

        private void mnuFileConfigurazioneCollegamentoProdotti_Click(object sender, EventArgs e)
        {
            var frm = new frmConfigureLink() { Icon = Properties.Resources.enc };
            frm.ShowDialog();
        }

        #region "Licenze"

        /// <summary>
        /// Works like a radio group: every entry in tlsiLicenza is unchecked, then only the sender
        /// is checked. The sender's Tag must hold a LicenzaComune, or the cast below throws.
        /// </summary>
        private void itemLicenza_Sub_Click(object sender, EventArgs e)
        {
            foreach (ToolStripMenuItem item in tlsiLicenza.DropDownItems)
            {
                item.Checked = false;
            }
            var selezionato = (ToolStripMenuItem)sender;
            selezionato.Checked = true;
            ((ProductConfiguration.LicenzaComune)selezionato.Tag).Utilizza();
            // The connection, the label and the updates are redone after Utilizza, so all three
            // follow the newly selected licence.
            Declarations.InizializzaConnessioneDatabase();
            SettaInformazioniLicenzaSelezionata();
            EseguiAggiornamentiVersione();
        }

        public void SettaInformazioniLicenzaSelezionata()
        {
            if (ProductConfiguration.Current.LicenzaUtilizzata == null)
            {
                // With no licence in use the label is blanked rather than left at its previous
                // text.
                lblLicenzaSelezionata.Text = "";
                return;
            }
            // A NomeComune of "Milano" shows "Licenza Selezionata: MILANO".
            lblLicenzaSelezionata.Text = "Licenza Selezionata: " + ProductConfiguration.Current.LicenzaUtilizzata.NomeComune.ToUpper();
        }

        public void InizializzaLicenzeComuni()
        {
            // Without per-comune licences the menu and the label are hidden and no entries are
            // added.
            if (ProductConfiguration.Current.ElencoLicenzeComune.Count == 0)
            {
                tlsiLicenza.Visible = false;
                lblLicenzaSelezionata.Visible = false;
                return;
            }
            tlsiLicenza.Visible = true;
            lblLicenzaSelezionata.Visible = true;
            ToolStripMenuItem item;
            foreach (ProductConfiguration.LicenzaComune licenza in ProductConfiguration.Current.ElencoLicenzeComune)
            {
                item = new ToolStripMenuItem();
                item.Text = licenza.NomeComune;
                item.Tag = licenza;
                // The entry whose database name matches the current connection is selected at
                // once, before its Click handler is attached and before it is added to the menu.
                // The loop in the click handler therefore unchecks only the entries added earlier.
                if (Declarations.DB.DatabaseName == licenza.NomeDataBase)
                {
                    item.Checked = true;
                    itemLicenza_Sub_Click(item, new EventArgs());
                }
                item.Click += new EventHandler(itemLicenza_Sub_Click);
                tlsiLicenza.DropDownItems.AddRange(new ToolStripItem[] { item });
            }
        }

        public void InizializzaInformazioniVersioneLicenzaUtente()
        {
            lblDescrizioneLogIn.Text = "Utente attualmente connesso:" + Security.Username + " in data " + DateTime.Now.ToString();
            this.Text = "Leggi ENC  v. 1.0 Build 0";
            // Both messages show the serial's Comune; only the wording depends on whether
            // per-comune licences exist.
            if (ProductConfiguration.Current.ElencoLicenzeComune.Count > 0)
            {
                lblInfoLicenza.Text = "Prodotto concesso in licenza a: " + LicenseManager.License.CurrentSerialInfo.Comune;
                return;
            }
            lblInfoLicenza.Text = "Prodotto concesso in licenza al Comune di: " + LicenseManager.License.CurrentSerialInfo.Comune;
        }

        #endregion

        public void EseguiAggiornamentiVersione()
        {
            try
            {
                // Runs both from Load and from every licence change, for the database connected at
                // that moment.
                AggiornamentiVersione.Applica();
            }
            catch (Exception ex)
            {
                MessageBox.Show("La procedura di applicazione degli aggiornamenti non è riuscita, il software verrà chiuso, dettagli:" + ex.Message);
                // Any failure while applying updates closes the application (at once: under Mono Application.Exit,
                // called while frmMain is being shown, disposes it under its Show).
                Environment.Exit(1);
            }
        }

    #region " Esegui azioni da comandi AxiumLink"

        private void fswComandi_Changed(object sender, FileSystemEventArgs e)
        {
            ProductLink.Azione cmd = new ProductLink.Azione();
            // GetAction fills cmd by reference; a null result means there is no command to run.
            ProductLink.GetAction(ref cmd);
            if (cmd is object)
            {
                // The command is marked as read before it is dispatched, including commands that
                // match no case below.
                ProductLink.SetActionAsRead();
                // A null Comando becomes "", which matches no case; only EsploraDati_CF is acted
                // on.
                switch (cmd.Comando ?? "")
                {
                    case "EsploraDati_CF":
                        {
                            AvviaThread(new ParameterizedThreadStart(EsploraDatiDaComando), cmd.Parametri);
                            break;
                        }
                }
            }
        }
    #endregion

        public void AvviaThread(ParameterizedThreadStart del, object par)
        {
            // The thread is neither awaited nor marked as background, so, as a foreground thread,
            // it keeps the process running until it ends.
            Thread thread = new Thread(del);
            thread.Start(par);
        }

        private void EsploraDatiDaComando(object par)
        {
            SharedHelpers.EseguiThreadForm(this, () => {
                var frm = new frmExploreData();
                // par must be a List<string> with at least one item; its first item is passed to
                // ShowDialog, with this form as the owner.
                frm.ShowDialog(this, ((List<string>)par)[0]);
            });
        }
    }
}
