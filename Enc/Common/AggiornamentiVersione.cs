using System;
using System.Data;
using System.Data.Common;
using EncModel.Common;
using EncModel.Services;

namespace Enc.Common
{
    /// <summary>
    /// Porta il database in uso alla versione del programma. La versione del database è nella colonna Versione
    /// di Configurazione; un database che non ha la colonna è alla versione 0 (come lo crea Database\Enc.sql).
    /// </summary>
    public static class AggiornamentiVersione
    {
        /// <summary>
        /// Aggiornamenti[i] porta il database dalla versione i alla i + 1; la versione del programma è il loro numero.
        /// </summary>
        static readonly string[][] Aggiornamenti =
        {
            new[] { "ALTER TABLE Configurazione ADD Versione INT" },
        };

        public static int Versione { get { return Aggiornamenti.Length; } }

        /// <summary>
        /// Esegue in ordine gli aggiornamenti oltre la versione del database, ognuno in una transazione che registra
        /// anche la nuova versione; un database già alla versione del programma (o oltre) resta com'è.
        /// </summary>
        public static void Applica()
        {
            DataRow conf = EncConfiguration.GetConfiguration();
            int versione = conf.Table.Columns.Contains("Versione") && conf["Versione"] != DBNull.Value ? Convert.ToInt32(conf["Versione"]) : 0;
            for (; versione < Aggiornamenti.Length; versione++)
            {
                using (DbConnection conn = Declarations.DB.GetNewConnection())
                using (DbTransaction trans = conn.BeginTransaction())
                {
                    foreach (string sql in Aggiornamenti[versione])
                    {
                        Declarations.DB.ExecQry(sql, conn, trans);
                    }
                    DbCommand cmd = conn.CreateCommand();
                    cmd.Transaction = trans;
                    cmd.CommandText = "UPDATE Configurazione SET Versione=@versione";
                    DbParameter par = cmd.CreateParameter();
                    par.ParameterName = "@versione";
                    par.Value = versione + 1;
                    cmd.Parameters.Add(par);
                    cmd.ExecuteNonQuery();
                    trans.Commit();
                }
            }
        }
    }
}
