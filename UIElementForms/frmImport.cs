/*
 * Lets the user queue files for import, checking each one with the IImport's CheckFile as it is
 * added, then imports the queue file by file on a BackgroundWorker. Each list row stores the file
 * name, the directory, a status text and a hidden import ID. A non-empty ID marks a row that must
 * not be imported, and both the start check and the worker skip such rows. Status changes from the
 * import object and from the worker all go through AggiornaImportato, which finds the row by its
 * rebuilt full path. The importInCorso flag covers the span from the worker's start to its
 * completion and blocks closing during that time. Adding or importing files needs CurrentImport,
 * which only the IImport constructor sets.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using SharedUtils;
using SharedUtils.Contracts;
using SharedUtils.Utils;

namespace UIElement.Forms
{
    public class frmImport : System.Windows.Forms.Form
    {
        /// <summary>
        /// Import engine shared by every handler. It checks files when they are added, runs each
        /// import in the worker, and reports progress through ImportMessage.
        /// </summary>
        public IImport CurrentImport { get; set; }

        public frmImport()
        {
            InitializeComponent();
        }

        public frmImport(IImport import)
        {
            InitializeComponent();
            this.CurrentImport = import;

            // Gives the import object a callback for progress text during ExecuteImport. The text
            // is shown as a Working status on the row whose full path matches the second argument.
            CurrentImport.ImportMessage = new Action<string, string>(ImportMessage);
        }

        /// <summary>
        /// Passes the message on as a Working update, so it replaces the row's status text. If the
        /// message is blank, the row shows the default in-progress text. If no row's directory plus
        /// name equals filename, nothing changes.
        /// </summary>
        public void ImportMessage(string messaggio, string filename)
        {
            AggiornaImportato(filename, IImport.CurrentImportOperation.Working, messaggio);
        }

        /// <summary>
        /// Sub-item indexes, matching the order of the string arrays built in btnAggiungi_Click.
        /// COL_ID_IMPORT is a zero-width column, so the user never sees the ID it holds.
        /// </summary>
        private const int COL_FILENAME = 0;
        private const int COL_PATH = 1;
        private const int COL_STATE = 2;
        private const int COL_ID_IMPORT = 3;
        /// <summary>
        /// True from the user's confirmation in btnAvviaImport_Click until
        /// bwkImport_RunWorkerCompleted. Both close paths check it.
        /// </summary>
        private bool importInCorso = false;

        #region Inizializzazione Componenti
        private System.ComponentModel.IContainer components;


        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public System.Windows.Forms.ListView lstFileImport;
        public System.Windows.Forms.ColumnHeader NomeFile;
        public System.Windows.Forms.ColumnHeader Percorso;
        public System.Windows.Forms.ColumnHeader StatoImport;
        public System.Windows.Forms.ColumnHeader IDImport;
        public System.Windows.Forms.GroupBox GroupBox1;
        public System.Windows.Forms.ProgressBar ProgressBar1;
        public System.Windows.Forms.Button btnAvviaImport;
        public System.Windows.Forms.Label Label1;
        public System.Windows.Forms.Button btnRimuovi;
        public System.Windows.Forms.Button btnAggiungi;
        public System.Windows.Forms.Button btnChiudi;
        public System.Windows.Forms.OpenFileDialog OpenFileDialog1;
        public System.ComponentModel.BackgroundWorker bwkImport;
        public System.Windows.Forms.GroupBox gbpParametriImportazione;
        #endregion

        private void InitializeComponent()
        {
            this.lstFileImport = new System.Windows.Forms.ListView();
            this.NomeFile = new System.Windows.Forms.ColumnHeader();
            this.Percorso = new System.Windows.Forms.ColumnHeader();
            this.StatoImport = new System.Windows.Forms.ColumnHeader();
            this.IDImport = new System.Windows.Forms.ColumnHeader();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.ProgressBar1 = new System.Windows.Forms.ProgressBar();
            this.btnAvviaImport = new System.Windows.Forms.Button();
            this.Label1 = new System.Windows.Forms.Label();
            this.btnRimuovi = new System.Windows.Forms.Button();
            this.btnAggiungi = new System.Windows.Forms.Button();
            this.btnChiudi = new System.Windows.Forms.Button();
            this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.bwkImport = new System.ComponentModel.BackgroundWorker();
            this.gbpParametriImportazione = new System.Windows.Forms.GroupBox();
            this.GroupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // lstFileImport
            // 
            this.lstFileImport.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lstFileImport.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.NomeFile,
            this.Percorso,
            this.StatoImport,
            this.IDImport});
            this.lstFileImport.Font = new System.Drawing.Font("Arial", 8.25F);
            this.lstFileImport.FullRowSelect = true;
            this.lstFileImport.GridLines = true;
            this.lstFileImport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lstFileImport.HideSelection = false;
            this.lstFileImport.Location = new System.Drawing.Point(8, 21);
            this.lstFileImport.Name = "lstFileImport";
            this.lstFileImport.Size = new System.Drawing.Size(806, 271);
            this.lstFileImport.TabIndex = 5;
            this.lstFileImport.UseCompatibleStateImageBehavior = false;
            this.lstFileImport.View = System.Windows.Forms.View.Details;
            // 
            // NomeFile
            // 
            this.NomeFile.Text = "Nome File";
            this.NomeFile.Width = 190;
            // 
            // Percorso
            // 
            this.Percorso.Text = "Percorso";
            this.Percorso.Width = 350;
            // 
            // StatoImport
            // 
            this.StatoImport.Text = "Stato Import";
            this.StatoImport.Width = 240;
            // 
            // IDImport
            // 
            this.IDImport.Width = 0;
            // 
            // GroupBox1
            // 
            this.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.GroupBox1.Controls.Add(this.ProgressBar1);
            this.GroupBox1.Controls.Add(this.btnAvviaImport);
            this.GroupBox1.Location = new System.Drawing.Point(286, 331);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(251, 96);
            this.GroupBox1.TabIndex = 10;
            this.GroupBox1.TabStop = false;
            // 
            // ProgressBar1
            // 
            this.ProgressBar1.Location = new System.Drawing.Point(28, 59);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new System.Drawing.Size(195, 23);
            this.ProgressBar1.TabIndex = 1;
            // 
            // btnAvviaImport
            // 
            this.btnAvviaImport.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
            this.btnAvviaImport.Location = new System.Drawing.Point(28, 19);
            this.btnAvviaImport.Name = "btnAvviaImport";
            this.btnAvviaImport.Size = new System.Drawing.Size(195, 40);
            this.btnAvviaImport.TabIndex = 0;
            this.btnAvviaImport.Text = "AVVIA IMPORT";
            this.btnAvviaImport.UseVisualStyleBackColor = true;
            this.btnAvviaImport.Click += new System.EventHandler(this.btnAvviaImport_Click);
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.Label1.Location = new System.Drawing.Point(7, 5);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(408, 15);
            this.Label1.TabIndex = 9;
            this.Label1.Text = "Lista dei file da importare, fare click su AGGIUNGI per accodare altri file";
            // 
            // btnRimuovi
            // 
            this.btnRimuovi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnRimuovi.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold);
            this.btnRimuovi.ForeColor = System.Drawing.Color.Red;
            this.btnRimuovi.Location = new System.Drawing.Point(633, 295);
            this.btnRimuovi.Name = "btnRimuovi";
            this.btnRimuovi.Size = new System.Drawing.Size(181, 27);
            this.btnRimuovi.TabIndex = 7;
            this.btnRimuovi.Text = "RIMUOVI SELEZIONATI";
            this.btnRimuovi.UseVisualStyleBackColor = true;
            this.btnRimuovi.Click += new System.EventHandler(this.btnRimuovi_Click);
            // 
            // btnAggiungi
            // 
            this.btnAggiungi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAggiungi.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold);
            this.btnAggiungi.Location = new System.Drawing.Point(422, 295);
            this.btnAggiungi.Name = "btnAggiungi";
            this.btnAggiungi.Size = new System.Drawing.Size(181, 27);
            this.btnAggiungi.TabIndex = 6;
            this.btnAggiungi.Text = "AGGIUNGI";
            this.btnAggiungi.UseVisualStyleBackColor = true;
            this.btnAggiungi.Click += new System.EventHandler(this.btnAggiungi_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnChiudi.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.btnChiudi.ForeColor = System.Drawing.Color.Red;
            this.btnChiudi.Location = new System.Drawing.Point(730, 404);
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Size = new System.Drawing.Size(84, 30);
            this.btnChiudi.TabIndex = 8;
            this.btnChiudi.Text = "CHIUDI";
            this.btnChiudi.UseVisualStyleBackColor = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // OpenFileDialog1
            // 
            this.OpenFileDialog1.Multiselect = true;
            // 
            // bwkImport
            // 
            this.bwkImport.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bwkImport_DoWork);
            this.bwkImport.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bwkImport_RunWorkerCompleted);
            // 
            // gbpParametriImportazione
            // 
            this.gbpParametriImportazione.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.gbpParametriImportazione.Location = new System.Drawing.Point(8, 298);
            this.gbpParametriImportazione.Name = "gbpParametriImportazione";
            this.gbpParametriImportazione.Size = new System.Drawing.Size(272, 129);
            this.gbpParametriImportazione.TabIndex = 17;
            this.gbpParametriImportazione.TabStop = false;
            this.gbpParametriImportazione.Text = "Parametri importazione";
            this.gbpParametriImportazione.Visible = false;
            // 
            // frmImport
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(821, 438);
            this.Controls.Add(this.gbpParametriImportazione);
            this.Controls.Add(this.lstFileImport);
            this.Controls.Add(this.GroupBox1);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.btnRimuovi);
            this.Controls.Add(this.btnAggiungi);
            this.Controls.Add(this.btnChiudi);
            this.Name = "frmImport";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Import dati";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmImport_FormClosing);
            this.GroupBox1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Only files the user picks that are not already listed are checked and added. CheckFile's
        /// result decides each row's status, colour and hidden ID.
        /// </summary>
        private void btnAggiungi_Click(System.Object sender, System.EventArgs e)
        {
            if (OpenFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                // Reset Import
                if (btnAvviaImport.Enabled == false)
                {
                    // The completion handler never re-enables the start button, so a disabled
                    // button means a run has finished. Adding files then starts a fresh list
                    // rather than mixing in the rows already processed.
                    lstFileImport.Items.Clear();
                    btnAvviaImport.Enabled = true;
                }

                string msg;
                FileInfo fi;
                string motivo;
                SharedUtils.Utils.ImportState impstate;

                foreach (string file in OpenFileDialog1.FileNames)
                {
                    // Files are matched by full path. Picking the same file twice leaves the
                    // single row already in the list.
                    if (!ControllaSeFilePresente(file))
                    {
                        msg = string.Empty;
                        fi = new FileInfo(file);
                        motivo = string.Empty;
                        // CheckFile can fill msg and motivo through the ref arguments. msg becomes
                        // the hidden ID of rows that were already imported, and motivo goes into
                        // the status text of rows that cannot be imported. Any other ImportState
                        // adds no row.
                        impstate = CurrentImport.CheckFile(file, ref msg, ref motivo);

                        switch (impstate)
                        {
                            // The fourth value, msg, goes into the hidden ID column. While it is
                            // non-empty, FileImportabiliInLista and the worker treat the row as
                            // not importable.
                            case ImportState.Imported:
                                // File già importato
                                ListViewItem lav = lstFileImport.Items.Add(new System.Windows.Forms.ListViewItem(new[] { fi.Name, fi.DirectoryName, "File già importato, impossibile importare", msg }));
                                // Per-sub-item colour and font only show once the item's own style
                                // stops applying to its sub-items. The same holds in every branch.
                                lav.UseItemStyleForSubItems = false;
                                lav.SubItems[COL_STATE].ForeColor = Color.Orange;
                                lav.SubItems[COL_FILENAME].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_PATH].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_STATE].Font = new Font(lav.Font, FontStyle.Bold);
                                break;

                            // The empty hidden ID is what makes this row the only kind counted as
                            // importable and actually imported.
                            case ImportState.Ok:
                                // File ready
                                lav = lstFileImport.Items.Add(new System.Windows.Forms.ListViewItem(new[] { fi.Name, fi.DirectoryName, "Non importato", "" }));
                                lav.UseItemStyleForSubItems = false;
                                lav.SubItems[COL_STATE].ForeColor = Color.Blue;
                                lav.SubItems[COL_FILENAME].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_PATH].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_STATE].Font = new Font(lav.Font, FontStyle.Bold);
                                break;

                            case ImportState.NotImportable:
                                // "-" fills the hidden ID so the row is never imported. For
                                // example, a list made only of such rows makes
                                // FileImportabiliInLista return false.
                                lav = lstFileImport.Items.Add(new System.Windows.Forms.ListViewItem(new[] { fi.Name, fi.DirectoryName, "Impossibile importare il file: " + motivo, "-" }));
                                lav.UseItemStyleForSubItems = false;
                                lav.SubItems[COL_STATE].ForeColor = Color.Red;
                                lav.SubItems[COL_FILENAME].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_PATH].Font = new Font(lav.Font, FontStyle.Bold);
                                lav.SubItems[COL_STATE].Font = new Font(lav.Font, FontStyle.Bold);
                                break;
                        }
                    }
                }
            }
        }

        private void btnRimuovi_Click(System.Object sender, System.EventArgs e)
        {
            // With nothing selected, no confirmation is shown.
            if (lstFileImport.SelectedItems.Count == 0)
            { return; }

            if (MessageBox.Show("Rimuovere gli elementi selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
            {
                foreach (ListViewItem l in lstFileImport.SelectedItems)
                {
                    lstFileImport.Items.Remove(l);
                }
            }
        }

        /// <summary>
        /// Optional extra check supplied by the caller. It runs after the list checks and before
        /// the confirmation, and returning false cancels the start silently.
        /// </summary>
        public Func<Boolean> CanContinueImport { get; set; }

        private void btnAvviaImport_Click(System.Object sender, System.EventArgs e)
        {
            if (lstFileImport.Items.Count == 0)
            {
                MessageBox.Show("Aggiungere alla lista almeno un file di cui eseguire l'import", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            if (FileImportabiliInLista() == false)
            {
                MessageBox.Show("Non sono presenti file importabili in lista", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            if (CanContinueImport != null)
            {
                if (!CanContinueImport())
                    return;
            }

            var msg = MessageBox.Show("Avviare l'import dei dati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (msg == System.Windows.Forms.DialogResult.Yes)
            {
                // Set before the worker starts, so closing is blocked from this point.
                importInCorso = true;

                // Disabilito i controlli
                btnAvviaImport.Enabled = false;
                btnAggiungi.Enabled = false;
                btnRimuovi.Enabled = false;
                btnChiudi.Enabled = false;
                gbpParametriImportazione.Enabled = false;

                // Attivo il progrssbar
                ProgressBar1.Style = ProgressBarStyle.Marquee;

                List<ImportInformation> lst = new List<SharedUtils.Utils.ImportInformation>();

                // Every row is passed to the worker, including rows that cannot be imported. The
                // worker skips those by their hidden ID.
                foreach (ListViewItem l in lstFileImport.Items)
                {
                    var ii = new SharedUtils.Utils.ImportInformation();

                    // The path is rebuilt the same way AggiornaImportato and
                    // ControllaSeFilePresente rebuild it, so status updates find this row again.
                    ii.Path = Path.Combine(l.SubItems[COL_PATH].Text, l.SubItems[COL_FILENAME].Text);
                    if (!string.IsNullOrEmpty(l.SubItems[COL_ID_IMPORT].Text))
                        ii.IDImport = l.SubItems[COL_ID_IMPORT].Text;

                    lst.Add(ii);
                }

                // Avvio l'import
                bwkImport.RunWorkerAsync(lst);
            }
        }


        private void btnChiudi_Click(System.Object sender, System.EventArgs e)
        {
            // The button is disabled during an import anyway, so this check mostly mirrors the
            // FormClosing guard.
            if (importInCorso == true)
            {
                MessageBox.Show("Attendere la fine dell'import", "Import in corso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            this.Close();
        }

        private void frmImport_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Cancelling here also stops closing by the title bar while the worker runs.
            if (importInCorso == true)
            {
                MessageBox.Show("Attendere la fine dell'import", "Import in corso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Counts rows whose hidden ID is empty. For example, one "Non importato" row plus one "-"
        /// row gives 1, so the start goes ahead.
        /// </summary>
        private bool FileImportabiliInLista()
        {
            int validi = 0;
            foreach (ListViewItem l in lstFileImport.Items)
            {
                if (string.IsNullOrEmpty(l.SubItems[COL_ID_IMPORT].Text))
                    validi++;
            }

            return validi > 0;
        }

        /// <summary>
        /// Exact string comparison of the rebuilt path against the name from the dialog. Paths that
        /// differ only in case or form count as different files.
        /// </summary>
        public bool ControllaSeFilePresente(string nome)
        {
            foreach (ListViewItem l in lstFileImport.Items)
            {
                if (Path.Combine(l.SubItems[COL_PATH].Text, l.SubItems[COL_FILENAME].Text) == nome)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Runs on the worker thread. Every UI change therefore goes through AggiornaImportato
        /// instead of touching the controls directly.
        /// </summary>
        private void bwkImport_DoWork(object sender, DoWorkEventArgs e)
        {
            var files = e.Argument as List<ImportInformation>;

            foreach (var ii in files)
            {
                // The try sits inside the loop, so an exception marks only that file as failed and
                // the next file still runs.
                try
                {
                    // Se ha un'idimport valido, evito il reimport (io lo controllo in fase di inserimento del file nell'griglia)
                    if (!string.IsNullOrEmpty(ii.IDImport))
                        continue;

                    AggiornaImportato(ii.Path, IImport.CurrentImportOperation.Working);
                    CurrentImport.ExecuteImport(ii.Path);
                    // ErrorsNumber is read after ExecuteImport and picks between the two
                    // completion states. It is assumed to reflect only the file just imported.
                    AggiornaImportato(ii.Path, CurrentImport.ErrorsNumber > 0 ? IImport.CurrentImportOperation.CompletedWithErrror : IImport.CurrentImportOperation.CompletedSuccesfully);
                }
                catch (Exception ex)
                {
                    // The exception text is appended to the failure status, for example "Import
                    // non riuscito: <message>".
                    AggiornaImportato(ii.Path, IImport.CurrentImportOperation.NotPerformed, ex.Message);
                }
            }
        }

        /// <summary>
        /// Re-enables every control except btnAvviaImport. That leaves the button as the sign that
        /// the next Aggiungi must clear the list. No check of e.Error happens here, because
        /// per-file exceptions are already caught in DoWork.
        /// </summary>
        private void bwkImport_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            ProgressBar1.Style = ProgressBarStyle.Blocks;

            btnAggiungi.Enabled = true;
            btnRimuovi.Enabled = true;
            btnChiudi.Enabled = true;
            gbpParametriImportazione.Enabled = true;

            importInCorso = false;

            MessageBox.Show("Procedura di import terminata", "Import avvenuto", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }


        /// <summary>
        /// The update runs inside a delegate given to SharedHelpers.EseguiThreadForm together with
        /// the form. The first row whose rebuilt path equals fileName is updated, and with no match
        /// nothing happens. mess is trimmed before checking, so it must not be null.
        /// </summary>
        private void AggiornaImportato(string fileName, IImport.CurrentImportOperation co, string mess)
        {
            SharedHelpers.EseguiThreadForm(this, () =>
                {
                ListViewItem lvOld = null;
                foreach (ListViewItem lv in lstFileImport.Items)
                {
                    if (Path.Combine(lv.SubItems[COL_PATH].Text, lv.SubItems[COL_FILENAME].Text) == fileName)
                    {
                        lvOld = lv;
                        break;
                    }
                }

                if (lvOld != null)
                {
                    switch (co)
                    {
                        case IImport.CurrentImportOperation.Working:
                            // Import in corso
                            if (!string.IsNullOrEmpty(mess.Trim()))
                            {
                                lvOld.SubItems[COL_STATE].Text = mess;
                            }
                            else
                            {
                                lvOld.SubItems[COL_STATE].Text = "Import in corso...";
                            }

                            lvOld.SubItems[COL_STATE].ForeColor = Color.DimGray;

                            break;

                        case IImport.CurrentImportOperation.CompletedSuccesfully:
                            // Import concluso con successo
                            lvOld.SubItems[COL_STATE].Text = "Import completato con successo";
                            lvOld.SubItems[COL_STATE].ForeColor = Color.Green;

                            break;

                        case IImport.CurrentImportOperation.CompletedWithErrror:
                            // Import terminato con errori
                            lvOld.SubItems[COL_STATE].Text = "Import completato con errori";
                            lvOld.SubItems[COL_STATE].ForeColor = Color.Orange;

                            break;

                        case IImport.CurrentImportOperation.NotPerformed:
                            // Import fallito
                            lvOld.SubItems[COL_STATE].Text = "Import non riuscito";
                            if (!string.IsNullOrEmpty(mess.Trim()))
                            {
                                lvOld.SubItems[COL_STATE].Text = lvOld.SubItems[COL_STATE].Text + ": " + mess;
                            }

                            lvOld.SubItems[COL_STATE].ForeColor = Color.Red;

                            break;

                        // No handler here sends this state. It can only arrive from callers
                        // outside the worker loop.
                        case IImport.CurrentImportOperation.CleaningOldImport:
                            // Cancellazione vecchio flusso
                            lvOld.SubItems[COL_STATE].Text = "Cancellazione vecchio flusso in corso...";
                            lvOld.SubItems[COL_STATE].ForeColor = Color.DimGray;

                            break;
                    }
                }
                });
        }


        /// <summary>
        /// Updates with no message, so Working shows the default text and NotPerformed shows no
        /// suffix.
        /// </summary>
        private void AggiornaImportato(string fileName, IImport.CurrentImportOperation co)
        {
            AggiornaImportato(fileName, co, string.Empty);
        }
    }

}
