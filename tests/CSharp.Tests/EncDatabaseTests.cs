using System;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Linq;
using EncModel.Model;
using Orm.Data;
using Xunit;

namespace CSharp.Tests
{
    // Enc's database on the SQL Server Compact stand-in, through OrmDb (dialect SqlCE) and OrmTable as EncModel uses them.
    public class EncDatabaseTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for every test, so each test gets its own file made from
        /// Enc.sql and opened with a password.
        /// </summary>
        readonly OrmDb db = Ambiente.NuovoDatabase("pwd");

        public void Dispose() { File.Delete(db.DatabaseName); }

        [Fact]
        public void NuovoDatabaseDaEncSql()
        {
            // EncExplorer.GetCategoriaFilters
            var cat = db.Qry(" SELECT ID," + db.Concat(new string[] { "ID", "'-'", "Descrizione" }) + " AS DescrizioneCat FROM TipCategorieFabbricati");
            // Enc.sql seeds 50 building categories, so this count fails if that seed changes.
            Assert.Equal(50, cat.Rows.Count);
            Assert.Equal("A02-Abitazioni di tipo civile", cat.Select("ID = 'A02'")[0]["DescrizioneCat"]);
            // EncConfiguration, Security.ControllaUsername (the name compared as SQL CE does), PrintManager.GetFields
            db.ExecQry("UPDATE Configurazione SET NomeComune=" + db.fStr("Comune d'Esempio"));
            // Single() also proves that Configurazione holds exactly one row, and the apostrophe
            // checks that fStr's quoting round-trips.
            Assert.Equal("Comune d'Esempio", db.Qry("SELECT * FROM Configurazione").Rows.Cast<DataRow>().Single()["NomeComune"]);
            // The stored username matches 'ADMIN' only because text comparison ignores case.
            Assert.Equal(1, db.Qry("SELECT * FROM Utenti WHERE Username=" + db.fStr("ADMIN") + " AND Password=" + db.fStr("admin")).Rows.Count);
            Assert.Equal(typeof(int), db.Qry("SELECT * FROM LayoutStampa").Columns["NumeroPagina"].DataType);
        }

        [Fact]
        public void OrmTableSalvaRileggeECancellaACascata()
        {
            Frontespizio front;
            using (DbConnection conn = db.GetNewConnection())
            {
                front = new Frontespizio { Db = db, Connection = conn, IDImport = 1, DataImpegno = new DateTime(2020, 12, 31) };
                front.SaveChanges();
                for (int i = 1; i <= 2; i++)
                    new QuadroA { Db = db, Connection = conn, IDImport = 1, IDFrontespizio = front.IDFrontespizio, ProgressivoModulo = i }.SaveChanges();
                // The third Frontespizio is saved inside a transaction that is rolled back, so
                // only one row exists and the next ID stays 2.
                DbTransaction trans = conn.BeginTransaction();
                new Frontespizio(db, conn, trans) { IDImport = 1 }.SaveChanges();
                trans.Rollback();
            }
            DbConnection nessunaConn = null;
            DbTransaction nessunaTrans = null;
            Assert.Equal("2", db.ProssimoID("IDFrontespizio", "Frontespizio", ref nessunaConn, ref nessunaTrans));

            // PrintManager, EncExportCSV: the declaration read back with its QuadroA; deleted with them
            var letto = new Frontespizio(db, null, null);
            // A template that carries only the key selects the row; with true, the QuadriA are
            // loaded as well, as the next assertions check.
            letto.GetFromDatabase(new Frontespizio { IDFrontespizio = front.IDFrontespizio }, true);
            Assert.Equal(new DateTime(2020, 12, 31), letto.DataImpegno);
            Assert.Equal(new[] { 1, 2 }, letto.QuadriA.Select(q => q.ProgressivoModulo));
            Assert.Equal(new int?[] { 1, 2 }, letto.QuadriA.Select(q => q.IDQuadroA));
            letto.Delete(true);
            // Both counts are zero after the cascading delete; the sum of the two integer
            // subqueries comes back as a long, hence 0L.
            Assert.Equal(0L, db.Qry("SELECT (SELECT COUNT(*) FROM Frontespizio) + (SELECT COUNT(*) FROM QuadroA)").Rows[0][0]);
        }

        [Fact]
        public void OrmTableSalvatoDueVolteAggiornaLaRiga()
        {
            var f = new Frontespizio { Db = db, IDImport = 1, Denominazione = "Prima" };
            f.SaveChanges();
            f.Denominazione = "Seconda";
            f.SaveChanges();
            // The second SaveChanges updates the row saved by the first; a second insert would add
            // a row and a ' / ' to the joined text.
            Assert.Equal("1|Seconda", string.Join(" / ", db.Qry("SELECT IDFrontespizio, Denominazione FROM Frontespizio").Rows.Cast<DataRow>().Select(r => r[0] + "|" + r[1])));
        }

        [Fact]
        public void SqlDiEncExplorer()
        {
            using (DbConnection conn = db.GetNewConnection())
            {
                var f = new Frontespizio { Db = db, Connection = conn, IDImport = 1, Denominazione = "Società di Mutuo Soccorso" };
                f.SaveChanges();
                // Section 'A  ' carries trailing blanks, and the two qualities differ only in
                // case; the queries below depend on both differences being ignored.
                foreach (var (sez, cat) in new[] { ("A  ", "A02"), ("B", "Fabbricato rurale"), ("B", "FABBRICATO RURALE") })
                    new QuadroA { Db = db, Connection = conn, IDImport = 1, IDFrontespizio = f.IDFrontespizio, ImmSez = sez, ImmCatQual = cat }.SaveChanges();
            }
            Assert.Equal("1-Società di Mutuo Soccorso", db.Qry("SELECT " + db.Concat("IDFrontespizio", "'-'", "Denominazione") + " FROM Frontespizio").Rows[0][0]);

            // EncExplorer.FindFrontespizio with the name, section and category filters
            var trovati = db.Qry(" SELECT DISTINCT Frontespizio.IDFrontespizio FROM (Frontespizio      LEFT JOIN QuadroA ON Frontespizio.IDFrontespizio=QuadroA.IDFrontespizio)      LEFT JOIN QuadroB ON Frontespizio.IDFrontespizio=QuadroB.IDFrontespizio  WHERE 1=1 "
                + " AND Denominazione LIKE " + db.fStr("%SOCIETÀ%")
                + " AND (QuadroA.ImmSez = " + db.fStr("a") + " OR QuadroB.ImmSez = " + db.fStr("a") + ")"
                + " AND ((QuadroA.ImmCatQual LIKE " + db.fStr("%A02%") + " AND LEN(QuadroA.ImmCatQual)<=3) OR (QuadroB.ImmCatQual LIKE " + db.fStr("%A02%") + " AND LEN(QuadroB.ImmCatQual)<=3))");
            Assert.Equal(1, trovati.Rows.Count);
            Assert.Equal(1, (int)trovati.Rows[0]["IDFrontespizio"]);
            // EncExplorer.GetQualitaFilters: one quality, whatever its case
            Assert.Equal(1, db.Qry(" SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroA WHERE LEN(ImmCatQual)>3 UNION SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroB WHERE LEN(ImmCatQual)>3 ORDER BY 1").Rows.Count);
        }
    }
}
