using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Orm.Data;

namespace CSharp.Tests
{
    // Enc's database as the build makes it from Enc.sql, and the user's part in the windows.
    static class Ambiente
    {
        // In a new temporary file (the caller deletes it).
        public static OrmDb NuovoDatabase(string password = null)
        {
            var db = new OrmDb { SelctedSQLDialect = OrmDb.SqlDialect.SqlCE, DatabaseName = Path.GetTempFileName(), Password = password };
            db.ExecQry(File.ReadAllText(Path.Combine(Path.GetDirectoryName(Avvio.Exe), "Enc.sql")));
            return db;
        }

        public static DataTable Qry(this OrmDb db, string sql)
        {
            DataTable t = null;
            db.ExecQry(sql, ref t);
            return t;
        }

        public static T C<T>(Form frm, string nome) where T : Control => (T)frm.Controls.Find(nome, true)[0];

        // Runs azione, closing each modal window (form or message box) it opens, after guarda has looked at it.
        public static List<Form> ChiudendoModali(Action azione, Action<Form> guarda = null)
        {
            var aperte = new List<Form>();
            using (var t = new Timer { Interval = 50 })
            {
                t.Tick += (s, e) =>
                {
                    foreach (Form f in Application.OpenForms.Cast<Form>().Where(x => x.Modal && !aperte.Contains(x)).ToList())
                    {
                        aperte.Add(f);
                        guarda?.Invoke(f);
                        f.DialogResult = DialogResult.Cancel;
                    }
                };
                t.Start();
                azione();
            }
            return aperte;
        }

        // Shows the form modally, as frmMain does, and does the user's steps one by one whenever the form is ready;
        // every dialog it opens (file dialog, message boxes) is answered with its default button and its title kept.
        public static List<string> Usa(Form frm, Func<bool> pronto, params Action[] passi)
        {
            var titoli = new List<string>();
            bool occupato = false;
            int i = 0, tick = 0;
            var t = new Timer { Interval = 100 };
            t.Tick += (s, e) =>
            {
                Form dialogo = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f != frm && f.Modal);
                if (dialogo != null) { titoli.Add(dialogo.Text); ((Button)dialogo.AcceptButton).PerformClick(); }
                else if (!occupato && pronto() || ++tick > 600)
                {
                    occupato = true;
                    Action passo = i < passi.Length && tick <= 600 ? passi[i++] : frm.Close;
                    frm.BeginInvoke((Action)(() => { passo(); occupato = false; }));
                }
            };
            frm.Shown += (s, e) => t.Start();
            frm.ShowDialog();
            t.Dispose();
            return titoli;
        }
    }
}
