-- fenraNo.mdb (beside the company's database): the order files imported by 052_NFeXML, listed by 054's report 10.
CREATE TABLE FenraNo (DataImportação DATETIME, DataArquivo DATETIME, Nome TEXT(100), Horário TEXT(10), QtdePedidos LONG, PedidoInicial DOUBLE, PedidoFinal DOUBLE);
