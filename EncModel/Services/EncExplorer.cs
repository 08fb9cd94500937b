/*
 * Builds SELECT statements over the declaration tables and returns the results as DataTables
 * filled by Declarations.DB.ExecQry. Each Find method starts from WHERE 1=1, so every optional
 * filter can be appended as another AND clause. A filter that is null, empty or whitespace is
 * skipped. The caller passes the column list and the ORDER BY text, and both are concatenated as
 * written. Filter values go through Declarations.DB.fNum or fStr before concatenation. Two lookup
 * methods supply filter choices: categories from TipCategorieFabbricati, and qualities taken from
 * the ImmCatQual values of QuadroA and QuadroB.
 */
using System.Linq;
using System.Data;

using EncModel.Common;

namespace EncModel.Services
{
    public class EncExplorer
    {

        /// <summary>
        /// Frontespizio is LEFT JOINed to QuadroA and QuadroB, so a declaration with no property
        /// rows still matches filters on its own columns. A declaration with several A and B rows
        /// appears once for each joined A×B combination.
        /// </summary>
        public DataTable FindFrontespizio(string col, string ord, string IDFrontespizio
                                            , string filtroAnnoDich, string filtroAnnoImp, string filtroCF, string filtroDenominazione, string filtroInd, string filtroImmSez, string filtroImmFog, string filtroImmNum, string filtroImmSub, string filtroImmInd, string filtroImmCat, string filtroImmQualita, string filtroImmAnnotazioni)
        {
            DataTable tmp = null;

            // The first join is parenthesized so that the second LEFT JOIN applies to its result.
            string qry = " SELECT " + col + " FROM (Frontespizio      LEFT JOIN QuadroA ON Frontespizio.IDFrontespizio=QuadroA.IDFrontespizio)      LEFT JOIN QuadroB ON Frontespizio.IDFrontespizio=QuadroB.IDFrontespizio  WHERE 1=1 ";

            if (!string.IsNullOrWhiteSpace(IDFrontespizio))
            {
                qry += " AND Frontespizio.IDFrontespizio =  " + Declarations.DB.fNum(IDFrontespizio);
            }
            if (!string.IsNullOrWhiteSpace(filtroAnnoDich))
            {
                qry += " AND AnnoDichiarazione =  " + Declarations.DB.fNum(filtroAnnoDich);
            }
            if (!string.IsNullOrWhiteSpace(filtroAnnoImp))
            {
                qry += " AND PeriodoImposta =  " + Declarations.DB.fNum(filtroAnnoImp);
            }
            if (!string.IsNullOrWhiteSpace(filtroCF))
            {
                qry += " AND Frontespizio.CodiceFiscale LIKE  " + Declarations.DB.fStr("%" + filtroCF + "%");
            }
            if (!string.IsNullOrWhiteSpace(filtroDenominazione))
            {
                qry += " AND Denominazione LIKE " + Declarations.DB.fStr("%" + filtroDenominazione + "%");
            }
            if (!string.IsNullOrWhiteSpace(filtroInd))
            {
                qry += " AND IndirizzoDomicilioFiscale LIKE " + Declarations.DB.fStr("%" + filtroInd + "%");
            }
            // Each property filter matches when either the QuadroA or the QuadroB side of the
            // joined row satisfies it. The two tables name some fields differently, such as
            // ImmFoglio and ImmFog, ImmParticella and ImmPar, or ImmSubalterno and ImmSub.
            if (!string.IsNullOrWhiteSpace(filtroImmSez))
            {
                qry += " AND (QuadroA.ImmSez = " + Declarations.DB.fStr(filtroImmSez) + " OR QuadroB.ImmSez = " + Declarations.DB.fStr(filtroImmSez) + ")";
            }
            if (!string.IsNullOrWhiteSpace(filtroImmFog))
            {
                qry += " AND (QuadroA.ImmFoglio = " + Declarations.DB.fStr(filtroImmFog) + " OR QuadroB.ImmFog = " + Declarations.DB.fStr(filtroImmFog) + ")";
            }
            if (!string.IsNullOrWhiteSpace(filtroImmNum))
            {
                qry += " AND (QuadroA.ImmParticella = " + Declarations.DB.fStr(filtroImmNum) + " OR QuadroB.ImmPar = " + Declarations.DB.fStr(filtroImmNum) + ")";
            }
            if (!string.IsNullOrWhiteSpace(filtroImmSub))
            {
                qry += " AND (QuadroA.ImmSubalterno = " + Declarations.DB.fStr(filtroImmSub) + " OR QuadroB.ImmSub = " + Declarations.DB.fStr(filtroImmSub) + ")";
            }
            if (!string.IsNullOrWhiteSpace(filtroImmInd))
            {
                qry += " AND (QuadroA.ImmIndirizzo LIKE " + Declarations.DB.fStr("%" + filtroImmInd + "%") + " OR QuadroB.ImmIndirizzo LIKE " + Declarations.DB.fStr("%" + filtroImmInd + "%") + ")";
            }
            // Category and quality share column ImmCatQual. Values of at most three characters
            // count as categories here, and longer ones as qualities (see GetQualitaFilters). For
            // example, filter "A" matches "A/2" (length 3) through LIKE '%A%', but not a
            // five-character value containing A.
            if (!string.IsNullOrWhiteSpace(filtroImmCat))
            {
                qry += " AND ((QuadroA.ImmCatQual LIKE " + Declarations.DB.fStr("%" + filtroImmCat + "%") + " AND LEN(QuadroA.ImmCatQual)<=3) OR (QuadroB.ImmCatQual LIKE " + Declarations.DB.fStr("%" + filtroImmCat + "%") + " AND LEN(QuadroB.ImmCatQual)<=3))";
            }
            // A quality must match exactly, with no wildcards.
            if (!string.IsNullOrWhiteSpace(filtroImmQualita))
            {
                qry += " AND (QuadroA.ImmCatQual =  " + Declarations.DB.fStr(filtroImmQualita) + " OR QuadroB.ImmCatQual = " + Declarations.DB.fStr(filtroImmQualita) + ")";
            }
            if (!string.IsNullOrWhiteSpace(filtroImmAnnotazioni))
            {
                // Annotations are searched only in QuadroA.
                qry += " AND QuadroA.Annotazioni LIKE " + Declarations.DB.fStr("%" + filtroImmAnnotazioni + "%");
            }

            if (!string.IsNullOrWhiteSpace(ord))
            {
                // ord is appended as is, for example "Denominazione DESC".
                qry += " ORDER BY " + ord;
            }

            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }

