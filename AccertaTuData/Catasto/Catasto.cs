/*
 * Fetches one cadastral request, one building unit of that request and the unit's holders, all
 * through Declarations.DbCatasto. Each method splices its ids and column expressions into SQL text
 * with DbCatasto helpers, then fills a DataTable through ExecQry. FabbricatoIntestatarioDetails
 * embeds the derived table from VistaCatastoPersone. PrintVisuraCatastale calls the first three
 * methods to gather the data for one visura.
 */
using iTextSharp.text.pdf;
using iTextSharp.text;
using System.Linq;
using AccertaTu.Data.Utils;
using System.Data;
using Orm;


namespace AccertaTu.Data.Catasto
{
    class Catasto
    {
        /// <summary>
        /// Returns the request row with place name, province, comune code and formatted request
        /// date. The LEFT JOIN keeps the row when no GDT_Comuni code matches, leaving comune and
        /// provincia as DBNull. If the id matches no import, Rows[0] throws
        /// IndexOutOfRangeException.
        /// </summary>
        public static DataRow OttieniDatiDellaRichiesta(string idimport)
        {
            DataTable dt = null;
            var sql = $@" SELECT comune,provincia,ComuneRichiesta,{Declarations.DbCatasto.fDateR("DataRichiesta")} FDataRichiesta   FROM CAT_ImportParametri   LEFT JOIN GDT_Comuni ON CAT_ImportParametri.ComuneRichiesta = GDT_Comuni.codice_catastale    WHERE CAT_ImportParametri.IDImport = {Declarations.DbCatasto.fNum(idimport)}";
            Declarations.DbCatasto.ExecQry(sql, ref dt);
            return dt.Rows[0];
        }

        /// <summary>
        /// The identifying row is the base and the data, address and street-type rows are LEFT
        /// JOINed, so a unit without data or address still returns a row with DBNull there. The
        /// first two joins match on unit id and import id together. With several address rows, the
        /// query yields one row per address and only the first is returned.
        /// </summary>
        public static DataRow FabbricatoDetails(string idImport, string idimmob)
        {
            DataTable dt = null;
            // IndirizImmobile joins street type, street and first civic number with single spaces.
            var str = $@"   SELECT CAT_FabbricatiIdentificativi.fIDImport,CAT_FabbricatiIdentificativi.IdentificativoImmobile,CAT_FabbricatiIdentificativi.SezioneUrbana,CAT_FabbricatiIdentificativi.Foglio,CAT_FabbricatiIdentificativi.Numero,CAT_FabbricatiIdentificativi.Subalterno,CAT_FabbricatiIdentificativi.IncrociaDocfa,IncrociaPlanimetria,{Declarations.DbCatasto.Concat("CAT_Toponimi.DescrizioneToponimo", "' '", "CAT_FabbricatiIndirizzi.Indirizzo", "' '", "CAT_FabbricatiIndirizzi.Civico1")} AS IndirizImmobile, Categoria, Classe, Consistenza, Superficie, RenditaLire, RenditaEuro, Annotazione, CAT_FabbricatiDati.Zona,{Declarations.DbCatasto.fDateR("CAT_FabbricatiDati.DataRegistrazioneAtti1")} AS DataReg, CAT_FabbricatiDati.Partita,IncrocioTaresSupCalpestabile,IncrocioTaresTotAmbienti  
                                 FROM  ((CAT_FabbricatiIdentificativi 
                                        LEFT JOIN  CAT_FabbricatiDati  ON CAT_FabbricatiIdentificativi.IdentificativoImmobile=CAT_FabbricatiDati.IdentificativoImmobile AND CAT_FabbricatiIdentificativi.fIDImport=CAT_FabbricatiDati.fIDImport) 
                                        LEFT JOIN  CAT_FabbricatiIndirizzi  ON CAT_FabbricatiIdentificativi.IdentificativoImmobile=CAT_FabbricatiIndirizzi.IdentificativoImmobile AND CAT_FabbricatiIdentificativi.fIDImport=CAT_FabbricatiIndirizzi.fIDImport) 
                                        LEFT JOIN  CAT_Toponimi ON CAT_FabbricatiIndirizzi.Toponimo=CAT_Toponimi.CodToponimo 
                                 WHERE CAT_FabbricatiIdentificativi.fIDImport={Declarations.DbCatasto.fNum(idImport)} AND CAT_FabbricatiIdentificativi.IdentificativoImmobile={Declarations.DbCatasto.fNum(idimmob)}";
            Declarations.DbCatasto.ExecQry(str, ref dt);
            return dt.Rows[0];
        }


