/*
 * Fills a read-only grid with whatever ImportResume returns, then renames, hides and sizes its
 * generated columns from ImportResumeDisplayColumns and shows the row count. Deleting sends the
 * IDColumn cell of each selected row to DeleteImport, then reloads through the same method, so the
 * grid and the count always show the state after deletion. The IImport passed to the constructor
 * is the grid's only data source, and the first load waits for the form's Load event.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharedUtils;
using SharedUtils.Contracts;
using SharedUtils.Utils;

namespace UIElement.Forms
{
    /// <summary>
    /// Shows the batches returned by ImportResume and deletes the ones the user selects.
    /// </summary>
    public class frmImportResume : Form
    {
        /// <summary>
        /// Set once by the constructor and used by both loading and deletion.
        /// </summary>
        IImport imp;

        public frmImportResume(IImport import)
        {
            InitializeComponent();
            imp = import;
            // Mono generates the grid's columns again when the form is first shown: the list is loaded as it loads.
            Load += (s, e) => InitializeImports();
        }

        /// <summary>
        /// Resetting DataSource rebuilds the grid, so the column settings are applied again after
        /// each load.
        /// </summary>
        private void InitializeImports()
        {
            grdResume.DataSource = imp.ImportResume();
            // The row count equals the batch count only because AllowUserToAddRows is false, so no
            // empty new row is added to it.
            lblNumeroFlussiImportati.Text = grdResume.Rows.Count.ToString();
            foreach (ImportResumeColum col in imp.ImportResumeDisplayColumns)
            {
                // Each Name must match a column generated from the data, or the indexer fails.
                grdResume.Columns[col.Name].HeaderText = col.DisplayName;
                grdResume.Columns[col.Name].Visible = col.Visible;
                grdResume.Columns[col.Name].Width = col.Width;
            }
        }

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

        internal System.Windows.Forms.GroupBox GroupBox1;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Button btnDelete;
        internal System.Windows.Forms.Label lblNumeroFlussiImportati;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.DataGridView grdResume;
        internal System.Windows.Forms.Button btnClose;
        #endregion

        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.Label2 = new System.Windows.Forms.Label();
            this.btnDelete = new System.Windows.Forms.Button();
            this.lblNumeroFlussiImportati = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.grdResume = new System.Windows.Forms.DataGridView();
            this.btnClose = new System.Windows.Forms.Button();
            this.GroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdResume)).BeginInit();
            this.SuspendLayout();
            // 
            // GroupBox1
            // 
            this.GroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.GroupBox1.Controls.Add(this.Label2);
            this.GroupBox1.Controls.Add(this.btnDelete);
            this.GroupBox1.Controls.Add(this.lblNumeroFlussiImportati);
            this.GroupBox1.Controls.Add(this.Label1);
            this.GroupBox1.Controls.Add(this.grdResume);
            this.GroupBox1.Location = new System.Drawing.Point(10, 2);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(859, 459);
            this.GroupBox1.TabIndex = 17;
            this.GroupBox1.TabStop = false;
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Bold);
            this.Label2.ForeColor = System.Drawing.Color.Blue;
            this.Label2.Location = new System.Drawing.Point(9, 1);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(114, 15);
            this.Label2.TabIndex = 12;
            this.Label2.Text = "ELENCO FLUSSI";
            // 
            // btnDelete
            // 
            this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom)));
            this.btnDelete.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.btnDelete.ForeColor = System.Drawing.Color.Red;
            this.btnDelete.Location = new System.Drawing.Point(302, 426);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(240, 28);
            this.btnDelete.TabIndex = 3;
            this.btnDelete.Text = "ELIMINA FLUSSO SELEZIONATO";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // lblNumeroFlussiImportati
            // 
            this.lblNumeroFlussiImportati.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.lblNumeroFlussiImportati.AutoSize = true;
            this.lblNumeroFlussiImportati.Font = new System.Drawing.Font("Verdana", 9F, System.Drawing.FontStyle.Bold);
            this.lblNumeroFlussiImportati.ForeColor = System.Drawing.Color.MidnightBlue;
            this.lblNumeroFlussiImportati.Location = new System.Drawing.Point(818, 440);
            this.lblNumeroFlussiImportati.Name = "lblNumeroFlussiImportati";
            this.lblNumeroFlussiImportati.Size = new System.Drawing.Size(16, 14);
            this.lblNumeroFlussiImportati.TabIndex = 5;
            this.lblNumeroFlussiImportati.Text = "0";
            // 
            // Label1
            // 
            this.Label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Label1.AutoSize = true;
            this.Label1.Font = new System.Drawing.Font("Verdana", 9F, System.Drawing.FontStyle.Bold);
            this.Label1.Location = new System.Drawing.Point(653, 442);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(167, 14);
            this.Label1.TabIndex = 4;
            this.Label1.Text = "Numero flussi importati:";
            // 
            // grdResume
            // 
            this.grdResume.AllowUserToAddRows = false;
            this.grdResume.AllowUserToDeleteRows = false;
            this.grdResume.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.grdResume.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.grdResume.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.grdResume.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grdResume.Location = new System.Drawing.Point(6, 19);
            this.grdResume.Name = "grdResume";
            this.grdResume.ReadOnly = true;
            this.grdResume.RowHeadersVisible = false;
            this.grdResume.RowTemplate.Height = 20;
            this.grdResume.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.grdResume.Size = new System.Drawing.Size(846, 407);
            this.grdResume.TabIndex = 0;
            // 
            // btnClose
            // 
            this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnClose.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.btnClose.ForeColor = System.Drawing.Color.Red;
            this.btnClose.Location = new System.Drawing.Point(785, 461);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(84, 30);
            this.btnClose.TabIndex = 16;
            this.btnClose.Text = "CHIUDI";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // frmImportResume
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(879, 492);
            this.Controls.Add(this.GroupBox1);
            this.Controls.Add(this.btnClose);
            this.Name = "frmImportResume";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Riepilogo Flussi";
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdResume)).EndInit();
            this.ResumeLayout(false);
        }

        private void btnClose_Click(System.Object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void btnDelete_Click(System.Object sender, System.EventArgs e)
        {
            // FullRowSelect makes a clicked cell select its whole row, so ordinary clicks fill
            // SelectedRows; with no selection nothing is asked.
            if (grdResume.SelectedRows.Count > 0)
            {
                if (MessageBox.Show("Eliminare il flusso selezionato?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                {
                    // Selected rows are deleted one call at a time, and the grid is reloaded once
                    // after all of them.
                    foreach (DataGridViewRow dr in grdResume.SelectedRows)
                    {
                        // IDColumn names the cell whose value is passed to DeleteImport as the
                        // batch key.
                        imp.DeleteImport(dr.Cells[imp.IDColumn].Value.ToString());
                    }

                    // Reloads the grid so that deleted batches disappear.
                    InitializeImports();
                }
            }
        }

    }
}
