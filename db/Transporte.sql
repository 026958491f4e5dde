-- Transporte.mdb (in the program's folder): the carriers' freight tables by destination.
CREATE TABLE Municípios (Estado TEXT(2), Município TEXT(50), Welranex TEXT(20), TNT TEXT(30), Jamef TEXT(20), Rodomax TEXT(20), Sedex TEXT(20),
  [Welranex-Prazo] TEXT(10), [TNT-Prazo] TEXT(10), [Rodomax-Prazo] TEXT(10), [Sedex-Prazo] TEXT(10));
CREATE TABLE TAM (Pesode DOUBLE, Pesoaté DOUBLE, [MG-PR-RJ-SC] CURRENCY, [DF-ES-GO-MS-RS] CURRENCY, [BA-MT-TO] CURRENCY,
  [AL-CE-PB-PE-RN-SE] CURRENCY, [AC-AM-AP-MA-PA-PI-RO-RR] CURRENCY, Outras CURRENCY);
CREATE TABLE TNT (ordem LONG, cidadeOrigem TEXT(30), Pesode DOUBLE, Pesoaté DOUBLE, [SP - SAO PAULO] DOUBLE, [SP - Interior] DOUBLE,
  [RJ - RIO DE JANEIRO] DOUBLE, [RJ - Interior] DOUBLE, [MG - BELO HORIZONTE] DOUBLE, [MG - Interior] DOUBLE);
CREATE TABLE Sedex (Pesode DOUBLE, Pesoaté DOUBLE, [SP-Capital] CURRENCY, [SP-Interior] CURRENCY, [RJ-Capital] CURRENCY, [RJ-Interior] CURRENCY,
  [MG-Capital] CURRENCY, [MG-Interior] CURRENCY);
CREATE TABLE Rodomax (cidade TEXT(50), FreteMínimo CURRENCY, icms DOUBLE);
