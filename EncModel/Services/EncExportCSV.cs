/*
 * Exports the declarations listed in DataToExport to a CSV file, one declaration at a time. For
 * each row it reloads the Frontespizio together with its QuadroA, QuadroB and QuadroCD children.
 * It stamps all of them with the same 1-based sequence number and builds a QuadroD from the
 * QuadroCD list. It then writes the five groups in a fixed order. Cancel sets a flag that is
 * checked after each declaration.
 */
using System;
using System.Linq;
using System.Data;

using EncModel.Common;

using DataExporter.Engine;

using SharedUtils.Contracts;

namespace EncModel.Services
{
    public class EncExportCSV : IExport
    {
        public Action<string, double, double> ExportMessage { get; set; }

        public double ProgressCurrentValue { get; set; }
        public double ProgressMaxValue { get; set; }

        public DataTable DataToExport { get; set; }

        public void ExecuteExport(string fileName)
        {
            ProgressMaxValue = 100;
            ProgressCurrentValue = 0;

            Model.Frontespizio front;
            Model.QuadroD quadrod;

            CsvExportProvider provider = new CsvExportProvider(fileName);

            for (int i = 0; i < DataToExport.Rows.Count; i++)
            {
                // ExportMessage must be assigned before exporting. It receives the 1-based row and
                // the total row count.
                ExportMessage("Esportazione in corso", i + 1, DataToExport.Rows.Count);

                front = new Model.Frontespizio(Declarations.DB);
                // DataToExport needs an IDFrontespizio column holding int values, or the cast
                // throws.
                front.GetFromDatabase(new Model.Frontespizio() { IDFrontespizio = (int)DataToExport.Rows[i]["IDFrontespizio"] }, true);
                front.ProgressivoVerifica = (i + 1).ToString();

                front.QuadriA.ForEach(x => x.ProgressivoVerifica = (i + 1).ToString());
                front.QuadriB.ForEach(x => x.ProgressivoVerifica = (i + 1).ToString());
                front.QuadriCD.ForEach(x => x.ProgressivoVerifica = (i + 1).ToString());

                quadrod = new Model.QuadroD(front.QuadriCD);
                quadrod.ProgressivoVerifica = (i + 1).ToString();

                provider.WriteRecord(front);
                provider.WriteRecord(front.QuadriA);
                provider.WriteRecord(front.QuadriB);
                provider.WriteRecord(front.QuadriCD);
                provider.WriteRecord(quadrod);
                
                // The flag is checked after writing, so a canceled file still contains the
                // declaration in progress. The provider is closed before returning.
                if (canceled) { provider.Close(); return; }
                
            }

            provider.Close();
        }

        bool canceled = false;
        public void Cancel()
        {
            canceled = true;
        }

    }
}
