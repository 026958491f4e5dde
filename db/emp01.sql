-- emp01.mdb: the company's own data.
CREATE TABLE usuario (idusuario LONG PRIMARY KEY, usuario TEXT(50), senha TEXT(50));
CREATE TABLE permissao (idusuario LONG, idfuncao LONG, consulta YESNO, inclusao YESNO, alteracao YESNO, exclusao YESNO);
CREATE TABLE Contatos (codcli TEXT(10), data DATETIME, Detalhes MEMO);
CREATE TABLE clientes (CodigoCliente TEXT(10) PRIMARY KEY, RazaoSocial TEXT(60));
CREATE TABLE pagamento (numerotitulo TEXT(20), vencimento DATETIME, pagamento DATETIME, valor CURRENCY, emissao DATETIME);
CREATE TABLE produtos (estoque_codigo TEXT(20) PRIMARY KEY, estoque_descrição TEXT(120), estoque_anterior DOUBLE, entradas DOUBLE, saídas DOUBLE, estoque_customédio CURRENCY, estoque_cadastro DATETIME);
CREATE TABLE pedidos (número LONG, data DATETIME);
