// Stand-in for the vendor's Backup.frmBackup (outside code no registry serves), written from Enc's
// and LeggiRuolo's callers: Init(product) then ShowDialog. The user picks a folder; "Esegui backup"
// copies there, into a new folder named after the product and the time, the database in use
// (ProductConfiguration.Current.NomeDatabase) and the product's other BackupFiles (names separated
// by ';') found beside it.
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using LicenseManager;

namespace Backup
{
    public class frmBackup : Form
    {
        private ProductInfo prodotto;
        private readonly TextBox txtCartella = new TextBox { Left = 12, Top = 36, Width = 360, Name = "txtCartella" };

        public frmBackup()
        {
            Text = "Backup Database";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new System.Drawing.Size(480, 110);
            Button sfoglia = new Button { Text = "Sfoglia...", Left = 380, Top = 34, Width = 88 };
            Button esegui = new Button { Text = "Esegui backup", Left = 262, Top = 72, Width = 110, Name = "btnEsegui" };
            Button chiudi = new Button { Text = "Chiudi", Left = 380, Top = 72, Width = 88, DialogResult = DialogResult.Cancel };
            sfoglia.Click += (s, e) =>
            {
                using (FolderBrowserDialog dlg = new FolderBrowserDialog { SelectedPath = txtCartella.Text })
                    if (dlg.ShowDialog(this) == DialogResult.OK) txtCartella.Text = dlg.SelectedPath;
            };
            esegui.Click += (s, e) => Esegui();
            Controls.Add(new Label { Text = "Cartella in cui salvare la copia del database:", Left = 12, Top = 12, AutoSize = true });
            Controls.AddRange(new Control[] { txtCartella, sfoglia, esegui, chiudi });
            CancelButton = chiudi;
        }

        public void Init(ProductInfo.ProductType tipo)
        {
            prodotto = ProductSettings.Current.GetProductInfo(tipo);
            Text = prodotto.Name + " - Backup Database";
        }

        /// <summary>Copies the files and returns the folder made; Nothing (with a message) when it cannot.</summary>
        public string Esegui()
        {
            string database = ProductConfiguration.Current.NomeDatabase;
            if (string.IsNullOrWhiteSpace(database) || !File.Exists(database))
            {
                MessageBox.Show("Database non configurato o non trovato: " + database, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return null;
            }
            if (!Directory.Exists(txtCartella.Text))
            {
                MessageBox.Show("Scegliere una cartella esistente.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return null;
            }
            string cartellaDb = Path.GetDirectoryName(database);
            var files = new[] { database }.Concat((prodotto.BackupFiles ?? "").Split(';')
                .Where(n => n.Trim() != "").Select(n => Path.Combine(cartellaDb, n.Trim())).Where(File.Exists))
                .Distinct().ToList();
            string destinazione = Path.Combine(txtCartella.Text, prodotto.Name.Replace(" ", "") + "_" + DateTime.Now.ToString("yyyyMMdd_HHmmss"));
            try
            {
                Directory.CreateDirectory(destinazione);
                foreach (string f in files)
                    File.Copy(f, Path.Combine(destinazione, Path.GetFileName(f)));
            }
            catch (Exception ex)
            {
                MessageBox.Show("Backup non riuscito: " + ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return null;
            }
            MessageBox.Show("Backup eseguito in " + destinazione, "Backup", MessageBoxButtons.OK, MessageBoxIcon.Information);
            return destinazione;
        }
    }
}
