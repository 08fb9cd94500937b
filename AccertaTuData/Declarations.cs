/*
 * Holds shared database handles as static settable properties; they start null, so each must be
 * assigned before use, e.g. DbCatasto before any Catasto query.
 */
using Orm.Data;

namespace AccertaTu.Data
{
    public class Declarations
    {
        public static OrmDb DbDocfa { get; set; }
        public static OrmDb DbGedat { get; set; }
        public static OrmDb DbEnc { get; set; }
        public static OrmDb DbFacilityTares { get; set; }
        public static OrmDb DbICI { get; set; }
        public static OrmDb DbCatasto { get; set; }
        public static OrmDb DbTares { get; set; }
        public static OrmDb DbRedditi { get; set; }
        public static OrmDb DbRuolo { get; set; }
        public static OrmDb DbTarsu { get; set; }
    }
}
