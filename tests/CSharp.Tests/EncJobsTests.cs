/*
 * Drives Enc's import, import summary, search, PDF printing and CSV export against a private copy
 * of the built Enc.sdf, then checks the rows each job leaves in the tables. The constructor makes
 * a temporary folder, copies the database into it, points the shared Declarations.DB at the copy
 * and writes one fixed-width ENC file; Dispose removes the folder. Riga builds each record by
 * writing values at given offsets into a line of blanks, and Dich adds the fields that every
 * declaration record shares. The collection attribute keeps these tests from running in parallel
 * with the other class that sets Declarations.DB.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using EncModel.Common;
using EncModel.Services;
using Orm.Data;
using UIElement.Forms;
using Xunit;
using static CSharp.Tests.Ambiente;

namespace CSharp.Tests
{
    // Enc's data jobs on a copy of the database built beside the program (Enc.sdf), Declarations.DB set on it as the
    // program's start does, and one ENC file made for the tests.
    [Collection("Declarations")]
    public class EncJobsTests : IDisposable
    {
        /// <summary>
        /// Each test instance gets its own folder, named by a new GUID, so tests do not share
        /// files.
        /// </summary>
        readonly string cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
        readonly string fileEnc;

        public EncJobsTests()
        {
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Enc.sdf"), Path.Combine(cartella, "Enc.sdf"));
            // Declarations.DB is static, and the Declarations collection keeps the classes that
            // set it from running concurrently.
            Declarations.DB = new OrmDb { SelctedSQLDialect = OrmDb.SqlDialect.SqlCE, DatabaseName = Path.Combine(cartella, "Enc.sdf"), Password = "" };
            fileEnc = Path.Combine(cartella, "ENC_2020.txt");
            // A header, two declarations (Frontespizio, QuadroA lines of three modules, QuadroB, QuadroCD), a trailer;
            // 1898-character lines in Windows-1252 with the values at the models' offsets.
            File.WriteAllLines(fileEnc, new[] {
                Riga(0, "0", 15, "ENC1601", 22, "01234567890", 521, "00010001"),
                Riga(Dich("B", "80012345678", 89, "20202019H501ROMA", 151, "SOCIETÀ DI MUTUO SOCCORSO", 211, "80012345678", 491, "ROSSI", 515, "MARIO", 535, "M05031970", 695, "000000004000000001")),
                Riga(Dich("C", "80012345678", 89, "0001", 205, "12", 223, "A/2", 359, "0002", 475, "13", 493, "C/6", 629, "0003", 745, "14", 763, "C/2", 900, "VINCOLO STORICO")),
                Riga(Dich("C", "80012345678", 89, "0004", 205, "15", 223, "B/1")),
                Riga(Dich("D", "80012345678", 89, "0001", 233, "B/5", 293, "000000000150000")),
                Riga(Dich("E", "80012345678", 89, "000000001234")),
                Riga(Dich("B", "90012345670", 89, "20202019H501ROMA", 151, "ASSOCIAZIONE SPORTIVA", 211, "90012345670", 535, "F")),
                Riga(Dich("C", "90012345670", 89, "0001", 205, "20", 223, "C/1")),
                Riga(Dich("D", "90012345670", 89, "0001", 233, "D/6")),
                Riga(Dich("E", "90012345670", 89, "000000000500")),
                Riga(0, "9", 1, "000000002000000003000000002000000002") }, Encoding.GetEncoding(1252));
        }

        public void Dispose() { Directory.Delete(cartella, true); }

        /// <summary>
        /// Takes offset/text pairs and overwrites the blanks at each offset, keeping 1898
        /// characters. For example, (0, "0", 15, "ENC1601") puts '0' in column 0 and ENC1601 in
        /// columns 15 to 21. A value that reaches past the end makes Remove throw, and later pairs
        /// overwrite earlier ones.
        /// </summary>
        static string Riga(params object[] campi)
        {
            var r = new StringBuilder(new string(' ', 1898));
            for (int i = 0; i < campi.Length; i += 2)
                r.Remove((int)campi[i], ((string)campi[i + 1]).Length).Insert((int)campi[i], (string)campi[i + 1]);
            return r.ToString();
        }

        /// <summary>
        /// Puts the record type at offset 0, the tax code at 1 and module number 00000001 at 17; a
        /// later pair at 17 replaces that number, as ERRATO.txt does.
        /// </summary>
        static object[] Dich(string tipo, string cf, params object[] campi) { return new object[] { 0, tipo, 1, cf, 17, "00000001" }.Concat(campi).ToArray(); }

        static string Righe(DataTable t) { return string.Join(" | ", t.Rows.Cast<DataRow>().Select(r => string.Join(",", r.ItemArray))); }

        static string Tabella(string sql) { return Righe(Declarations.DB.Qry(sql)); }

        [Fact]
        public void ImportFlussiDaFrmImport()
        {
            string errato = Path.Combine(cartella, "ERRATO.txt");
            // Writes a header and one C record whose module number at offset 17 is 'XXXXXXXX', so
            // the import of this file fails on that field.
            File.WriteAllLines(errato, new[] { Riga(0, "0"), Riga(Dich("C", "80012345678", 17, "XXXXXXXX")) });
            var imp = new EncImport();
            var frm = new frmImport(imp);
            var messaggi = new List<string>();
            // The window's own handler is kept and called last, so its progress display still
            // runs.
            var aRiga = imp.ImportMessage;
            // At the first line imported the user closes the window from its title bar: it stays open while the import runs
            imp.ImportMessage = (m, f) => { messaggi.Add(m); if (messaggi.Count == 1) frm.Invoke((Action)frm.Close); aRiga(m, f); };
            // The files picked in the dialog of btnAggiungi
            frm.OpenFileDialog1.FileName = "\"ENC_2020.txt\" \"ERRATO.txt\"";
            frm.OpenFileDialog1.InitialDirectory = cartella;
            // The window is ready when btnChiudi is enabled; the two steps pick the files and
            // start the import, and Usa then closes the window.
            var titoli = Usa(frm, () => frm.btnChiudi.Enabled, frm.btnAggiungi.PerformClick, frm.btnAvviaImport.PerformClick);

            Assert.Equal(new[] { "Open", "Attenzione", "Import in corso", "Import avvenuto" }, titoli);
            Assert.Equal(new[] { "ENC_2020.txt Import completato con successo", "ERRATO.txt Import non riuscito: Riga 2, campo ProgressivoModulo" },
                frm.lstFileImport.Items.Cast<ListViewItem>().Select(l => l.Text + " " + l.SubItems[2].Text.Split(':').Take(2).Aggregate((a, b) => a + ":" + b)));
            // ENC_2020.txt has 11 lines with one message each; Take(11) ignores what the second
            // file reports.
            Assert.Equal(Enumerable.Range(1, 11).Select(n => "Import riga " + n + " di 11"), messaggi.Take(11));
            // One Import row per file; every record keeps its keys: IDImport, IDTesta, IDFrontespizio
            Assert.Equal("1,ENC_2020.txt | 2,ERRATO.txt", Tabella("SELECT * FROM Import"));
            // ERRATO.txt still leaves its Import row and a Testa row with empty fields.
            Assert.Equal("1,1,0,ENC16,01,01234567890,1,1, | 2,2,0,,,,0,0,", Tabella("SELECT * FROM Testa"));
            // NumeroImmobiliQuadroA and NumeroImmobiliQuadroB come from '000000004000000001' at
            // offset 695, split into 4 and 1; the second declaration has neither a birth date nor
            // those counts.
            Assert.Equal("1,1,1,80012345678,SOCIETÀ DI MUTUO SOCCORSO,2020,05/03/1970 00:00:00,4,1 | 2,1,1,90012345670,ASSOCIAZIONE SPORTIVA,2020,,0,0",
                Tabella("SELECT IDFrontespizio, IDImport, IDTesta, CodiceFiscale, Denominazione, AnnoDichiarazione, DataNascitaRappresentante, NumeroImmobiliQuadroA, NumeroImmobiliQuadroB FROM Frontespizio"));
            // The three modules of one line, each with the line's own fields; the empty modules are gone
            Assert.Equal("1,1,1,1,1,12,A02,VINCOLO STORICO | 2,1,1,1,2,13,C06,VINCOLO STORICO | 3,1,1,1,3,14,C02,VINCOLO STORICO | 4,1,1,1,4,15,B01, | 7,1,1,2,1,20,C01,",
                Tabella("SELECT IDQuadroA, IDImport, IDTesta, IDFrontespizio, ImmNumeroOrdine, ImmFoglio, ImmCatQual, Annotazioni FROM QuadroA"));
            Assert.Equal("1,1,1,1,B05,150000 | 2,1,1,2,D06,", Tabella("SELECT IDQuadroB, IDImport, IDTesta, IDFrontespizio, ImmCatQual, ImmValore FROM QuadroB"));
            Assert.Equal("1,1,1,1,1234 | 2,1,1,2,500", Tabella("SELECT IDQuadroCD, IDImport, IDTesta, IDFrontespizio, IMUDovuta FROM QuadroCD"));
            Assert.Equal("1,1,1,9,2,3,000000002,2", Tabella("SELECT * FROM Coda"));
        }

        [Fact]
        public void RiepilogoFlussiEdEliminazione()
        {
            var imp = new EncImport { ImportMessage = (m, f) => { } };
            // The same file is imported twice, giving two imports with identical contents.
            imp.ExecuteImport(fileEnc);
            imp.ExecuteImport(fileEnc);
            var frm = new frmImportResume(new EncImport());
            var grd = C<DataGridView>(frm, "grdResume");
            Func<string> righe = () => C<Control>(frm, "lblNumeroFlussiImportati").Text + ": " + string.Join(" | ", grd.Rows.Cast<DataGridViewRow>().Select(r => string.Join(",", r.Cells.Cast<DataGridViewCell>().Select(c => c.Value))));
            Func<string> intestazioni = () => string.Join(",", grd.Columns.Cast<DataGridViewColumn>().Select(c => c.HeaderText));
            string prima = null, intestazioniPrima = null;
            // The single step records the grid, selects import 1 and deletes it. Its confirmation
            // is answered by its default button, and Usa then closes the window.
            var titoli = Usa(frm, () => true, () => { prima = righe(); intestazioniPrima = intestazioni(); grd.Rows[0].Selected = true; C<Button>(frm, "btnDelete").PerformClick(); });

            // The display headers, as the window opens and after the reload
            Assert.Equal("Codice,File importato,N°Rec.Testa,N°Rec.Coda,N°Rec.Frontespizio,N°Rec.QuadroA,N°Rec.QuadroB,N°Rec.TestaCD", intestazioniPrima);
            Assert.Equal(intestazioniPrima, intestazioni());
            // The label counts the imports; each row gives the code, the file name and the number
            // of records in each table.
            Assert.Equal("2: 1,ENC_2020.txt,1,1,2,5,2,2 | 2,ENC_2020.txt,1,1,2,5,2,2", prima);
            Assert.Equal(new[] { "Attenzione" }, titoli);
            // After the delete, the grid reloads with import 2 only.
            Assert.Equal("1: 2,ENC_2020.txt,1,1,2,5,2,2", righe());
            // Import 1's row is gone, and each table keeps only import 2's records: the counts
            // equal those of one import, not two.
            Assert.Equal("0,1,1,2,5,2,2", Tabella("SELECT (SELECT COUNT(*) FROM Import WHERE IDImport=1)" + string.Concat(new[] { "Testa", "Coda", "Frontespizio", "QuadroA", "QuadroB", "QuadroCD" }.Select(t => ", (SELECT COUNT(*) FROM " + t + ")"))));
        }

        [Fact]
        public void EsploraStampaEdEsportaLaDichiarazione()
        {
            new EncImport { ImportMessage = (m, f) => { } }.ExecuteImport(fileEnc);
            var explorer = new EncExplorer();
            // FindFrontespizio takes the selected columns and then the filters by position; the
            // tax code and the category are the only filters set.
            Func<string, string, DataTable> cerca = (cf, cat) => explorer.FindFrontespizio("DISTINCT Frontespizio.IDFrontespizio, Denominazione", "", "", "", "", cf, "", "", "", "", "", "", "", cat, "", "");
            Assert.Equal("1,SOCIETÀ DI MUTUO SOCCORSO", Righe(cerca("80012345678", "")));
            DataTable trovate = cerca("", "A02");
            Assert.Equal("1,SOCIETÀ DI MUTUO SOCCORSO", Righe(trovate));

            // PrintManager: the declaration's PDF, on the page backgrounds beside the exe
            Assert.NotNull(Avvio.Exe);
            string pdf = new PrintManager().GetPdfTempFile((int)trovate.Rows[0]["IDFrontespizio"]);
            // pdftotext is started by name and writes the PDF's text to standard output ('-'),
            // which is read here as UTF-8.
            var p = Process.Start(new ProcessStartInfo("pdftotext", "\"" + pdf + "\" -") { UseShellExecute = false, RedirectStandardOutput = true, StandardOutputEncoding = Encoding.UTF8 });
            string testo = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            File.Delete(pdf);
            Assert.Contains("SOCIETÀ DI MUTUO SOCCORSO", testo);
            Assert.Contains("80012345678", testo);
            // IMU due (Quadro C), stored in hundredths of a euro
            Assert.Contains("12,34", testo);
            // A declaration without Quadri C and D prints too
            Declarations.DB.ExecQry("DELETE FROM QuadroCD WHERE IDFrontespizio=2");
            File.Delete(new PrintManager().GetPdfTempFile(2));

            // EncExportCSV: one row per record, the columns in the models' order
            string csv = Path.Combine(cartella, "export.csv");
            new EncExportCSV { DataToExport = trovate, ExportMessage = (m, v, max) => { } }.ExecuteExport(csv);
            var righe = File.ReadAllLines(csv).Select(r => r.Split(';')).ToList();
            // The rows of declaration 1 whose T column is D, by record type: one F, four A (one
            // per QuadroA row), one B, then C and D.
            Assert.Equal("F A A A A B C D", string.Join(" ", righe.Where(r => r[1] == "D").Select(r => r[2].Trim('"'))));
            Assert.Equal("\"Prog.\";T;\"Tipo record\";N°Ordine;Sezione;Foglio;Numero;Subalterno;Indirizzo;Cat./Qual.;Classe", string.Join(";", righe[2].Take(11)));
            // The first A record has progressive 1, order number 1, sheet 12 and category A02, and
            // its empty fields stay empty.
            Assert.Equal("\"1\";D;\"A\";1;;12;;;;A02;", string.Join(";", righe[3].Take(11)));
        }
    }
}
