-- bancos.mdb: the banks' occurrence codes of a return file (024_LeituraDeRetornoRemessa).
CREATE TABLE ocorrencias (ocorrenciaCod TEXT(2), bancosCod LONG, ocorrenciaDesc TEXT(255));
