/*
 * Imports a fixed-length declaration file into the database, and lists or deletes earlier imports.
 * ExecuteImport registers the record classes with a TextETL parser and saves a new Import row. For
 * each group of parsed records, it links every object to that import and to the latest Testa and
 * Frontespizio seen, then saves it on one shared connection. These links depend on file order: a
 * Frontespizio or Coda must come after a Testa, and each quadro after a Frontespizio. Otherwise
 * test or front is still null and the callback throws. After parsing, FinalizeImport deletes
 * QuadroA rows whose ImmNumeroOrdine is zero.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;

using SharedUtils.Contracts;
using SharedUtils.Utils;

using EncModel.Common;

using SmartETL;

using Orm.Data;

namespace EncModel.Services
{
    public class EncImport : IImport
    {

        public Action<string, string> ImportMessage { get; set; }

        public EncImport() { }

        public ImportState CheckFile(string fileName, ref string IDImport, ref string msgErrore)
        {
            // No check is performed: every file is reported Ok, and IDImport and msgErrore are
            // left unchanged.
            return ImportState.Ok;
        }

        public void ExecuteImport(string fileName)
        {
            TextETL ETL = new TextETL();
            // Registers the record classes the parser can produce from the file's lines.
            ETL.AddModel(typeof(Model.Testa));
            ETL.AddModel(typeof(Model.Frontespizio));
            ETL.AddModel(typeof(Model.QuadroA));
            ETL.AddModel(typeof(Model.QuadroB));
            ETL.AddModel(typeof(Model.QuadroCD));
            ETL.AddModel(typeof(Model.Coda));

            using (DbConnection conn = Declarations.DB.GetNewConnection())
            {

                Model.Import imp = new Model.Import(Declarations.DB, conn);
                imp.NomeFile = Path.GetFileName(fileName);
                // Saved first, because the callback copies imp.IDImport into every record.
                imp.SaveChanges();

                // These are captured by the callback and persist across its calls, so records
                // parsed later receive the keys of their parents.
                Model.Testa test = null;
                Model.Frontespizio front = null;

                // Records in rec are handled in order, and each is saved before the next one. This
                // lets a parent's generated ID be copied into the children that follow it.
                ETL.RecordReadyMethod = (curr, num, rec, ex) =>
                {
                    // ImportMessage must be assigned, since it is invoked without a null check.
                    ImportMessage("Import riga " + curr + " di " + num, fileName);
                    foreach (OrmTable obj in rec)
                    {
                        if (obj is Model.Testa)
                        {
                            ((Model.Testa)obj).IDImport = imp.IDImport;
                            // The reference is kept before SaveChanges below runs on the same
                            // object, so its IDTesta is filled by the time the next Frontespizio
                            // is processed.
                            test = (Model.Testa)obj;
                        }
                        else if (obj is Model.Frontespizio)
                        {
                            ((Model.Frontespizio)obj).IDImport = imp.IDImport;
                            ((Model.Frontespizio)obj).IDTesta = test.IDTesta;
                            // Same reasoning as for test: IDFrontespizio is available to the
                            // following quadri once this object is saved.
                            front = (Model.Frontespizio)obj;
                        }
                        else if (obj is Model.QuadroA)
                        {
                            ((Model.QuadroA)obj).IDImport = imp.IDImport;
                            ((Model.QuadroA)obj).IDTesta = test.IDTesta;
                            ((Model.QuadroA)obj).IDFrontespizio = front.IDFrontespizio;
                        }
                        else if (obj is Model.QuadroB)
                        {
                            ((Model.QuadroB)obj).IDImport = imp.IDImport;
                            ((Model.QuadroB)obj).IDTesta = test.IDTesta;
                            ((Model.QuadroB)obj).IDFrontespizio = front.IDFrontespizio;
                        }
                        else if (obj is Model.QuadroCD)
                        {
                            ((Model.QuadroCD)obj).IDImport = imp.IDImport;
                            ((Model.QuadroCD)obj).IDTesta = test.IDTesta;
                            ((Model.QuadroCD)obj).IDFrontespizio = front.IDFrontespizio;
                        }
                        else if (obj is Model.Coda)
                        {
                            ((Model.Coda)obj).IDImport = imp.IDImport;
                            ((Model.Coda)obj).IDTesta = test.IDTesta;
                        }

                        // Every object is bound to the shared DB and to the connection opened
                        // above before it is saved.
                        obj.Db = Declarations.DB;
                        obj.Connection = conn;
                        obj.SaveChanges();
                    }
                };

                // Parses the file, invoking RecordReadyMethod for the parsed records.
                ETL.Import(fileName);

                // Runs inside the using block, but through Declarations.DB rather than conn.
                FinalizeImport();
            }
        }

        /// <summary>
        /// Performs operations after import
        /// </summary>
        public void FinalizeImport()
        {
            // The DELETE has no IDImport condition, so it removes zero-numbered QuadroA rows from
            // every import, not only the current one.
            Declarations.DB.ExecQry("DELETE FROM QuadroA WHERE ImmNumeroOrdine=0");
        }

        public void DeleteImport(string id)
        {
            // id must be a decimal integer string, or int.Parse throws. The import row is loaded
            // by key and then deleted through the Orm.
            Model.Import imp = new Model.Import(Declarations.DB, null, null);
            imp.GetFromDatabase(new Model.Import() { IDImport = int.Parse(id) }, true);
            imp.Delete(true);
        }

        /// <summary>
        /// Names the key column, which is the first column of ImportResume.
        /// </summary>
        public string IDColumn { get { return "IDImport"; } }

        public DataTable ImportResume()
        {
            DataTable tmp = null;
            // Returns one row per import. Correlated subqueries count the rows of each table that
            // carry that IDImport.
            Declarations.DB.ExecQry(" SELECT IDImport,NomeFile, " +
         "        (SELECT COUNT(*) FROM Testa WHERE Testa.IDImport=Import.IDImport) AS NRecTesta,  " +
         "        (SELECT COUNT(*) FROM Coda WHERE Coda.IDImport=Import.IDImport) AS NRecCoda,  " +
         "        (SELECT COUNT(*) FROM Frontespizio WHERE Frontespizio.IDImport=Import.IDImport) AS NRecFrontespizio,  " +
         "        (SELECT COUNT(*) FROM QuadroA  WHERE QuadroA.IDImport=Import.IDImport) AS NRecQuadroA,  " +
         "        (SELECT COUNT(*) FROM QuadroB WHERE QuadroB.IDImport=Import.IDImport) AS NRecQuadroB,  " +
         "        (SELECT COUNT(*) FROM QuadroCD WHERE QuadroCD.IDImport=Import.IDImport) AS NRecQuadroCD  " +
         "FROM Import", ref tmp);
            return tmp;
        }

        public List<ImportResumeColum> ImportResumeDisplayColumns
        {
            get
            {
                // Each Name must match a column alias produced by ImportResume.
                List<ImportResumeColum> cols = new List<ImportResumeColum>()
                {
                    new ImportResumeColum(){Name = "IDImport" , DisplayName="Codice", Width=100, Visible=true },
                    new ImportResumeColum(){Name = "NomeFile", DisplayName="File importato", Width=150, Visible=true },
                    new ImportResumeColum(){Name = "NRecTesta", DisplayName="N°Rec.Testa", Width=95, Visible=true },
                    new ImportResumeColum(){Name = "NRecCoda", DisplayName="N°Rec.Coda", Width=85, Visible=true },
                    new ImportResumeColum(){Name = "NRecFrontespizio", DisplayName="N°Rec.Frontespizio", Width=105, Visible=true },
                    new ImportResumeColum(){Name = "NRecQuadroA", DisplayName="N°Rec.QuadroA", Width=95, Visible=true },
                    new ImportResumeColum(){Name = "NRecQuadroB", DisplayName="N°Rec.QuadroB", Width=95, Visible=true },
                    new ImportResumeColum(){Name = "NRecQuadroCD", DisplayName="N°Rec.TestaCD", Width=95, Visible=true }
                };
                return cols;
            }
        }

        public Action<IImport> OnPreImport { get; set; }

        public int ErrorsNumber { get; set; }

        public bool Canceled { get; set; }
    }

}
