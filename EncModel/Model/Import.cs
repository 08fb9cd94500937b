/*
 * Maps one import row, identified by IDImport and carrying a file name, and exposes foreign-key
 * lists of the Testa, Coda, Frontespizio and quadro rows that share its IDImport. Quadro rows
 * listed here can also be reached through each Frontespizio's own lists keyed by IDFrontespizio.
 */
using System.Collections.Generic;
using Orm.Data;

namespace EncModel.Model
{
    [OrmTableDefinition("")]
    class Import:OrmTable
    {
        public Import() : base() { }
        /// <summary>
        /// The optional arguments bind the row to a given database, connection and transaction; a
        /// call with none binds to the parameterless constructor.
        /// </summary>
        public Import(OrmDb db = null, System.Data.Common.DbConnection dbConn = null, System.Data.Common.DbTransaction dbTrans = null)
            : base(db, dbConn, dbTrans) { }


        [OrmColumnDefinition("", PrimaryKey=true)]
        public int? IDImport { get; set; }

        [OrmColumnDefinition("")]
        public string NomeFile { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<Testa> Teste { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<Coda> Code { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<Frontespizio> Frontespizi { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<QuadroA> QuadriA { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<QuadroB> QuadriB { get; set; }

        [OrmForeignKey("IDImport", "IDImport")]
        public List<QuadroCD> QuadrICD { get; set; }
    }
}
