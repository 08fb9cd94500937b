using SmartETL;
using SmartETL.Attributes;

using Orm.Data;
using System.Data.Common;

namespace EncModel.Model
{
    [RecordType(0,1,"0",1898)]	//Record Tipo 0; inizio = colonna 1; lunghezza = 1; Codice; Lunghezza riga
    [OrmTableDefinition("")]
    [FixedLengthRecord()]
    public class Testa : OrmTable
    {
        public Testa() : base(null, null, null) { }
        public Testa(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans) { }

        [OrmColumnDefinition("", null, false, PrimaryKey = true)]
        public int? IDTesta { get; set; }

        [OrmColumnDefinition("", null, false)]
        public int? IDImport { get; set; }

        [FieldFixedLength(0, 1, true)]
        [OrmColumnDefinition("", null, false)]
        public string TipoRecord { get; set; }				//Record Tipo 0

        [FieldFixedLength(15, 5, true)]
        [OrmColumnDefinition("", null, false)]
        public string CodiceFornitura { get; set; }			//Codice della fornitura 

        [FieldFixedLength(20, 2, true)]
        [OrmColumnDefinition("", null, false)]
        public string TipoFornitore { get; set; }			//Tipo fornitore (CE, SO, TD, RE, AA, EP, TS)

        [FieldFixedLength(22, 16, true)]
        [OrmColumnDefinition("", null, false)]
        public string CodiceFiscalefornitore { get; set; }	//Codice Fiscale Fornitore

        [FieldFixedLength(521, 4, true)]
        [OrmColumnDefinition("", null, false)]
        public long? ProgressivoInvioTelematico { get; set; }	//Contatore gestito dall’ufficio

        [FieldFixedLength(525, 4, true)]
        [OrmColumnDefinition("", null, false)]
        public long? NumeroTotaleInviiTelematici { get; set; }	//Contatore gestito dall’ufficio

        [FieldFixedLength(1697, 200, true)]
        [OrmColumnDefinition("", null, false)]
        public string SpazioRiservatoServizioTelematico { get; set; }  //In caso di dichiarazioni erroneamente trasmesse diverse dalle 501, indica la tipologia

    }//Testa
}
