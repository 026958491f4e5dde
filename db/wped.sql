-- wped<Terminal>.mdb (in the Windows folder, winDir): the order screen's work tables, one per tab of frmTelaPedidos.
CREATE TABLE Pedido1 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), PerIcms DOUBLE, PerIpi DOUBLE, ValIcms CURRENCY, ValIpi CURRENCY, tabela TEXT(10),
  DataDeEntrega DATETIME, descrição2 TEXT(120), faturar DOUBLE, faturado DOUBLE, faltas DOUBLE, volume TEXT(20) DEFAULT '0', NotaFiscal TEXT(10),
  Emissão TEXT(20), orçamento TEXT(10), cancelado YESNO, DataCancelado DATETIME, obs TEXT(255), CanceladoObs TEXT(255), ItemCompra TEXT(20),
  custo CURRENCY, acrescimo CURRENCY);
CREATE TABLE Pedido2 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), tabela TEXT(10));
CREATE TABLE Pedido3 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), tabela TEXT(10));
