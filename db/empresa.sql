-- empresa.mdb (in the program's folder): the companies and their database files.
CREATE TABLE empresa (
  código TEXT(10) PRIMARY KEY, Empresa TEXT(60), cgc TEXT(20), IEstadual TEXT(20), Endereço TEXT(60), Numero TEXT(10),
  Bairro TEXT(50), Cidade TEXT(50), Estado TEXT(2), Cep TEXT(10), Contato TEXT(50), Fone TEXT(20), Fax TEXT(20),
  EndCobrança TEXT(60), EndEntrega TEXT(60), Atualiza_Pedido TEXT(1), IBGE TEXT(8), fantasia TEXT(30), CodMunicipio TEXT(10),
  Regime TEXT(1), BancoDeDados TEXT(200), NomeDoUsuario TEXT(60), CCM TEXT(20), Servidor TEXT(100), NomeDoBanco TEXT(100),
  Usuario TEXT(50), Senha TEXT(50), TipoDataSql TEXT(20), TipoBcoDados TEXT(20), porta TEXT(10), licença TEXT(20),
  Serial TEXT(50), ADM TEXT(50), ativo TEXT(1)
);
-- The salespeople 054's commission list offers as its filter.
CREATE TABLE vendedores (código LONG PRIMARY KEY, Nome TEXT(50));
