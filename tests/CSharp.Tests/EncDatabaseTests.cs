using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Linq;
using Orm.Data;
using Xunit;

namespace CSharp.Tests
{
    // Enc's database on the SQL Server Compact stand-in, through OrmDb (dialect SqlCE) and OrmTable as EncModel uses them.
    public class EncDatabaseTests : IDisposable
    {
        readonly OrmDb db = new OrmDb { SelctedSQLDialect = OrmDb.SqlDialect.SqlCE, DatabaseName = Path.GetTempFileName(), Password = "pwd" };

        public EncDatabaseTests() { db.ExecQry(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Enc.sql"))); }

        public void Dispose() { File.Delete(db.DatabaseName); }

        DataTable Qry(string sql) { DataTable t = null; db.ExecQry(sql, ref t); return t; }

        [Fact]
        public void NuovoDatabaseDaEncSql()
        {
            // EncExplorer.GetCategoriaFilters
            var cat = Qry(" SELECT ID," + db.Concat(new string[] { "ID", "'-'", "Descrizione" }) + " AS DescrizioneCat FROM TipCategorieFabbricati");
            Assert.Equal(50, cat.Rows.Count);
            Assert.Equal("A02-Abitazioni di tipo civile", cat.Select("ID = 'A02'")[0]["DescrizioneCat"]);
            // EncConfiguration, Security.ControllaUsername (the name compared as SQL CE does), PrintManager.GetFields
            db.ExecQry("UPDATE Configurazione SET NomeComune=" + db.fStr("Comune d'Esempio"));
            Assert.Equal("Comune d'Esempio", Qry("SELECT * FROM Configurazione").Rows.Cast<DataRow>().Single()["NomeComune"]);
            Assert.Equal(1, Qry("SELECT * FROM Utenti WHERE Username=" + db.fStr("ADMIN") + " AND Password=" + db.fStr("admin")).Rows.Count);
            Assert.Equal(typeof(int), Qry("SELECT * FROM LayoutStampa").Columns["NumeroPagina"].DataType);
        }

        [Fact]
        public void OrmTableSalvaRileggeECancellaACascata()
        {
            Import imp;
            using (DbConnection conn = db.GetNewConnection())
            {
                imp = new Import(db, conn) { NomeFile = "ENC_2020.txt" };
                imp.SaveChanges();
                var front = new Frontespizio { Db = db, Connection = conn, IDImport = imp.IDImport, DataImpegno = new DateTime(2020, 12, 31) };
                front.SaveChanges();
                for (int i = 1; i <= 2; i++)
                    new QuadroA { Db = db, Connection = conn, IDImport = imp.IDImport, IDFrontespizio = front.IDFrontespizio, ProgressivoModulo = i }.SaveChanges();
                DbTransaction trans = conn.BeginTransaction();
                new Import(db, conn, trans) { NomeFile = "annullato.txt" }.SaveChanges();
                trans.Rollback();
            }
            DbConnection nessunaConn = null;
            DbTransaction nessunaTrans = null;
            Assert.Equal("2", db.ProssimoID("IDImport", "Import", ref nessunaConn, ref nessunaTrans));

            // EncImport.DeleteImport
            var letto = new Import(db, null, null);
            letto.GetFromDatabase(new Import { IDImport = imp.IDImport }, true);
            Assert.Equal("ENC_2020.txt", letto.NomeFile);
            var f = Assert.Single(letto.Frontespizi);
            Assert.Equal(new DateTime(2020, 12, 31), f.DataImpegno);
            Assert.Equal(new[] { 1, 2 }, f.QuadriA.Select(q => q.ProgressivoModulo));
            Assert.Equal(new int?[] { 1, 2 }, letto.QuadriA.Select(q => q.IDQuadroA));
            letto.Delete(true);
            Assert.Equal(0L, Qry("SELECT (SELECT COUNT(*) FROM Import) + (SELECT COUNT(*) FROM Frontespizio) + (SELECT COUNT(*) FROM QuadroA)").Rows[0][0]);
        }

        [Fact]
        public void SqlDiEncExplorerEImportResume()
        {
            using (DbConnection conn = db.GetNewConnection())
            {
                var imp = new Import(db, conn) { NomeFile = "enc.txt" };
                imp.SaveChanges();
                var f = new Frontespizio { Db = db, Connection = conn, IDImport = imp.IDImport, Denominazione = "Società di Mutuo Soccorso" };
                f.SaveChanges();
                foreach (var (sez, cat) in new[] { ("A  ", "A02"), ("B", "Fabbricato rurale"), ("B", "FABBRICATO RURALE") })
                    new QuadroA { Db = db, Connection = conn, IDImport = imp.IDImport, IDFrontespizio = f.IDFrontespizio, ImmSez = sez, ImmCatQual = cat }.SaveChanges();
            }
            Assert.Equal("1-enc.txt", Qry("SELECT " + db.Concat("IDImport", "'-'", "NomeFile") + " FROM Import").Rows[0][0]);

            // EncExplorer.FindFrontespizio with the name, section and category filters
            var trovati = Qry(" SELECT DISTINCT Frontespizio.IDFrontespizio FROM (Frontespizio      LEFT JOIN QuadroA ON Frontespizio.IDFrontespizio=QuadroA.IDFrontespizio)      LEFT JOIN QuadroB ON Frontespizio.IDFrontespizio=QuadroB.IDFrontespizio  WHERE 1=1 "
                + " AND Denominazione LIKE " + db.fStr("%SOCIETÀ%")
                + " AND (QuadroA.ImmSez = " + db.fStr("a") + " OR QuadroB.ImmSez = " + db.fStr("a") + ")"
                + " AND ((QuadroA.ImmCatQual LIKE " + db.fStr("%A02%") + " AND LEN(QuadroA.ImmCatQual)<=3) OR (QuadroB.ImmCatQual LIKE " + db.fStr("%A02%") + " AND LEN(QuadroB.ImmCatQual)<=3))");
            Assert.Equal(1, trovati.Rows.Count);
            Assert.Equal(1, (int)trovati.Rows[0]["IDFrontespizio"]);
            // EncExplorer.GetQualitaFilters: one quality, whatever its case
            Assert.Equal(1, Qry(" SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroA WHERE LEN(ImmCatQual)>3 UNION SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroB WHERE LEN(ImmCatQual)>3 ORDER BY 1").Rows.Count);

            // EncImport.ImportResume
            var riepilogo = Qry(" SELECT IDImport,NomeFile, " +
         "        (SELECT COUNT(*) FROM Testa WHERE Testa.IDImport=Import.IDImport) AS NRecTesta,  " +
         "        (SELECT COUNT(*) FROM Coda WHERE Coda.IDImport=Import.IDImport) AS NRecCoda,  " +
         "        (SELECT COUNT(*) FROM Frontespizio WHERE Frontespizio.IDImport=Import.IDImport) AS NRecFrontespizio,  " +
         "        (SELECT COUNT(*) FROM QuadroA  WHERE QuadroA.IDImport=Import.IDImport) AS NRecQuadroA,  " +
         "        (SELECT COUNT(*) FROM QuadroB WHERE QuadroB.IDImport=Import.IDImport) AS NRecQuadroB,  " +
         "        (SELECT COUNT(*) FROM QuadroCD WHERE QuadroCD.IDImport=Import.IDImport) AS NRecQuadroCD  " +
         "FROM Import").Rows[0];
            Assert.Equal("enc.txt 0 1 3 0", string.Join(" ", riepilogo["NomeFile"], riepilogo["NRecTesta"], riepilogo["NRecFrontespizio"], riepilogo["NRecQuadroA"], riepilogo["NRecQuadroCD"]));
        }

        // Tables of Enc's models, reduced to the columns these tests write.
        [OrmTableDefinition("")]
        public class Import : OrmTable
        {
            public Import() { }
            public Import(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans) { }
            [OrmColumnDefinition("", PrimaryKey = true)] public int? IDImport { get; set; }
            [OrmColumnDefinition("")] public string NomeFile { get; set; }
            [OrmForeignKey("IDImport", "IDImport")] public List<Frontespizio> Frontespizi { get; set; }
            [OrmForeignKey("IDImport", "IDImport")] public List<QuadroA> QuadriA { get; set; }
        }

        [OrmTableDefinition("")]
        public class Frontespizio : OrmTable
        {
            public Frontespizio() { }
            public Frontespizio(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans) { }
            [OrmColumnDefinition("", PrimaryKey = true)] public int? IDFrontespizio { get; set; }
            [OrmColumnDefinition("")] public int? IDImport { get; set; }
            [OrmColumnDefinition("")] public string Denominazione { get; set; }
            [OrmColumnDefinition("")] public DateTime? DataImpegno { get; set; }
            [OrmForeignKey("IDFrontespizio", "IDFrontespizio")] public List<QuadroA> QuadriA { get; set; }
        }

        [OrmTableDefinition("")]
        public class QuadroA : OrmTable
        {
            public QuadroA() { }
            public QuadroA(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans) { }
            [OrmColumnDefinition(PrimaryKey = true)] public int? IDQuadroA { get; set; }
            [OrmColumnDefinition] public int? IDImport { get; set; }
            [OrmColumnDefinition] public int? IDFrontespizio { get; set; }
            [OrmColumnDefinition] public int ProgressivoModulo { get; set; }
            [OrmColumnDefinition] public string ImmSez { get; set; }
            [OrmColumnDefinition] public string ImmCatQual { get; set; }
        }
    }
}
