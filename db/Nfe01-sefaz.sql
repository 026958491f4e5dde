-- Nfe01-sefaz.mdb (in the program's folder): the summary of the notes sent and their SEFAZ events. The invoices
-- NfeDireto-Sefaz lists (fatura) are the main database's, linked as a saved query with the customer's name beside them:
-- MSysObjects holds, for each query over another file, its name, that file (Database, written by the set-up) and its
-- SQL, which names the file's tables after the file (emp01.fatura); the data stand-in serves it as Jet does.
CREATE TABLE MSysObjects (Name TEXT(64), [Database] TEXT(255), [SQL] MEMO);
CREATE TABLE Nfe (número TEXT(10), série TEXT(3), emissao DATETIME, totalprodutos CURRENCY, totalnota CURRENCY, cfop TEXT(5), chaveacesso TEXT(44));
CREATE TABLE Ocorrencias (contador COUNTER PRIMARY KEY, NúmeroDaNota TEXT(10), TipoEvento TEXT(3), NúmeroEvento TEXT(3), SeqEvento TEXT(2),
  DataOcorrencia TEXT(20), Ocorrencia MEMO, DataRegistro TEXT(20), CodigoEvento TEXT(6), Protocolo TEXT(20), Status TEXT(3),
  DescricaoEvento TEXT(255));
