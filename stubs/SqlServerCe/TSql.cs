// Stand-in for SQL Server Compact's T-SQL semantics where Enc's SQL meets SQLite's differences: LEN(); `+` that
// concatenates text and adds numbers (each binary `+` becomes a call to PIU, which decides by the operand types at
// run time); text compared ignoring case and trailing blanks (SQLite's default collation replaced); LIKE ignoring case.
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    static class TSql
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        const StringComparison NoCase = StringComparison.OrdinalIgnoreCase;

        internal static void Registra()
        {
            foreach (var t in new[] { typeof(Len), typeof(Piu), typeof(Confronto), typeof(Like) }) SqliteFunction.RegisterFunction(t);
        }

        // A token: blanks and comments before it, then a literal, a (dotted) name, a number or one symbol.
        static readonly Regex Token = new Regex(@"\G(?:\s|--[^\n]*|/\*[\s\S]*?\*/)*(?<v>'(?:[^']|'')*'|(?:@?[^\W\d]\w*|\[[^\]]*\]|""[^""]*"")(?:\.(?:[^\W\d]\w*|\[[^\]]*\]|""[^""]*""|\*))*|\d*\.?\d+(?:[eE][-+]?\d+)?|[<>!]=|<>|.|$)");
        static readonly HashSet<string> Parole = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "WHEN", "THEN", "ELSE", "CASE", "BY", "IS", "IN", "LIKE", "BETWEEN", "SET", "VALUES", "AS", "JOIN", "HAVING", "UNION", "ALL", "DISTINCT", "EXISTS", "TOP", "INTO", "ESCAPE" };

        /// <summary>Turns each binary `a + b` into PIU(a, b); `*`, `/`, `%` bind tighter, `+`/`-` group from the left.</summary>
        internal static string Riscrivi(string sql)
        {
            if (sql == null || sql.IndexOf('+') < 0) return sql;
            var f = new List<string>();
            var v = new List<string>();
            for (Match m = Token.Match(sql); m.Success && m.Length > 0; m = m.NextMatch()) { f.Add(m.Value); v.Add(m.Groups["v"].Value); }
            for (int k = 1; k < v.Count - 1; k++)
            {
                if (v[k] != "+" || !Operando(v, k - 1)) continue;
                int a = Sinistra(v, k - 1), b = Destra(v, k + 1);
                string prima = f[a].Substring(0, f[a].Length - v[a].Length);
                string e = "PIU(" + string.Concat(f.Skip(a).Take(k - a)).Substring(prima.Length) + "," + Riscrivi(string.Concat(f.Skip(k + 1).Take(b - k))) + ")";
                f.RemoveRange(a, b - a + 1);
                v.RemoveRange(a, b - a + 1);
                f.Insert(a, prima + e);
                v.Insert(a, e);
                k = a;
            }
            return string.Concat(f);
        }

        static bool Op(string s, string ops) => s.Length == 1 && ops.IndexOf(s[0]) >= 0;

        // Whether token j can end an operand (a name, a literal, a number, `)` or END).
        static bool Operando(List<string> v, int j) =>
            v[j] == ")" || v[j].Length > 0 && (char.IsLetterOrDigit(v[j][0]) || "'[\"_.@".IndexOf(v[j][0]) >= 0) && !Parole.Contains(v[j]);

        static bool Funzione(List<string> v, int j) => j >= 0 && v[j].Length > 0 && char.IsLetter(v[j][0]) && !Parole.Contains(v[j]);

        // Index of the token that closes (dir 1) or opens (dir -1) the group begun at j.
        static int Coppia(List<string> v, int j, int dir, string altro)
        {
            string questo = v[j];
            for (int d = 0; j >= 0 && j < v.Count; j += dir)
            {
                if (v[j].Equals(questo, NoCase)) d++;
                else if (v[j].Equals(altro, NoCase) && --d == 0) return j;
            }
            return dir < 0 ? 0 : v.Count - 1;
        }

        // First token of the additive expression that ends at token j.
        static int Sinistra(List<string> v, int j)
        {
            int s = v[j] == ")" ? Coppia(v, j, -1, "(") : v[j].Equals("END", NoCase) ? Coppia(v, j, -1, "CASE") : j;
            if (v[j] == ")" && Funzione(v, s - 1)) s--;
            while (s > 0 && Op(v[s - 1], "+-") && !(s > 1 && Operando(v, s - 2))) s--;
            return s > 1 && Op(v[s - 1], "+-*/%") && Operando(v, s - 2) ? Sinistra(v, s - 2) : s;
        }

        // Last token of the multiplicative term that begins at token i.
        static int Destra(List<string> v, int i)
        {
            while (i < v.Count - 1 && Op(v[i], "+-")) i++;
            int e = v[i] == "(" ? Coppia(v, i, 1, ")")
                : v[i].Equals("CASE", NoCase) ? Coppia(v, i, 1, "END")
                : i + 1 < v.Count && v[i + 1] == "(" && Funzione(v, i) ? Coppia(v, i + 1, 1, ")") : i;
            return e + 2 < v.Count && Op(v[e + 1], "*/%") ? Destra(v, e + 2) : e;
        }

        [SqliteFunction(Name = "PIU", Arguments = 2, FuncType = FunctionType.Scalar)]
        class Piu : SqliteFunction
        {
            public override object Invoke(object[] a)
            {
                if (a[0] is DBNull || a[1] is DBNull) return DBNull.Value;
                if (a[0] is string && a[1] is string) return (string)a[0] + (string)a[1];
                object x = Numero(a[0]), y = Numero(a[1]);
                return x is long && y is long ? (object)((long)x + (long)y) : Convert.ToDouble(x, Inv) + Convert.ToDouble(y, Inv);
            }

            // Text added to a number is converted to a number first, as in T-SQL (an error if it is not one).
            static object Numero(object o) =>
                !(o is string s) ? o : long.TryParse(s.Trim(), NumberStyles.Integer, Inv, out long l) ? l : (object)double.Parse(s, Inv);
        }

        [SqliteFunction(Name = "LEN", Arguments = 1, FuncType = FunctionType.Scalar)]
        class Len : SqliteFunction
        {
            public override object Invoke(object[] a) =>
                a[0] is DBNull ? DBNull.Value : (object)(long)Convert.ToString(a[0], Inv).TrimEnd(' ').Length;
        }

        // The collation SQLite uses for every text column without one of its own.
        [SqliteFunction(Name = "BINARY", FuncType = FunctionType.Collation)]
        class Confronto : SqliteFunction
        {
            public override int Compare(string x, string y) => string.Compare(x.TrimEnd(' '), y.TrimEnd(' '), Inv, CompareOptions.IgnoreCase);
        }

        // `x LIKE p` calls like(p, x): % and _ as wildcards, case ignored beyond ASCII too.
        [SqliteFunction(Name = "LIKE", Arguments = 2, FuncType = FunctionType.Scalar)]
        class Like : SqliteFunction
        {
            string modello;
            Regex regex;

            public override object Invoke(object[] a)
            {
                if (a[0] is DBNull || a[1] is DBNull) return DBNull.Value;
                string p = Convert.ToString(a[0], Inv);
                if (p != modello)
                    regex = new Regex("^" + Regex.Escape(modello = p).Replace("%", ".*").Replace("_", ".") + "$", RegexOptions.IgnoreCase | RegexOptions.CultureInvariant | RegexOptions.Singleline);
                return regex.IsMatch(Convert.ToString(a[1], Inv)) ? 1L : 0L;
            }
        }
    }
}
