/*
 * Reads and writes the configuration kept in table Configurazione through the shared
 * Declarations.DB object.
 */
using System.Data;

using EncModel.Common;

namespace EncModel.Services
{
    public class EncConfiguration
    {

        public static DataRow GetConfiguration()
        {
            DataTable tmp = null;
            Declarations.DB.ExecQry("SELECT * FROM Configurazione", ref tmp);
            // Only the first row is returned, and an empty table makes Rows[0] throw.
            return tmp.Rows[0];
        }//

        public static void SetConfiguration(string NomeEnte)
        {
            Declarations.DB.ExecQry("UPDATE Configurazione SET NomeComune=" + Declarations.DB.fStr(NomeEnte));
        }

    }

}//
