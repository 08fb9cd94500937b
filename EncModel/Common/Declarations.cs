/*
 * Holds one shared OrmDb instance and sets it up for the SqlCE dialect, taking the database name
 * from product configuration and the password from license info.
 */
using EncModel.Model;
using Orm.Data;
using LicenseManager;

namespace EncModel.Common
{
    public class Declarations
    {
        public static OrmDb DB = new OrmDb();

        public static void InizializzaConnessioneDatabase()
        {
            DB.SelctedSQLDialect = Orm.Data.OrmDb.SqlDialect.SqlCE;
            DB.DatabaseName = ProductConfiguration.Current.NomeDatabase;
            DB.Password = License.CurrentProductInfo.DatabasePassword;
        }
    }
}
