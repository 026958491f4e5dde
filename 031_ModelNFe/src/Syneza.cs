/*
 * Holds one record as public fields: Codigo and Descricao are strings, Ipi and Iva are decimals,
 * and there is one decimal field for each two-letter code from AP to AM.
 */
namespace ModelNFe
{
   public class Syneza
  {

        public  string  Codigo;
        public  string  Descricao;
        public  decimal  Ipi;
        public  decimal  Iva;
        /// <summary>
        /// Each two-letter field is a separate member, so picking one from a runtime code needs a
        /// switch or reflection. An unassigned field reads 0, the same as an explicit zero.
        /// </summary>
        public  decimal  AP;
        public  decimal  BA;
        public  decimal  CE;
        public  decimal  DF;
        public  decimal  ES;
        public  decimal  GO;
        public  decimal  MA;
        public  decimal  MG;
        public  decimal  MS;
        public  decimal  MT;
        public  decimal  PA;
        public  decimal  PB;
        public  decimal  PE;
        public  decimal  PI;
        public  decimal  PR;
        public  decimal  RJ;
        public  decimal  RN;
        public  decimal  RO;
        public  decimal  RR;
        public  decimal  RS;
        public  decimal  SC;
        public  decimal  SE;
        public  decimal  SP;
        public  decimal  TO;
        public  decimal  AC;
        public  decimal  AL;
        public  decimal  AM;
    }
}