        /// <summary>
        /// Same pattern as FindFrontespizio, on QuadroA alone. An empty IDFrontespizio returns the
        /// rows of every declaration.
        /// </summary>
        public DataTable FindQuadroA(string col, string ord, string IDFrontespizio)
        {
            DataTable tmp = null;
            string qry = " SELECT " + col + " FROM QuadroA  WHERE 1=1 ";

            if (!string.IsNullOrWhiteSpace(IDFrontespizio))
            {
                qry += " AND IDFrontespizio =  " + Declarations.DB.fNum(IDFrontespizio);
            }

            if (!string.IsNullOrWhiteSpace(ord))
            {
                qry += " ORDER BY " + ord;
            }

            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }

        /// <summary>
        /// Same as FindQuadroA, on table QuadroB.
        /// </summary>
        public DataTable FindQuadroB(string col, string ord, string IDFrontespizio)
        {
            DataTable tmp = null;
            string qry = " SELECT " + col + " FROM QuadroB  WHERE 1=1 ";

            if (!string.IsNullOrWhiteSpace(IDFrontespizio))
            {
                qry += " AND IDFrontespizio =  " + Declarations.DB.fNum(IDFrontespizio);
            }

            if (!string.IsNullOrWhiteSpace(ord))
            {
                qry += " ORDER BY " + ord;
            }

            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }

        /// <summary>
        /// Same as FindQuadroA, on table QuadroCD.
        /// </summary>
        public DataTable FindQuadroCD(string col, string ord, string IDFrontespizio)
        {
            DataTable tmp = null;
            string qry = " SELECT " + col + " FROM QuadroCD WHERE 1=1 ";

            if (!string.IsNullOrWhiteSpace(IDFrontespizio))
            {
                qry += " AND IDFrontespizio =  " + Declarations.DB.fNum(IDFrontespizio);
            }

            if (!string.IsNullOrWhiteSpace(ord))
            {
                qry += " ORDER BY " + ord;
            }

            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }

        public DataTable GetCategoriaFilters()
        {
            DataTable tmp = null;
            // Concat builds the database's concatenation of ID, '-' and Descrizione, giving labels
            // such as "A/2-Description".
            string qry = " SELECT ID," + Declarations.DB.Concat(new string[] { "ID", "'-'", "Descrizione" }) + " AS DescrizioneCat FROM TipCategorieFabbricati";
            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }

        public DataTable GetQualitaFilters()
        {
            DataTable tmp = null;
            // UNION merges the values of both tables without duplicates. ORDER BY 1 sorts on the
            // single output column.
            string qry = " SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroA WHERE LEN(ImmCatQual)>3 UNION SELECT DISTINCT ImmCatQual AS Qualita FROM QuadroB WHERE LEN(ImmCatQual)>3 ORDER BY 1";
            Declarations.DB.ExecQry(qry, ref tmp);
            return tmp;
        }
    }

}
