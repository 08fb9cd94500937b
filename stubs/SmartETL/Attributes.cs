// Stand-in for the attributes of SmartETL (outside code no registry serves), written from the
// EncModel models that use them; the rules they drive are in TextETL.cs.
using System;

namespace SmartETL.Attributes
{
    /// <summary>
    /// Record code that selects the class: line.Substring(StartPos, Length) == TipoRecord. Id is the
    /// line length (Testa: "inizio; lunghezza; Codice; Lunghezza riga"); the named form leaves the
    /// code at offset 0, one character long.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class RecordTypeAttribute : Attribute
    {
        public int StartPos { get; set; }
        public int Length { get; set; }
        public string TipoRecord { get; set; }
        public int Id { get; set; }

        public RecordTypeAttribute() { Length = 1; }

        public RecordTypeAttribute(int startPos, int length, string tipoRecord, int id)
        {
            StartPos = startPos; Length = length; TipoRecord = tipoRecord; Id = id;
        }
    }

    /// <summary>Marks a class read from fixed-length lines.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class FixedLengthRecordAttribute : Attribute { }

    /// <summary>One line holds several records of the class, one per offset.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class MultipleInlineRecordAttribute : Attribute
    {
        public int[] Offsets { get; private set; }

        public MultipleInlineRecordAttribute(int[] offsets) { Offsets = offsets; }
    }

    /// <summary>
    /// Field at a zero-based StartPos, Length characters long. Formatter: a type implementing
    /// IFormatter that gets the raw slice. SetFillerPredefinito: the field follows the default
    /// filler of the layout (see TextETL).
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class FieldFixedLengthAttribute : Attribute
    {
        public int StartPos { get; set; }
        public int Length { get; set; }
        public Type Formatter { get; set; }
        public bool SetFillerPredefinito { get; set; }

        public FieldFixedLengthAttribute() { }

        public FieldFixedLengthAttribute(int startPos, int length) : this(startPos, length, null, false) { }

        public FieldFixedLengthAttribute(int startPos, int length, bool setFillerPredefinito) : this(startPos, length, null, setFillerPredefinito) { }

        public FieldFixedLengthAttribute(int startPos, int length, Type formatter) : this(startPos, length, formatter, false) { }

        public FieldFixedLengthAttribute(int startPos, int length, Type formatter, bool setFillerPredefinito)
        {
            StartPos = startPos; Length = length; Formatter = formatter; SetFillerPredefinito = setFillerPredefinito;
        }
    }
}
