using iTextSharp.text;
using iTextSharp.text.pdf;
using System.Diagnostics.CodeAnalysis;

namespace AccertaTu.Data.Utils
{
    class itextSharpUtils
    {
        /// <summary>
        /// Every cell is built here. The default -1 means "leave the iTextSharp default" for
        /// colspan, rowspan and height. vAlign ALIGN_TOP is the value passed by every call site here
        /// but the title cell of the visura (ALIGN_BOTTOM). A null bgColor leaves the background unset.
        /// </summary>
        public static PdfPCell NewPdfCell(string text, int size=8,int fontFamily=Font.HELVETICA,int fontStyle=Font.NORMAL, int hAlign=Element.ALIGN_LEFT, BaseColor bgColor=default, int colspan = -1, int rowspan = -1, int vAlign =Element.ALIGN_TOP, bool hideBorder=false, float cellHeight=-1)
        {
            var c = new PdfPCell(new Phrase(text, new Font(fontFamily, size, fontStyle)));
            c.HorizontalAlignment = hAlign;
            c.VerticalAlignment = vAlign;
            if (bgColor != null) c.BackgroundColor = bgColor;
            if (colspan != -1) c.Colspan = colspan;
            if (rowspan != -1) c.Rowspan = rowspan;
            if (hideBorder) c.Border = 0;
            if (cellHeight != -1) c.FixedHeight = cellHeight;
            
            return c;
        }
    }
}
