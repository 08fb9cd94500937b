using System;
using System.Diagnostics;
using System.IO;
using AccertaTu.Data;
using AccertaTu.Data.Catasto;
using Orm.Data;
using Xunit;

namespace CSharp.Tests
{
    // The visura PDF of the sample building on a fresh copy of Catasto.mdb (examples/VisuraCatastale/Catasto.sql,
    // put beside the tests by the build), through OrmDb's Access dialect (ODBCSYSINI on stubs/AccessOdbc/etc);
    // the PDF is read with pdftotext.
    public class VisuraCatastaleTests
    {
        [Fact]
        public void VisuraHoldsTheBuildingAndItsOwnersShares()
        {
            var db = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".mdb");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Catasto.mdb"), db);
            Declarations.DbCatasto = new OrmDb { SelctedSQLDialect = OrmDb.SqlDialect.Access, DatabaseName = db };
            var pdf = new PrintVisuraCatastale().GetPdfTempFile("1", "1001");
            try
            {
                var p = Process.Start(new ProcessStartInfo("pdftotext", "-layout \"" + pdf + "\" -") { UseShellExecute = false, RedirectStandardOutput = true });
                var testo = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                Assert.Contains("Foglio:12 Particella:345 Sub.:6", testo);
                Assert.Matches(@"\n +1 +12 +345 +6 +1 +A/2 +3 +5,5 vani", testo);
                Assert.Matches(@"ROSSI MARIO nato a Torino il 01/01/1970 +RSSMRA70A01L219X +\(1\) Proprieta' per 2/3 ", testo);
                Assert.Matches(@"BIANCHI ANNA nato a Torino il 01/02/1972 +BNCNNA72B41L219Y +\(1\) Proprieta' per 1/3 ", testo);
            }
            finally
            {
                File.Delete(pdf);
                File.Delete(db);
            }
        }
    }
}
