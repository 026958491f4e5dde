-- imposto.mdb (in the system folder): IBPT tax rates by NCM; IBPTSP is the default state's table, IBPT<UF> per state.
CREATE TABLE IBPTSP (codigo TEXT(10), ex TEXT(3), tipo TEXT(1), descricao TEXT(255), nacionalfederal DOUBLE, importadosfederal DOUBLE, estadual DOUBLE, municipal DOUBLE);
