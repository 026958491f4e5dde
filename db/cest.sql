-- cest.mdb (in the system folder): CEST codes by NCM.
CREATE TABLE cest (Cest TEXT(10), NCM TEXT(10), Descricao TEXT(255));
