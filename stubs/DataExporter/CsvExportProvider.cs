// Stand-in for DataExporter.Engine's ExportDefinitionAttribute and CsvExportProvider (outside code
// no registry serves), written from EncModel's EncExportCSV and models. Readings chosen:
// - one row per record, the properties with ExportDefinition as columns in Position order, the
//   value as text in the current culture ("" for null), ';' after each value but the last, like
//   the suite's other CSV code, UTF-8 with a byte order mark like LeggiRuolo's CSV files;
// - a header row (the Column texts, same enclosing rules) before the first record of each class:
//   the rows of several record types share one file and the models tell header from data rows by
//   the column "T" (CampoTestataDati = "D" on every data row), which a header row fills with "T";
// - AlwaysEnclosed puts the value in quotes; an empty value writes "" only when ExportEmptyString,
//   else nothing; a value with ';', a quote or a line break is quoted anyway (quotes doubled).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;

namespace DataExporter.Engine
{
    [AttributeUsage(AttributeTargets.Property)]
    public class ExportDefinitionAttribute : Attribute
    {
        public int Position { get; set; }
        public string Column { get; set; }
        public bool ExportEmptyString { get; set; }
        public bool AlwaysEnclosed { get; set; }

        public ExportDefinitionAttribute() { }

        public ExportDefinitionAttribute(int position, string column) : this(position, column, false, false) { }

        public ExportDefinitionAttribute(int position, string column, bool exportEmptyString, bool alwaysEnclosed)
        {
            Position = position; Column = column; ExportEmptyString = exportEmptyString; AlwaysEnclosed = alwaysEnclosed;
        }
    }

    public class CsvExportProvider
    {
        private const string Separatore = ";";
        private readonly StreamWriter writer;
        private readonly HashSet<Type> conIntestazione = new HashSet<Type>();

        public CsvExportProvider(string fileName)
        {
            writer = new StreamWriter(fileName, false, Encoding.UTF8);
        }

        /// <summary>Writes one record, or each record of a list.</summary>
        public void WriteRecord(object record)
        {
            if (record is IEnumerable && !(record is string))
            {
                foreach (object r in (IEnumerable)record)
                    WriteRecord(r);
                return;
            }
            var colonne = record.GetType().GetProperties()
                .Select(p => new { Proprieta = p, Def = p.GetCustomAttribute<ExportDefinitionAttribute>() })
                .Where(c => c.Def != null)
                .OrderBy(c => c.Def.Position)
                .ToList();
            if (conIntestazione.Add(record.GetType()))
                writer.WriteLine(string.Join(Separatore, colonne.Select(c => Campo(c.Def.Column ?? "", c.Def))));
            writer.WriteLine(string.Join(Separatore, colonne.Select(c => Campo(Convert.ToString(c.Proprieta.GetValue(record, null)), c.Def))));
        }

        public void Close()
        {
            writer.Close();
        }

        private static string Campo(string valore, ExportDefinitionAttribute def)
        {
            if (valore == "")
                return def.ExportEmptyString ? "\"\"" : "";
            if (def.AlwaysEnclosed || valore.IndexOfAny(new[] { ';', '"', '\r', '\n' }) >= 0)
                return "\"" + valore.Replace("\"", "\"\"") + "\"";
            return valore;
        }
    }
}
