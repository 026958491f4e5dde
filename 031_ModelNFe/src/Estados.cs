/*
 * Holds one record as public fields. Icms and AliqInterna default to 0, and atualização defaults
 * to DateTime.MinValue.
 */
using System;

namespace ModelNFe
{
   public class Estados
   {

        public  string  Sigla;
        public  string  Estado;
        public  decimal  Icms;
        public  DateTime atualização;
        public  string  SitTributária;
        public  decimal  AliqInterna;
        public  string  iest;
   }
}
