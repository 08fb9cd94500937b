/*
 * Maps one fixed-length text record to an ORM table row. FieldFixedLength gives each parsed
 * field's start offset and width, and the slots run back to back (0+1=1, 1+9=10, 10+9=19,
 * 19+9=28). OrmTable supplies persistence. The RecordType attribute names the same one-character
 * slot at offset 0 that TipoRecord occupies, paired with the value "9".
 */
using DataExporter.Engine;
using Orm.Data;
using SharedUtils.Globals;
using SmartETL.Attributes;
using System.Data.Common;

namespace EncModel.Model
{
    [SmartETL.Attributes.FixedLengthRecord]
    [OrmTableDefinition("")]
    [RecordType(0, 1, "9", 1898)]
    public class Coda : OrmTable
    {
        public Coda() : base()
        {
        }

        /// <summary>
        /// All three arguments are optional and are passed straight to the OrmTable base.
        /// </summary>
        public Coda(Orm.Data.OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans)
        {
        }

        /// <summary>
        /// The three key properties have no FieldFixedLength, so their values do not come from the
        /// text line.
        /// </summary>
        [OrmColumnDefinition("", typeof(int), false, PrimaryKey = true)]
        public int? IDCoda { get; set; }

        [OrmColumnDefinition("", typeof(int), false)]
        public int? IDImport { get; set; }

        [OrmColumnDefinition("", typeof(int), false)]
        public int? IDTesta { get; set; }

        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(0, 1)]
        public string TipoRecord { get; set; }

        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(1, 9)]
        public long? NumeroRecordB { get; set; }

        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(10, 9)]
        public long? NumeroRecordC { get; set; }

        /// <summary>
        /// Unlike the other three nine-character counts, this one is kept as a string rather than a
        /// long.
        /// </summary>
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(19, 9)]
        public string NumeroRecordD { get; set; }

        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(28, 9)]
        public long? NumeroRecordE { get; set; }
    }
}
