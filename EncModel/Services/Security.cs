/*
 * Checks credentials against table Utenti and changes passwords. The last accepted username and
 * password are kept in static properties.
 */
using System.Data;

using EncModel.Common;

namespace EncModel.Services
{
    public class Security
    {

        public static string Username { get; set; }
        public static string Password { get; set; }

        public static bool ControllaUsername(string user, string psw)
        {
            DataTable tmp = new DataTable();
            Declarations.DB.ExecQry("SELECT * FROM Utenti WHERE Username=" + Declarations.DB.fStr(user) + " AND Password=" + Declarations.DB.fStr(psw), ref tmp);

            // Any matching row accepts the login. On failure, the stored credentials keep their
            // previous values.
            if (tmp.Rows.Count > 0)
            {
                Username = user; Password = psw;
                return true;
            }

            return false;
        }//

        public static void CambiaPassword(string user, string pwd, string nuovapwd)
        {
            // Updates only when the current password matches. A wrong password changes nothing,
            // and nothing is reported.
            Declarations.DB.ExecQry("UPDATE Utenti SET Password=" + Declarations.DB.fStr(nuovapwd) + " WHERE Username=" + Declarations.DB.fStr(user) + " AND Password=" + Declarations.DB.fStr(pwd));
        }

    }

}