        /// <summary>
        /// Unlike the other queries this returns the whole table, which may be empty.
        /// </summary>
        public static DataTable FabbricatoIntestatarioDetails(string idImport, string idimmob)
        {
            DataTable dt = null;
            // Quota is numerator/denominator*100, e.g. 1 and 2 give 50, and is NULL when either
            // part is NULL. Rows are ordered by DataReg descending, then NumNota.
            var sql = $@" SELECT  {Declarations.DbCatasto.fDateR("CAT_Titolarita.DataRegistrazioneAtti1")} AS DataReg, CAT_Titolarita.NumeroNota1 AS NumNota,Soggetti.CodiceFiscale, Soggetti.Denominazione,  Soggetti.DatNas,Soggetti.ComuneNascitaSede, {Declarations.DbCatasto.IIf("QuotaNumeratore IS NULL OR QuotaDenominatore IS NULL", "NULL", Declarations.DbCatasto.fDblR(Declarations.DbCatasto.fCnDbl("QuotaNumeratore") + "/" + Declarations.DbCatasto.fCnDbl("QuotaDenominatore") + " * 100"))} AS Quota,CAT_DirittiTipi.DescrizioneDirittto,QuotaNumeratore,QuotaDenominatore  
                        FROM (CAT_Titolarita  
                                   LEFT JOIN CAT_DirittiTipi ON CAT_Titolarita.CodiceDiritto=CAT_DirittiTipi.CodDiritto) 
                                   LEFT JOIN {VistaCatastoPersone()} ON (CAT_Titolarita.IdentificativoSoggetto = Soggetti.IdentificativoSoggetto) AND (CAT_Titolarita.fIDImport = Soggetti.fIDImport) 
                        WHERE 1=1 
                                   AND CAT_Titolarita.fIDImport={Declarations.DbCatasto.fNum(idImport)}
                                   AND CAT_Titolarita.IdentificativoImmobile={Declarations.DbCatasto.fNum(idimmob)}
                        ORDER BY 1 DESC,2 ";
            Declarations.DbCatasto.ExecQry(sql, ref dt);
            return dt;
        }


        /// <summary>
        /// Returns SQL text for a derived table named Soggetti that unions natural persons (surname
        /// space name, birth date, birthplace) with legal entities (denomination, empty DatNas,
        /// seat). Both branches give the same six columns in the same order, as UNION requires, and
        /// UNION drops duplicate rows.
        /// </summary>
        public static string VistaCatastoPersone()
        {
            return
            $@"(SELECT CAT_SoggettiPF.IdentificativoSoggetto,CAT_SoggettiPF.fIDImport,CAT_SoggettiPF.CodiceFiscale, {Declarations.DbCatasto.Concat("CAT_SoggettiPF.Cognome", "' '", "CAT_SoggettiPF.Nome")} AS Denominazione, 
                               {Declarations.DbCatasto.fDateR("CAT_SoggettiPF.DataNascita")} AS DatNas,GDT_Comuni.comune AS ComuneNascitaSede 
                      FROM CAT_SoggettiPF 
                             LEFT JOIN GDT_Comuni ON CAT_SoggettiPF.LuogoNascita=GDT_Comuni.codice_catastale 
                        UNION 
                      SELECT  CAT_SoggettiPG.IdentificativoSoggetto,CAT_SoggettiPG.fIDImport,CAT_SoggettiPG.CodiceFiscale, CAT_SoggettiPG.Denominazione,'' AS DatNas,GDT_Comuni.comune AS ComuneNascitaSede 
                      FROM CAT_SoggettiPG  
                             LEFT JOIN GDT_Comuni ON CAT_SoggettiPG.Sede=GDT_Comuni.codice_catastale 
                      ) AS Soggetti  ";
        }
    }
}
