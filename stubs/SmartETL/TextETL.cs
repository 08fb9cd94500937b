// Stand-in for SmartETL's TextETL and IFormatter (outside code no registry serves), written from
// EncModel's EncImport, models and CategoriaFormatter. Readings chosen where they leave it open:
// - the file is read as Windows-1252, one byte a character, so the layout's offsets hold for
//   accented letters; each line is padded with blanks to the length its RecordType declares (Id);
// - the class is the one whose RecordType code stands at its place in the line; blank lines and
//   lines of no added class are skipped;
// - fields are zero-based; strings are trimmed; a formatter gets the raw slice and its result is
//   kept as it is;
// - dates are GGMMAAAA; blank or all zeros gives null;
// - numbers: blank gives null (0 for a non-nullable type), but a field flagged SetFillerPredefinito
//   follows the layout's default filler, zeros for a number, so blank reads as 0. That is what
//   makes an unused QuadroA module end with ImmNumeroOrdine = 0, the rows that
//   EncImport.FinalizeImport removes ("DELETE FROM QuadroA WHERE ImmNumeroOrdine=0"): null would
//   stay in the table;
// - text that is no number or date leaves a nullable property null (e.g. a code with letters in a
//   field a model types long?); for a non-nullable one it stops the import;
// - MultipleInlineRecord: one object per offset; the fields flagged SetFillerPredefinito (QuadroA's
//   repeated module, 89-358) are read at StartPos + offset, the others (its header and
//   Annotazioni) unshifted for every object;
// - RecordReadyMethod(line number from 1, number of lines, the objects of the line, null) for each
//   recognised line, in file order, before Import returns; a value that cannot be read throws out
//   of Import with the line and the field in the message.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using SmartETL.Attributes;

namespace SmartETL
{
    public interface IFormatter
    {
        string Format(string val);
    }

    public class TextETL
    {
        private static readonly Encoding Codifica = Encoding.GetEncoding(1252);
        private readonly List<Modello> modelli = new List<Modello>();

        public Action<int, int, object[], Exception> RecordReadyMethod { get; set; }

        public void AddModel(Type recordClass)
        {
            modelli.Add(new Modello(recordClass));
        }

        public void Import(string fileName)
        {
            string[] righe = File.ReadAllLines(fileName, Codifica);
            for (int i = 0; i < righe.Length; i++)
            {
                string riga = righe[i];
                Modello modello = modelli.FirstOrDefault(m => m.Riconosce(riga));
                if (riga.Trim() == "" || modello == null)
                    continue;
                object[] rec = modello.Leggi(riga, i + 1);
                if (RecordReadyMethod != null)
                    RecordReadyMethod(i + 1, righe.Length, rec, null);
            }
        }

        private class Campo
        {
            public PropertyInfo Proprieta;
            public FieldFixedLengthAttribute Posizione;
            public IFormatter Formatter;
        }

        private class Modello
        {
            private readonly Type tipo;
            private readonly RecordTypeAttribute tipoRecord;
            private readonly int[] offsets = { 0 };
            private readonly List<Campo> campi = new List<Campo>();
            private readonly int lunghezza;

            public Modello(Type tipo)
            {
                this.tipo = tipo;
                tipoRecord = tipo.GetCustomAttribute<RecordTypeAttribute>();
                if (tipoRecord == null)
                    throw new ArgumentException("La classe " + tipo.Name + " non ha RecordType.");
                MultipleInlineRecordAttribute inline = tipo.GetCustomAttribute<MultipleInlineRecordAttribute>();
                if (inline != null)
                    offsets = inline.Offsets;
                lunghezza = tipoRecord.Id;
                foreach (PropertyInfo p in tipo.GetProperties())
                {
                    FieldFixedLengthAttribute pos = p.GetCustomAttribute<FieldFixedLengthAttribute>();
                    if (pos == null)
                        continue;
                    campi.Add(new Campo
                    {
                        Proprieta = p,
                        Posizione = pos,
                        Formatter = pos.Formatter == null ? null : (IFormatter)Activator.CreateInstance(pos.Formatter, true)
                    });
                    lunghezza = Math.Max(lunghezza, pos.StartPos + pos.Length + (pos.SetFillerPredefinito ? offsets.Max() : 0));
                }
            }

            public bool Riconosce(string riga)
            {
                return riga.Length >= tipoRecord.StartPos + tipoRecord.Length
                    && riga.Substring(tipoRecord.StartPos, tipoRecord.Length) == tipoRecord.TipoRecord;
            }

            public object[] Leggi(string riga, int numero)
            {
                riga = riga.PadRight(lunghezza);
                object[] rec = new object[offsets.Length];
                for (int r = 0; r < offsets.Length; r++)
                {
                    rec[r] = Activator.CreateInstance(tipo);
                    foreach (Campo c in campi)
                    {
                        string testo = riga.Substring(c.Posizione.StartPos + (c.Posizione.SetFillerPredefinito ? offsets[r] : 0), c.Posizione.Length);
                        try
                        {
                            c.Proprieta.SetValue(rec[r], Converti(c.Formatter == null ? testo.Trim() : c.Formatter.Format(testo), c.Proprieta.PropertyType, c.Posizione.SetFillerPredefinito));
                        }
                        catch (Exception ex)
                        {
                            throw new FormatException("Riga " + numero + ", campo " + c.Proprieta.Name + ": valore '" + testo + "' non valido. " + ex.Message, ex);
                        }
                    }
                }
                return rec;
            }

            private static object Converti(string testo, Type tipo, bool filler)
            {
                if (tipo == typeof(string))
                    return testo;
                Type t = Nullable.GetUnderlyingType(tipo) ?? tipo;
                bool nullable = t != tipo;
                testo = testo.Trim();
                if (t == typeof(DateTime))
                {
                    DateTime data;
                    if (testo.Trim('0') != "" && DateTime.TryParseExact(testo, "ddMMyyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out data))
                        return data;
                    if (nullable)
                        return null;
                    throw new FormatException("Data attesa nella forma GGMMAAAA.");
                }
                if (testo == "")
                    return filler || !nullable ? Convert.ChangeType(0, t) : null;
                decimal numero;
                if (decimal.TryParse(testo, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, out numero))
                    return Convert.ChangeType(numero, t);
                if (nullable)
                    return null;
                throw new FormatException("Numero atteso.");
            }
        }
    }
}
