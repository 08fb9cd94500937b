// Stand-in for NExcel's Workbook, Sheet and Cell (a JExcelApi-style reader no registry serves),
// written from LeggiRuolo's RuoloImport; it hands the reading on to ExcelDataReader, so .xls and
// .xlsx both open. getWorkbook reads every sheet into memory and closes the file (the caller never
// closes it). Cell.Contents is the text the spreadsheet shows, written the Italian way whatever
// the machine's culture, as RuoloImport reads it: a number through its cell format ("#,##0.00"
// gives "1.234,56", General "1234,56", "00000" keeps "00100"), a date as dd/mm/yyyy (with the
// time after it when there is one), text as it is, "" for an empty cell or one past the sheet's
// last column or row.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using ExcelDataReader;
using ExcelNumberFormat;

namespace NExcel
{
    public class Workbook
    {
        public Sheet[] Sheets { get; private set; }

        public static Workbook getWorkbook(string path)
        {
            List<Sheet> fogli = new List<Sheet>();
            using (FileStream stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.Read))
            using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(stream))
            {
                do
                {
                    Sheet foglio = new Sheet();
                    while (reader.Read())
                    {
                        Cell[] riga = new Cell[reader.FieldCount];
                        for (int i = 0; i < riga.Length; i++)
                            riga[i] = new Cell(Testo(reader.GetValue(i), reader.GetNumberFormatString(i)));
                        foglio.Righe.Add(riga);
                        foglio.Columns = Math.Max(foglio.Columns, riga.Length);
                    }
                    fogli.Add(foglio);
                } while (reader.NextResult());
            }
            return new Workbook { Sheets = fogli.ToArray() };
        }

        private static readonly CultureInfo Italiano = new CultureInfo("it-IT");

        private static string Testo(object valore, string formato)
        {
            if (valore is DateTime)
            {
                DateTime data = (DateTime)valore;
                return data.ToString(data.TimeOfDay == TimeSpan.Zero ? "dd/MM/yyyy" : "dd/MM/yyyy HH:mm:ss", Italiano);
            }
            if (valore is double && formato != null)
            {
                NumberFormat nf = new NumberFormat(formato);
                if (nf.IsValid && !nf.IsDateTimeFormat)
                    return nf.Format(valore, Italiano);
            }
            return Convert.ToString(valore, Italiano);
        }
    }

    public class Sheet
    {
        internal readonly List<Cell[]> Righe = new List<Cell[]>();

        public int Rows { get { return Righe.Count; } }

        public int Columns { get; internal set; }

        public Cell getCell(int col, int row)
        {
            if (row < Righe.Count && col < Righe[row].Length)
                return Righe[row][col];
            return new Cell("");
        }
    }

    public class Cell
    {
        public string Contents { get; private set; }

        internal Cell(string contents) { Contents = contents; }
    }
}
