-- wped<Terminal>.mdb (in the Windows folder, winDir): the order screen's work tables, one per tab of frmTelaPedidos.
CREATE TABLE Pedido1 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), pericms DOUBLE, peripi DOUBLE, valicms CURRENCY, valipi CURRENCY, tabela TEXT(10),
  datadeentrega DATETIME, descrição2 TEXT(120), faturar DOUBLE, faturado DOUBLE, faltas DOUBLE, volume TEXT(20) DEFAULT '0', notafiscal TEXT(10),
  emissão TEXT(20), orçamento TEXT(10), cancelado YESNO, datacancelado DATETIME, obs TEXT(255), canceladoobs TEXT(255), itemcompra TEXT(20),
  custo CURRENCY, acrescimo CURRENCY);
CREATE TABLE Pedido2 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), tabela TEXT(10));
CREATE TABLE Pedido3 (produto TEXT(20), lançamento LONG, descrição TEXT(120), cliente LONG, qte DOUBLE, valor CURRENCY, desconto CURRENCY,
  total CURRENCY, data DATETIME, pagto LONG, status TEXT(1), tabela TEXT(10));
