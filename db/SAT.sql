-- SAT.mdb (in the company's folder): the CF-e issued and cancelled by the cash desk (004_Caixa).
CREATE TABLE PedidosSAT (Pedido LONG, contador LONG, Data DATETIME, Hora TEXT(10), Flag TEXT(1), Motivo TEXT(255), Chave TEXT(60),
  nCFe LONG, Valor TEXT(20), CPF TEXT(20));
