-- NFSe.mdb (046_NotaFiscalServico): service invoices of São Paulo, beside the company database.
CREATE TABLE Nota_Servico (Serie_Nota LONG, Numero_Nota LONG PRIMARY KEY, Descricao MEMO, DataCriacao DATETIME, HoraCriacao DATETIME,
  DataHoraDeEnvio TEXT(30), DataCancelamento DATETIME, HoraCancelamento DATETIME, CodigoCliente LONG, NomeCliente TEXT(60),
  Tipo_Tributacao TEXT(1), Status_Nota TEXT(1), ISS_Retido TEXT(1), Valor_Servicos CURRENCY, Valor_Deducoes CURRENCY,
  Codigo_Servico TEXT(10), Indica_CPFCNPJ_Tomador TEXT(1), CPFCNPJ_Tomador TEXT(14), StatusNotaWS TEXT(15), codigoVerificacao TEXT(20));
CREATE TABLE Posicao_Nota (NumNotaAtual TEXT(12), NumSerieAtual TEXT(5));
INSERT INTO Posicao_Nota (NumNotaAtual, NumSerieAtual) VALUES ('000000000000', '1');
CREATE TABLE Servicos (Codigo_Servico LONG, Descricao_Servico TEXT(200), Aliquota_Servico TEXT(10));
CREATE TABLE Discriminacao (Discriminacao_Servico MEMO);
