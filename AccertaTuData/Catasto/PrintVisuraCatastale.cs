/*
 * Renders a landscape A4 PDF for one building unit of a cadastral import and returns it as bytes
 * or as a temporary file. GetPdf first runs the three Catasto queries, then adds in order a header
 * table, the request table, the unit table, the address and notes table, the holders table and a
 * closing paragraph. All text comes from the returned DataRows, where DBNull prints as an empty
 * string. GetPdfTempFile only writes GetPdf's bytes to disk.
 */
using iTextSharp.text.pdf;
using iTextSharp.text;
using System.Data;
using System;
using Orm;
using System.IO;
using AccertaTu.Data.Utils;

namespace AccertaTu.Data.Catasto
{
    public class PrintVisuraCatastale
    {
        /// <summary>
        /// Writes the PDF to a new GUID-named file in the system temp folder and returns its path;
        /// nothing here deletes the file, so the caller owns it.
        /// </summary>
        public string GetPdfTempFile(string fIDImport, string idImmob)
        {
            var tempFile = Path.GetTempPath() + Guid.NewGuid() + ".pdf";

            using (FileStream fs = File.OpenWrite(tempFile))
            {
                var pdf = GetPdf(fIDImport, idImmob);
                fs.Write(pdf, 0, pdf.Length);
            }

            return tempFile;

        }
        /// <summary>
        /// Genera la visura catastale in PDF
        /// </summary>
        /// <param name="fIDImport">Import ID della visura</param>
        public byte[] GetPdf(string fIDImport, string idImmob)
        {
            // The writer streams the PDF into this buffer; its bytes are complete only after
            // document.Close.
            MemoryStream oMemoryStream = new MemoryStream();

            // Rotate swaps A4's width and height, giving a landscape page.
            Document document = new Document(PageSize.A4.Rotate());
            PdfWriter writer = PdfWriter.GetInstance(document, oMemoryStream);

            // All three queries run before the document opens; a missing import or unit makes a
            // Rows[0] lookup throw here, so no PDF is produced.
            var ds = Catasto.OttieniDatiDellaRichiesta(fIDImport);
            var fabbricato = Catasto.FabbricatoDetails(fIDImport, idImmob);
            var intestatari = Catasto.FabbricatoIntestatarioDetails(fIDImport, idImmob);

            document.Open();

            var cb = writer.DirectContent;

            document.NewPage();

            // Relative widths 20:40:20 give the title cell half the table; WidthPercentage is not
            // set, so iTextSharp's default width applies.
            PdfPTable tableHeader = new PdfPTable(new float[] { 20, 40, 20 });

            // The first cell keeps its border while the other two hide theirs; all three have
            // fixed height 45.
            tableHeader.AddCell(itextSharpUtils.NewPdfCell("FACSIMILE\nSituazione degli atti informatizzati al " + ds["FDataRichiesta"].ToString(), 11, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false, 45));
            tableHeader.AddCell(itextSharpUtils.NewPdfCell("Visura per immobile", 16, Font.HELVETICA,Font.BOLD,Element.ALIGN_CENTER,null,-1,-1,Element.ALIGN_BOTTOM,true,45));
            // Random.Next(100000, 999999) yields a value from 100000 to 999998, so the visura
            // number changes on every call and is not stored.
            tableHeader.AddCell(itextSharpUtils.NewPdfCell("Data: " + DateTime.Now.ToShortDateString() + " - Ora: " + DateTime.Now.ToShortTimeString() + " Fine\n" + "Visura n.T" + new Random().Next(100000,999999) + " Pag:1", 11, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, true, 45));

            tableHeader.SpacingAfter = 20;
            document.Add(tableHeader);

            PdfPTable tableRichiesta = new PdfPTable(new float[] { 20, 80 });
            tableRichiesta.WidthPercentage = 100;
            tableRichiesta.AddCell(itextSharpUtils.NewPdfCell("Dati della richiesta\n\nCatasto Fabbricati", 11, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            // Combines the request row (comune, code, province, upper-cased) with the unit's
            // Foglio, Numero and Subalterno.
            tableRichiesta.AddCell(itextSharpUtils.NewPdfCell("Comune di " + ds["comune"].ToString().ToUpper() + "(Codice:" + ds["ComuneRichiesta"].ToString() + "]\nProvincia di " + ds["provincia"].ToString().ToUpper() + "\nFoglio:" + fabbricato["Foglio"].ToString() +  " Particella:" + fabbricato["Numero"].ToString() + " Sub.:" + fabbricato["Subalterno"].ToString(), 11, Font.HELVETICA, Font.BOLD,Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            document.Add(tableRichiesta);

            var p = new Paragraph("Unità immobiliare", new Font(Font.HELVETICA, 8, Font.BOLD));
            p.SpacingBefore = 12;
            p.SpacingAfter = 8;
            document.Add(p);

            // Thirteen relative widths; every row below must fill exactly 13 cells, since
            // iTextSharp renders a row only once complete and extra cells wrap into the next row.
            PdfPTable table = new PdfPTable(new float[] { 7, 7, 7, 8, 7, 7, 7, 10, 7, 10, 18, 15, 45 });
            table.WidthPercentage = 100;



            // Group headings span 1 + 4 + 7 + 1 = 13 columns.
            table.AddCell(itextSharpUtils.NewPdfCell("N.", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("DATI IDENTIFICATIVI", 8, Font.HELVETICA,Font.BOLD, Element.ALIGN_CENTER, null, 4, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("DATI DI CLASSAMENTO", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_CENTER, null, 7, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("DATI DERIVANTI DA", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));

            // Thirteen single cells; the first and last stay blank under N. and DATI DERIVANTI DA.
            table.AddCell(itextSharpUtils.NewPdfCell("", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Sezione\nUrbana", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Foglio", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Particella", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Sub", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Zona", 8, Font.HELVETICA,Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Micro", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Categoria", 8, Font.HELVETICA,Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Classe", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Consistenza", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Superficie\nCatastale", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Rendita", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("", 8, Font.HELVETICA, Font.NORMAL , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));


            // The single data row, numbered 1; the Micro column is printed empty.
            table.AddCell(itextSharpUtils.NewPdfCell("1", 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["SezioneUrbana"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Foglio"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Numero"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Subalterno"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Zona"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("", 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Categoria"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Classe"].ToString(), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            // DBNull.ToString() is empty, so IsNullOrWhiteSpace covers missing and blank values;
            // e.g. Consistenza 5 prints "5 vani".
            table.AddCell(itextSharpUtils.NewPdfCell(string.IsNullOrWhiteSpace(fabbricato["Consistenza"].ToString()) ? string.Empty : fabbricato["Consistenza"].ToString() + " vani", 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            // Surface text appears only when IncrocioTaresTotAmbienti is set, with the second line
            // added only if IncrocioTaresSupCalpestabile is set too. E.g. 95 and 88 give "Totale:
            // 95m²" then "Totale escluse aree scoperte**: 88 m²"; 95 alone gives the first line
            // and a trailing newline; 88 alone gives nothing.
            table.AddCell(itextSharpUtils.NewPdfCell(string.IsNullOrWhiteSpace(fabbricato["IncrocioTaresTotAmbienti"].ToString()) ? string.Empty : "Totale: " + fabbricato["IncrocioTaresTotAmbienti"].ToString() + "m²\n" + (string.IsNullOrWhiteSpace(fabbricato["IncrocioTaresSupCalpestabile"].ToString()) ? string.Empty : "Totale escluse aree scoperte**: " + fabbricato["IncrocioTaresSupCalpestabile"].ToString() + " m²"), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            // Lire follow only a non-blank euro amount: RenditaEuro 500 and RenditaLire 1000 give
            // "Euro 500 L.1000"; a blank RenditaEuro hides both.
            table.AddCell(itextSharpUtils.NewPdfCell(string.IsNullOrWhiteSpace(fabbricato["RenditaEuro"].ToString()) ? string.Empty : "Euro " + fabbricato["RenditaEuro"].ToString() + (string.IsNullOrWhiteSpace(fabbricato["RenditaLire"].ToString()) ? string.Empty : " L." + fabbricato["RenditaLire"].ToString()), 8, Font.HELVETICA, Font.BOLD , Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            table.AddCell(itextSharpUtils.NewPdfCell("Variazione del " + fabbricato["DataReg"].ToString() + " - Inserimento in visura dei dati di superficie", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));

           document.Add(table);

            // Six columns; the three rows below fill 1+5, 2+1+1+1+1 and 1+5.
            PdfPTable table2 = new PdfPTable(new float[] { 20, 20, 10, 15, 10, 25 });
            table2.WidthPercentage = 100;



            table2.AddCell(itextSharpUtils.NewPdfCell("Indirizzo", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell(fabbricato["IndirizImmobile"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, 5, -1, Element.ALIGN_TOP, false));

            table2.AddCell(itextSharpUtils.NewPdfCell("Notifica -", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, 2, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell("Partita", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Partita"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell("Mod.58", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell("-", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));

            table2.AddCell(itextSharpUtils.NewPdfCell("Annotazioni", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, -1, -1, Element.ALIGN_TOP, false));
            table2.AddCell(itextSharpUtils.NewPdfCell(fabbricato["Annotazione"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, 5, -1, Element.ALIGN_TOP, false));


            document.Add(table2);

            //INTESTATI

            p = new Paragraph("INTESTATI", new Font(Font.HELVETICA,9,Font.BOLD));
            p.SpacingBefore = 12;
            p.SpacingAfter = 8;
            document.Add(p);

            // Five relative widths; the heading spans 1+2+1+1 and each holder row fills the same
            // five columns, while num numbers holders from 1.
            PdfPTable tableIntestatari = new PdfPTable(new float[] { 10, 35, 70, 30,55 });
            var num = 0;
            tableIntestatari.WidthPercentage = 100;



            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("N.", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("DATI ANAGRAFICI", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, 2, -1, Element.ALIGN_TOP, false));
            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("CODICE FISCALE", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("DIRITTI E ONERI REALI", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));

            // Holders appear in the query's order, latest DataReg first; with none, only the
            // heading and footer rows are printed.
            foreach (DataRow row in intestatari.Rows)
            {
                num++;
                
                tableIntestatari.AddCell(itextSharpUtils.NewPdfCell(num.ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
                // A trimmed CodiceFiscale of up to 11 characters takes the entity wording "con
                // sede a <place>"; a longer one, e.g. 16 characters, prints "nato a <place> il
                // <date>". Entities carry an empty DatNas from the Soggetti union.
                tableIntestatari.AddCell(itextSharpUtils.NewPdfCell( row["CodiceFiscale"].ToString().Trim().Length <= 11 ? row["Denominazione"].ToString() + " con sede a " + row["ComuneNascitaSede"].ToString() : row["Denominazione"].ToString() + " nato a " + row["ComuneNascitaSede"].ToString() + " il " + row["DatNas"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, 2, -1, Element.ALIGN_TOP, false));
                tableIntestatari.AddCell(itextSharpUtils.NewPdfCell(row["CodiceFiscale"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));
                // The share prints the raw numerator and denominator, e.g. 1 and 2 give "per 1/2".
                tableIntestatari.AddCell(itextSharpUtils.NewPdfCell( "(1) Proprieta' per " + row["QuotaNumeratore"].ToString() + "/" + row["QuotaDenominatore"].ToString() + " in regime " + row["DescrizioneDirittto"].ToString(), 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_CENTER, null, -1, -1, Element.ALIGN_TOP, false));

            }

            // Footer row spanning 2 + 3 = 5 columns.
            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("DATI DERIVANTI DA", 8, Font.HELVETICA, Font.BOLD, Element.ALIGN_LEFT, null, 2, -1, Element.ALIGN_TOP, false));
            tableIntestatari.AddCell(itextSharpUtils.NewPdfCell("-", 8, Font.HELVETICA, Font.NORMAL, Element.ALIGN_LEFT, null, 3, -1, Element.ALIGN_TOP, false));


            document.Add(tableIntestatari);

            // Footnotes for the * and ** markers; the unit count is fixed at 1, matching the
            // single data row.
            p = new Paragraph("Unità immobiliari n.1\n\nVisura telematica esente per fini istituzionali\n*Codice Fiscale Validato in Anagrafe Tributaria\n**Si intendono escluse le \"superfici di balconi, terrazzi e aree scoperte pertinenziali e accessorie, comunicanti o non comunicanti\"", new Font(Font.HELVETICA, 9, Font.NORMAL));
            p.SpacingBefore = 12;
            p.SpacingAfter = 8;
            document.Add(p);

            // Close finishes the PDF and flushes it into oMemoryStream.
            document.Close();

            // MemoryStream.ToArray works even after the stream is closed, so the bytes are still
            // readable after Close.
            return oMemoryStream.ToArray();

        }
    }
}
