-- ImpostoIBPT.mdb (the IBPT tax catalog, reached as SQLOLEDB Initial Catalog=ImpostoIBPT at estoque.ini [Produtos]ServidorIBPT):
-- rates by NCM per state, IBPT<UF>, stored as text with "." decimals.
CREATE TABLE IBPTSP (codigo TEXT(10), ex TEXT(3), descricao TEXT(255), NacionalFederal TEXT(10), ImportadosFederal TEXT(10), estadual TEXT(10), municipal TEXT(10), vigenciafim TEXT(20), chave TEXT(20), versao TEXT(20), fonte TEXT(50));
