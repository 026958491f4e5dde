-- Nfe01-sefaz.mdb (in the program's folder): the invoices NfeDireto-Sefaz lists, the summary of the notes sent and
-- their SEFAZ events.
CREATE TABLE fatura (Número TEXT(10), Emissão DATETIME, NomeCliente TEXT(60), Estado TEXT(2), TotalNota CURRENCY, Chave TEXT(44),
  Recibo TEXT(20), Status TEXT(10), Motivo TEXT(255), Protocolo TEXT(20), Pedido LONG, Vendedor LONG, Tipo TEXT(1), Transportadora LONG,
  QteVolume DOUBLE, EspécieVolume TEXT(20), NúmeroVolume TEXT(20), PesoBruto DOUBLE, flag TEXT(1));
CREATE TABLE Nfe (número TEXT(10), série TEXT(3), emissao DATETIME, totalprodutos CURRENCY, totalnota CURRENCY, cfop TEXT(5), chaveacesso TEXT(44));
CREATE TABLE Ocorrencias (contador COUNTER PRIMARY KEY, NúmeroDaNota TEXT(10), TipoEvento TEXT(3), NúmeroEvento TEXT(3), SeqEvento TEXT(2),
  DataOcorrencia TEXT(20), Ocorrencia MEMO, DataRegistro TEXT(20), CodigoEvento TEXT(6), Protocolo TEXT(20), Status TEXT(3),
  DescricaoEvento TEXT(255));
