/*
 * Renders one declaration as a PDF by drawing text over form page images. GetPDF loads the
 * declaration and the layout table LayoutStampa. It then adds the page images 1 to 5 from
 * Print\Layout under the executable folder. After adding a page, it prints the layout fields whose
 * NumeroPagina and Iterazione match. PrintFields reads each value by reflection from the model
 * object, so every NomeCampo must name a public property of that object. GetPdfTempFile writes the
 * bytes to a uniquely named file in the temporary folder.
 */
using System;
using System.Linq;
using iTextSharp.text.pdf;
using iTextSharp.text;
using System.IO;
using System.Data;

using EncModel.Common;

using SharedUtils.Utils;

namespace EncModel.Services
{
    public class PrintManager
    {

        private DataTable ReportFields { get; set; }

        /// <summary>
        /// Return path of pdf file created on Temp directory
        /// </summary>
        /// <param name="IDFrontespizio"></param>
        /// <returns></returns>
        public string GetPdfTempFile(int IDFrontespizio)
        {
            // A new GUID per call keeps the files of separate calls apart.
            string filePath = Path.GetTempPath() + Guid.NewGuid().ToString() + ".pdf";
            FileStream oFileStream = File.OpenWrite(filePath);

            try
            {
                byte[] buffer = GetPDF(IDFrontespizio);
                oFileStream.Write(buffer, 0, buffer.Length);
            }
            finally
            {
                if (oFileStream != null) oFileStream.Dispose();
            }

            return filePath;
        }//

        public byte[] GetPDF(int IDFrontespizio)
        {
            // PrintFields reads ReportFields, so it must be loaded before any page is printed. It
            // is reloaded on every call.
            ReportFields = GetFields();

            string pageBackgroundPath = Path.Combine(SharedHelpers.ExePath(), @"Print\Layout\");

            Model.Frontespizio front = new Model.Frontespizio(Declarations.DB);
            front.GetFromDatabase(new Model.Frontespizio() { IDFrontespizio = IDFrontespizio }, true);


            PdfContentByte cb;
            MemoryStream msOutput = new MemoryStream();
            Document doc = new Document(PageSize.A4, 0, 0, 0, 0);
            PdfWriter writer = PdfWriter.GetInstance(doc, msOutput);

            doc.Open();
            cb = writer.DirectContent;

            AddModelPage(doc, pageBackgroundPath + @"1.jpg");
            // Page 1 prints the Frontespizio itself at iteration 0.
            PrintFields(1, front, 0, cb);

            #region QuadroA

            //Quadro A
            int AiPositionOnPage;
            for (int i = 0; i < front.QuadriA.Count; i++)
            {
                // Three QuadroA entries share one page. Entries 0, 1 and 2 use slots 0, 1 and 2,
                // and entry 3 starts a new page at slot 0. So 7 entries need three pages.
                AiPositionOnPage = i % 3;

                if (((AiPositionOnPage % 3) == 0))
                {
                    AddModelPage(doc, pageBackgroundPath + @"2.jpg");
                }

                PrintFields(2, front.QuadriA[i], AiPositionOnPage, cb);
            }
            //per stampare le pagine anche se non ci sono dati nel Quadro A
            if (front.QuadriA.Count == 0)
            {
                // With no QuadroA entries, an empty page 2 is still added.
                AddModelPage(doc, pageBackgroundPath + @"2.jpg");
            }
            #endregion

            #region QuadroB

            for (int i = 0; i < front.QuadriB.Count; i++)
            {
                // Each QuadroB entry fills two pages, templates 3 and 4, both printed at iteration
                // 0.
                AddModelPage(doc, pageBackgroundPath + @"3.jpg");
                PrintFields(3, front.QuadriB[i], 0, cb);
                AddModelPage(doc, pageBackgroundPath + @"4.jpg");
                PrintFields(4, front.QuadriB[i], 0, cb);
            }
            //per stampare le pagine anche se non ci sono dati nel Quadro B
            if (front.QuadriB.Count == 0)
            {
                AddModelPage(doc, pageBackgroundPath + @"3.jpg");
                AddModelPage(doc, pageBackgroundPath + @"4.jpg");
            }
            #endregion

            #region QuadroC

            // Page 5 is always added, and only the first QuadroCD entry is printed on it.
            AddModelPage(doc, pageBackgroundPath + @"5.jpg");
            if (front.QuadriCD.Count > 0)
            {
                PrintFields(5, front.QuadriCD[0], 0, cb);
            }

            #endregion

            // Closing the document completes the PDF in msOutput before it is copied out.
            doc.Close();

            return msOutput.ToArray();

        }

        /// <summary>
        /// data is the model object read by reflection. iteration selects the slot for entries that
        /// repeat on one page.
        /// </summary>
        private void PrintFields(int ModelPageNumber, object data, int iteration, PdfContentByte cb)
        {
            //aggiungiamo i campi
            //ricerca per numero pagina
            EnumerableRowCollection<DataRow> query =
                from field in ReportFields.AsEnumerable()
                where field.Field<int>("NumeroPagina") == ModelPageNumber
                && field.Field<int>("Iterazione") == iteration
                select field;

            foreach (DataRow dr in query)
            {
                cb.BeginText();

                // Font size, position and spacing are parsed from text with float.Parse, so they
                // follow the current culture's decimal separator.
                cb.SetFontAndSize(BaseFontCourierNewBold(), float.Parse(dr["DimensioneFont"].ToString()));
                cb.SetTextMatrix(float.Parse(dr["PosizioneX"].ToString()), float.Parse(dr["PosizioneY"].ToString()));
                cb.SetCharacterSpacing(float.Parse(dr["CharSpacing"].ToString()));
                string valore = GetPropValue(data, dr["NomeCampo"].ToString());
                // If AllineaDestraCaratteriCompletamento is filled, the value is right-aligned by
                // left-padding to that width. For example, "42" with width 5 prints "   42".
                if (dr["AllineaDestraCaratteriCompletamento"].ToString() != "")
                {
                    valore = valore.PadLeft(int.Parse(dr["AllineaDestraCaratteriCompletamento"].ToString()), ' ');
                }
                cb.ShowText(valore);

                cb.EndText();
            }
        }

        // Gets the value of a property of a class using reflection
        public string GetPropValue(object src, string propName)
        {
            // GetProperty returns null for an unknown name, which makes GetValue throw. A null
            // property value prints as an empty string.
            object result = src.GetType().GetProperty(propName).GetValue(src, null);
            if (result == null) return "";
            return result.ToString();
        }

        private DataTable GetFields()
        {
            DataTable tmp = null;
            Declarations.DB.ExecQry("SELECT * FROM LayoutStampa", ref tmp);
            return tmp;
        }

        private void AddModelPage(Document doc, string pageBackground)
        {
            doc.NewPage();

            //va messo per primo
            Image model = Image.GetInstance(pageBackground);
            // The background goes first and is stretched to the full A4 page, so the text drawn
            // later lies on top of it.
            model.SetAbsolutePosition(0, 0);
            model.ScaleAbsolute(PageSize.A4.Width, PageSize.A4.Height);
            doc.Add(model);
        }

        public BaseFont BaseFontCourierNewBold()
        {
            // Uses the built-in Courier font with Windows-1252 encoding, not embedded in the PDF.
            return BaseFont.CreateFont("Courier", BaseFont.CP1252, BaseFont.NOT_EMBEDDED);
        }

    }//
}
