-- ibge.mdb (in the program's folder): the IBGE list of states and municipalities.
CREATE TABLE IBGE (UF TEXT(2), Estado TEXT(2), NomeUF TEXT(30), Munic TEXT(7), NomeMunic TEXT(60));
