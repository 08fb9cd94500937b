using System;
using System.IO;
using AccertaTu.Data;
using AccertaTu.Data.Catasto;
using Orm.Data;

namespace VisuraCatastale
{
    /// <summary>
    /// Example caller of AccertaTuData: the visura PDF of the sample building in Catasto.mdb (made from
    /// Catasto.sql by the build), written to the temp folder.
    /// </summary>
    class Program
    {
        static void Main()
        {
            Declarations.DbCatasto = new OrmDb { SelctedSQLDialect = OrmDb.SqlDialect.Access, DatabaseName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Catasto.mdb") };
            Console.WriteLine(new PrintVisuraCatastale().GetPdfTempFile("1", "1001"));
        }
    }
}
