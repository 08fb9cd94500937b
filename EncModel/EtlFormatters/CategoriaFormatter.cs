/*
 * Trims a category string, removes every slash, and puts a zero in the middle of a two-character
 * result, so "A/1" becomes "A01".
 */
using System;
using SmartETL;

namespace EncModel.EtlFormatters
{
    class CategoriaFormatter : IFormatter
    {
        public string Format(string val)
        {
            val = val.Trim();
            val = val.Replace("/", "");
            if (val.Length == 2)
            {
                val = val.Insert(1, "0");
            }
            return val;
        }
    }
}
