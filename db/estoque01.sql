-- estoque01.mdb: the daily stock ledger (Kardex).
CREATE TABLE estoque (produto TEXT(20), data DATETIME, atual DOUBLE, custo CURRENCY);
