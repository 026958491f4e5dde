-- pedidoslatam.mdb (in the company's folder, PastaSistema): the carrier's occurrences of the invoices it carries.
CREATE TABLE ocorrências (Data DATETIME, Hora TEXT(8), NotaFiscal TEXT(10), CodOcorrência TEXT(10), DescriçãoOcorrência TEXT(100),
  Observação TEXT(255), Frete CURRENCY, Rastreio TEXT(50));
