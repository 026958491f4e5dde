-- ncm.mdb (in the system folder): NCM codes and descriptions.
CREATE TABLE ncm (NCM TEXT(10), Descricao TEXT(255));
