-- emp01.mdb: the company's own data.
CREATE TABLE usuario (idusuario LONG PRIMARY KEY, usuario TEXT(50), senha TEXT(50));
CREATE TABLE permissao (idusuario LONG, idfuncao LONG, consulta YESNO, inclusao YESNO, alteracao YESNO, alteração YESNO, exclusao YESNO);
CREATE TABLE Contatos (codcli TEXT(10), data DATETIME, Detalhes MEMO);
CREATE TABLE clientes (CodigoCliente LONG PRIMARY KEY, RazaoSocial TEXT(60), CgcCpf TEXT(20), Rg_inscr TEXT(20), Email TEXT(100),
  anotações MEMO, cadastro DATETIME, classificação LONG, correspondência LONG, emailnfe TEXT(100), ipisuspenso YESNO, limitecredito CURRENCY,
  nascto DATETIME, pessoa TEXT(1), profissão LONG, regiao LONG, representante LONG, seguimento LONG, sexo TEXT(1), situação LONG,
  sobrenome TEXT(60), suframa TEXT(20), alteração DATETIME, ultcompra DATETIME, parametro1 TEXT(50), parametro2 TEXT(50),
  BloquearFrete YESNO, GerarBoleto YESNO, ConsumidorFinal YESNO, HorarioEntregaMercadoria TEXT(100),
  ObsNota MEMO, Regime TEXT(1));
CREATE TABLE pagamento (numerotitulo TEXT(20), vencimento DATETIME, pagamento DATETIME, valor CURRENCY, emissao DATETIME,
  tipo LONG, idfornecedor LONG, desconto CURRENCY, acrescimo CURRENCY, banco TEXT(20), agencia TEXT(20), conta TEXT(20), ccusto TEXT(10), Obs MEMO,
  numtitulo TEXT(20), tipodespesa TEXT(10), validadedesconto DATETIME, cheque TEXT(20), notafiscal TEXT(20), parcela TEXT(10),
  numbanco TEXT(20), bordero TEXT(20), codbarras TEXT(60), Referência TEXT(20), valorpago CURRENCY, DocTedFin TEXT(20),
  TipoPagamento TEXT(20), FormaDePagamento TEXT(20), dcAgencia TEXT(2), dcConta TEXT(2), ContaContabil TEXT(20), agendado YESNO,
  Autorizado YESNO);
CREATE TABLE FluxoCaixa (NumeroTitulo TEXT(20), IdFornecedor LONG, nome TEXT(60), Tipo LONG, tipoconta TEXT(1), Emissao DATETIME,
  debito CURRENCY, credito CURRENCY, Vencimento DATETIME, pagamento DATETIME, Saldo CURRENCY, obs TEXT(100));
CREATE TABLE Pagamento_Tributos (ID COUNTER PRIMARY KEY, NumeroTitulo TEXT(20), IdFornecedor LONG, CódigoTributo TEXT(2),
  CódigoReceita TEXT(10), TipoInscrição TEXT(2), Inscrição TEXT(20), IEstadual TEXT(20), PeríodoApuração DATETIME,
  NúmeroDocOrigem TEXT(20), Referência TEXT(20), Competência TEXT(10), Identificador TEXT(20), ValorPrincipal CURRENCY,
  ValorReceitaBruta CURRENCY, PercentualSobreReceita DOUBLE, AtualizaçãoMonetária CURRENCY, Multa CURRENCY, JurosEncargos CURRENCY,
  ValorTotal CURRENCY, Vencimento DATETIME, Pagamento DATETIME, PeríodoParcela TEXT(10), NomeContribuinte TEXT(30), Exercicio TEXT(4),
  UF TEXT(2), CodMunicípio TEXT(10), PlacaVeículo TEXT(10), OpçãoPagto TEXT(1), ValorIPVA_DPVAT CURRENCY, Desconto CURRENCY,
  ValorPagamento CURRENCY, Renavam TEXT(20), CódigoBarras TEXT(60), Identificador_FGTS TEXT(20), Lacre_ConectivSocial TEXT(20),
  Lacre_dc TEXT(2), DividaAtiva_Etiqueta TEXT(20), Parcela_Notificação TEXT(20), ValorDoTributo CURRENCY,
  ValorOutrasEntidades CURRENCY, ValorArrecadado CURRENCY, DataArrecadação DATETIME, InformaçõesComplementares MEMO);
CREATE TABLE Documentos (Documento TEXT(10), Descrição TEXT(50));
CREATE TABLE Entradas (Nfiscal TEXT(10), CodFor LONG, Natur TEXT(10), Emissão DATETIME, Valor CURRENCY, BaseICM CURRENCY, ValICM CURRENCY,
  BaseIPI CURRENCY, ValIPI CURRENCY, Descontos CURRENCY, Encargos CURRENCY, BaseICMSSubst CURRENCY, ValorICMSSubst CURRENCY, ICMIsento CURRENCY,
  ICMOutros CURRENCY, IPIIsento CURRENCY, IPIOutros CURRENCY, OBS MEMO,
  DataEntrada DATETIME, Flag TEXT(1), Lançamento LONG, Qte DOUBLE, UF TEXT(2), Vendedor TEXT(10), Transp TEXT(10), FormaPagto TEXT(50), Pedido TEXT(20));
CREATE TABLE produtos (estoque_codigo TEXT(20) PRIMARY KEY, estoque_descrição TEXT(120), estoque_anterior DOUBLE, entradas DOUBLE, saídas DOUBLE, estoque_customédio CURRENCY, estoque_cadastro DATETIME,
  estoque_referência TEXT(20), estoque_codbarras TEXT(20), estoque_descrição2 TEXT(120), estoque_descrReduzida TEXT(60), substmargem TEXT(10),
  IcmsSubsttrib DOUBLE, ncm TEXT(10), cest TEXT(10), IcmsBaseCalc DOUBLE, sittributária TEXT(4), estoque_ativo YESNO, comissionar YESNO,
  estoque_unidade TEXT(5), estoque_local TEXT(20), moeda DOUBLE, tipoproduto TEXT(2), estoque_ultdata DATETIME, tributo DOUBLE, tributoST DOUBLE,
  descANP TEXT(95), combustível TEXT(10),
  estoque_reserva DOUBLE, estoque_minimo DOUBLE, estoque_pedido DOUBLE, estoque_CustoReposição CURRENCY, estoque_avista CURRENCY,
  estoque_tabela CURRENCY, estoque_promocao CURRENCY, estoque_desconto CURRENCY, estoque_syneza TEXT(10), estoque_pesoliq DOUBLE,
  estoque_pesobru DOUBLE, estoque_codfor TEXT(20), estoque_ultqte DOUBLE, estoque_ultcusto CURRENCY, estoque_ultprazo LONG,
  estoque_UltVenda DATETIME, pacote DOUBLE, estoque_linha LONG, estoque_setor LONG, estoque_marca LONG, estoque_figura TEXT(100),
  estoque_memo MEMO, estoque_icms DOUBLE, estoque_margem DOUBLE, estoque_margem2 DOUBLE, estoque_margem3 DOUBLE, estoque_grade YESNO,
  BaixaEstoque YESNO, decimais TEXT(2), SubstTributária TEXT(1), CodSubstTributária TEXT(20), ModalBCIcms TEXT(2), ModalBCIcmsSubst TEXT(2),
  SitTribIpi TEXT(4), CodEnquadIPi TEXT(5), cfop TEXT(5), percomissao DOUBLE, cubagem DOUBLE, TipoValidade YESNO, ValidadeDias LONG,
  TempoReposição LONG, comprar DOUBLE, Altura DOUBLE, Largura DOUBLE, Comprimento DOUBLE, DesctoMaximo DOUBLE, CodBarrasCaixa TEXT(20),
  CodBarrasCaixaQtde DOUBLE, cstpis TEXT(2), cstCofins TEXT(2), icmsCompra DOUBLE, sku TEXT(30), códigoSite TEXT(20), Modelo TEXT(50),
  composição TEXT(100), validade TEXT(20), cor TEXT(30), tamanho TEXT(20), PreçoSite CURRENCY,
  CBENEF TEXT(10), IBS_AliqCBS DOUBLE, IBS_AliqIBS DOUBLE, IBS_CST TEXT(3), IBS_cClassTrib TEXT(6), moq DOUBLE);
CREATE TABLE pedidos (número LONG, data DATETIME,
  lançamento LONG, produto TEXT(20), referência TEXT(20), descrição TEXT(120), cliente LONG, vendedor LONG, qte DOUBLE, valor CURRENCY,
  desconto CURRENCY, acrescimo CURRENCY, custo CURRENCY, hora DATETIME, dataalteração DATETIME, dataentrega DATETIME, pagto LONG,
  parcelas TEXT(10), operação LONG, condição LONG, transporte LONG, status TEXT(1), situação TEXT(30), nome TEXT(60), email TEXT(100),
  fone2 TEXT(20), obs TEXT(255), anotações MEMO, seupedido TEXT(20), requisição LONG, flag TEXT(1), cupom YESNO, lote TEXT(20),
  percicms DOUBLE, valicms CURRENCY, peripi DOUBLE, valipi CURRENCY, estoquefalta TEXT(1), estoquewalleg TEXT(1), faltaspedidas TEXT(1),
  etiquetacorreio TEXT(20), nomeentrega TEXT(60), endentrega MEMO, ruaentrega TEXT(60), númeroentrega TEXT(10), complementoentrega TEXT(30),
  bairroEntrega TEXT(50), cidadeentrega TEXT(50), estadoentrega TEXT(2), cepentrega TEXT(10), cpfentrega TEXT(20), rgEntrega TEXT(20), faturado YESNO,
  descrição2 TEXT(120), tabela TEXT(10), representante LONG, comissao DOUBLE, comissrepres DOUBLE, tipopedido TEXT(10), statuspedido TEXT(10),
  numnota TEXT(10), volume TEXT(20), comanda TEXT(20), chave TEXT(60), motivo TEXT(255), cancelado YESNO, correio TEXT(50),
  pericms DOUBLE, datadeentrega DATETIME, faturar DOUBLE, faltas DOUBLE, localização TEXT(20), pesobruto DOUBLE, dadosentrega MEMO,
  pesoproduto DOUBLE, volumealtura DOUBLE, volumelargura DOUBLE, volumeprofundidade DOUBLE, pesoembalagem DOUBLE, volumetotal DOUBLE,
  datarecebida DATETIME, datarecebidapor TEXT(50), datarecebidadoc TEXT(20), notafiscal TEXT(10), emissão TEXT(20), orçamento TEXT(10),
  datacancelado DATETIME, canceladoobs TEXT(255), custopedido CURRENCY, formapagto LONG, itemcompra TEXT(20), alerta TEXT(255),
  impresso TEXT(1), valorembalagem CURRENCY, ordemdecompra TEXT(20),
  OCDepartamento TEXT(50), OrdemServico TEXT(20), rua TEXT(60), numero TEXT(10), complemento TEXT(30), bairro TEXT(50), cidade TEXT(50), estado TEXT(2), cep TEXT(10), codmunicipio TEXT(10), comprador TEXT(60),
  rastreio TEXT(50), fretecobrado CURRENCY, faturaEntrega TEXT(20));
CREATE TABLE Movimento (lançamento COUNTER, CodPro TEXT(20), Data DATETIME, referência TEXT(20), tipo TEXT(1), CliFor LONG, NumDoc TEXT(10),
  qte DOUBLE, qteanterior DOUBLE, Custo CURRENCY, ValUnitário CURRENCY, desconto CURRENCY, acrescimo CURRENCY, atualizado TEXT(1),
  vendedor LONG, Hora DATETIME, cliente TEXT(10));
CREATE TABLE fatura (
  número TEXT(10), controle TEXT(10), Emissão DATETIME, saída DATETIME, cliente LONG, transportadora LONG, estado TEXT(2), natureza TEXT(10),
  quantidade DOUBLE, baseicms CURRENCY, valoricms CURRENCY, basesubst CURRENCY, icmsubst CURRENCY, totalprodutos CURRENCY, frete CURRENCY,
  seguro CURRENCY, despesa CURRENCY, baseipi CURRENCY, valoripi CURRENCY, icmsisento CURRENCY, icmsoutras CURRENCY, ipiisento CURRENCY,
  ipioutras CURRENCY, totalnota CURRENCY, obs MEMO, flag TEXT(1), pedido LONG, vendedor LONG, endereço TEXT(60), bairro TEXT(50),
  cidade TEXT(50), cep TEXT(10), fone TEXT(20), finalidade TEXT(1), modelo TEXT(2), formadepagamento TEXT(2), cpf TEXT(20), vICMSUFDest CURRENCY,
  vICMSUFRemet CURRENCY, vFCPUFDest CURRENCY, compradorpresente TEXT(1), consumidorfinal TEXT(1), qtevolume DOUBLE, valiss CURRENCY,
  valir CURRENCY, serviços MEMO, valserviço CURRENCY, tipo TEXT(1), desconto CURRENCY, espécievolume TEXT(20), marcavolume TEXT(20),
  númerovolume TEXT(20), pesobruto DOUBLE, tipofrete TEXT(1), TranspPlaca TEXT(10), TranspUf TEXT(2), totalpis CURRENCY, totalcofins CURRENCY,
  IcmsSubstTrib CURRENCY, Condição LONG, Chave TEXT(44), Recibo TEXT(20), Status TEXT(10), Motivo TEXT(255), Protocolo TEXT(20),
  vTotTrib CURRENCY, valIcmsAprov CURRENCY,
  Dificms CURRENCY, vBCUFDest CURRENCY, pFCPUFDest DOUBLE, pICMSInter DOUBLE, pDifAliqICMS DOUBLE, pICMSInterPart DOUBLE, vICMSTotalUFDest CURRENCY, seupedido TEXT(20), pesoliquido TEXT(20), impresso TEXT(1), email TEXT(1), ordemcompra TEXT(20), boleto TEXT(10), vIPIDevolvido CURRENCY, vBCFCPSTRet CURRENCY, vFCPSTRet CURRENCY, vBCFCPST CURRENCY, vFCPST CURRENCY, IntermediadorCNPJ TEXT(20), Credenciadora TEXT(60), Autorização TEXT(60), IBSCBS_vNFTot CURRENCY, IBSCBS_ISTot_vIS CURRENCY, IBSCBS_vBCIBSCBS CURRENCY, IBS_vIBS CURRENCY, IBS_vCredPres CURRENCY, IBS_vCredPresCondSus CURRENCY, IBSUFTot_vDif CURRENCY, IBSUFTot_vDevTrib CURRENCY, IBSUFTot_vIBSUF CURRENCY, IBSMunTot_vDif CURRENCY, IBSMunTot_vDevTrib CURRENCY, IBSMunTot_vIBSMun CURRENCY, CBSTot_vDif CURRENCY, CBSTot_vDevTrib CURRENCY, CBSTot_vCBS CURRENCY, CBSTot_vCredPres CURRENCY, TpNFCredito TEXT(2), TpNFDebito TEXT(2), formapagto TEXT(2), sinal CURRENCY, saldo CURRENCY, gnre TEXT(60), DataPagto DATETIME, DocumentoPago TEXT(20), ValorPago CURRENCY);
CREATE TABLE faturaref (número TEXT(10), chave TEXT(44),
  tipo TEXT(10), emissão DATETIME, estado TEXT(2), cnpj TEXT(20), NúmeroECF TEXT(10), NúmeroCOO TEXT(10), ModeloECF TEXT(10), controle TEXT(10));
CREATE TABLE ItensNota (
  númerodanota TEXT(10), código TEXT(20), lançamento LONG, descrição TEXT(120), Qtde DOUBLE, Un TEXT(5), Unitário CURRENCY, Total CURRENCY,
  PercIcms DOUBLE, PerIpi DOUBLE, Classificação TEXT(20), BaseIcms CURRENCY, BaseIpi CURRENCY, ValIcms CURRENCY, ValIpi CURRENCY, flag TEXT(1),
  NumPedido LONG, PercIcmsSubst DOUBLE, PercRedIcmsSubst DOUBLE, BaseIcmsSubst CURRENCY, MargemIcmsSubst DOUBLE, PercRedBaseIcms DOUBLE,
  ValIcmsSubst CURRENCY, ValPis CURRENCY, ValCofins CURRENCY, IcmsSubstTrib CURRENCY, pCredSN DOUBLE, vCredICMSSN CURRENCY, seq LONG,
  cfop TEXT(5), ValorIcmsSubst CURRENCY, desconto CURRENCY, syneza TEXT(10), SitTrib TEXT(4), rateioFrete CURRENCY, Imposto CURRENCY,
  pedidoCompra TEXT(20), ItemPedido TEXT(10), CSTPis TEXT(2), CSTCofins TEXT(2),
  CompoeTotal TEXT(1), SitTribIpi TEXT(4), cEnqIpi TEXT(5), DifICMS CURRENCY, CEST TEXT(10), vBCUFDest CURRENCY, vICMSUFDest CURRENCY, pICMSInter DOUBLE, vICMSUFRemet CURRENCY, vFCPUFDest CURRENCY, SitTributária TEXT(4), InfAdicional MEMO, ItemCompra TEXT(10), RateioDespesas CURRENCY, pIPIDevolvido DOUBLE, vIPIDevolvido CURRENCY, vBCFCPSTRet CURRENCY, vFCPSTRet CURRENCY, vBCFCPST CURRENCY, vFCPST CURRENCY, pFCPST DOUBLE, tipo TEXT(1), IBSCBS_vBC CURRENCY, IBSCBS_CST TEXT(3), IBSCBS_cClassTrib TEXT(6), IBSUF_pIBSUF DOUBLE, IBSUF_vIBSUF CURRENCY, IBSUF_pDif DOUBLE, IBSUF_vDif CURRENCY, IBSUF_vDevTrib CURRENCY, IBSUF_pRedAliq DOUBLE, IBSUF_pAliqEfet DOUBLE, IBSMun_pIBSMun DOUBLE, IBSMun_vIBSMun CURRENCY, IBSMun_pDif DOUBLE, IBSMun_vDif CURRENCY, IBSMun_vDevTrib CURRENCY, IBSMun_pRedAliq DOUBLE, IBSMun_pAliqEfet DOUBLE, CBS_pCBS DOUBLE, CBS_vCBS CURRENCY, CBS_pDif DOUBLE, CBS_vDif CURRENCY, CBS_vDevTrib CURRENCY, CBS_pRedAliq DOUBLE, CBS_pAliqEfet DOUBLE, IBSCredPres_cCredPres TEXT(2), IBSCredPres_pCredPres DOUBLE, IBSCredPres_vCredPres CURRENCY, CBSCredPres_cCredPres TEXT(2), CBSCredPres_pCredPres DOUBLE, CBSCredPres_vCredPres CURRENCY, TribRegular_CSTRe TEXT(3), TribRegular_cClassTribReg TEXT(6), TribRegular_pAliqEfetRegIBSUF DOUBLE, TribRegular_vTribRegIBSUF CURRENCY, TribRegular_pAliqEfetRegIBSMun DOUBLE, TribRegular_vTribRegIBSMun CURRENCY, TribRegular_pAliqEfetRegCBS DOUBLE, TribRegular_vTribRegCBS CURRENCY);
CREATE TABLE Enderecos (codcli LONG, codigo LONG, descricao TEXT(20), rua TEXT(60), numero TEXT(10), complemento TEXT(30), bairro TEXT(50), cidade TEXT(50), cep TEXT(10), estado TEXT(2), codmunicípio TEXT(10), latitude TEXT(20), longitude TEXT(20));
CREATE TABLE Telefones (CodCli LONG, Codigo LONG, Descricao TEXT(20), Telefone TEXT(20), Contato TEXT(50), Ramal TEXT(10));
CREATE TABLE estados (sigla TEXT(2), estado TEXT(30), icms DOUBLE, atualização DATETIME, sittributária TEXT(4), aliqinterna DOUBLE, iest TEXT(20),
  FCP DOUBLE, Transporte LONG, margem DOUBLE, Protocolo TEXT(50));
CREATE TABLE Transportadora (
  Código LONG, Empresa TEXT(60), Fantasia TEXT(30), Endereço TEXT(60), Cidade TEXT(50), Bairro TEXT(50), Estado TEXT(2), CEP TEXT(10),
  CGC TEXT(20), Inscrição TEXT(20), Fone1 TEXT(20), Ramal1 TEXT(10), Fone2 TEXT(20), Ramal2 TEXT(10), Fax TEXT(20), Contato TEXT(50),
  [E-Mail] TEXT(100), Internet TEXT(100), Situação TEXT(1), Atividade LONG
);
CREATE TABLE Atividade (Código COUNTER PRIMARY KEY, Atividade TEXT(50));
CREATE TABLE Natureza (Código TEXT(10), Descrição TEXT(60), EntrSaída TEXT(1),
  Mensagem MEMO, MensagemDifal TEXT(1), MensagemXX MEMO, CalcularIcms TEXT(1), CalcularIPI TEXT(1), CalcularICMSST YESNO, CalcularPis YESNO, calcularCofins YESNO, calcularIBPT YESNO, CalcularIBSCBS YESNO, CalcularPartilhaICMS YESNO, IcmsSobreIPI TEXT(1), BaseCálculoIcms DOUBLE, BaseCálculoIPI DOUBLE, FormaPagto TEXT(50), NotaRefer YESNO, AtualizarEstoque YESNO, AtualizarNFeNoPedido YESNO, VerificarFaturar YESNO, VerificarFaturado YESNO, VerificarSynezaPro YESNO, SomenteNContribuinte YESNO, PermitirICMS YESNO, ZonaFranca YESNO, ListarRelatorios YESNO);
CREATE TABLE Recebimento (
  numerotitulo TEXT(20), idcliente LONG, tipo LONG, emissao DATETIME, valor CURRENCY, vencimento DATETIME, pagamento DATETIME,
  valorpago CURRENCY, desconto CURRENCY, validadedesconto DATETIME, acrescimo CURRENCY, obs MEMO, banco TEXT(10), agencia TEXT(10),
  conta TEXT(15), numbanco TEXT(20), numorigem TEXT(20), flag TEXT(1), ccusto TEXT(10), contábil TEXT(20), comissrepres DOUBLE,
  comissvend DOUBLE, vendedor LONG, codrepres LONG, bordero TEXT(20), contabil TEXT(20), notafiscal TEXT(20), parcela TEXT(10), boleto LONG,
  codbarras TEXT(60), custo CURRENCY
);
CREATE TABLE [Centro de Custo] (Código LONG, Descrição TEXT(50));
CREATE TABLE [Tipo de Documento] (Código TEXT(2) PRIMARY KEY, Descrição TEXT(20));
CREATE TABLE Agendamentos (NumeroTitulo TEXT(20), IdFornecedor LONG, Tipo LONG, Emissao DATETIME, Valor CURRENCY, Vencimento DATETIME, Obs MEMO,
  NumTitulo TEXT(20), CCusto TEXT(10), documento TEXT(10), Parcelas TEXT(5), ContaContabil TEXT(20), FormaPagamento TEXT(20), TipoPagamento TEXT(20),
  Banco TEXT(10), Agencia TEXT(10), AgenciaDC TEXT(2), ContaCorrente TEXT(20), ContaCorrenteDC TEXT(2), DocTedFin TEXT(20), CgcCpf TEXT(20), RGIE TEXT(20),
  UltimaParcela DATETIME, tipoparcela TEXT(10));
CREATE TABLE contacorrente (conta TEXT(20), digitoconta TEXT(2), idbanco LONG, idagencia TEXT(10), limite CURRENCY, UltimaRemessa TEXT(10), CodigoDaEmpresa TEXT(10),
  ContaMovimento DOUBLE, NomeDaEmpresa TEXT(60), RazaoContaCorrente TEXT(60), IdEmpresa TEXT(10), Lote TEXT(10), Saldo CURRENCY, CodAgencia TEXT(10),
  DCAgencia TEXT(2), NomeAgencia TEXT(50), Banco TEXT(3), NomeBanco TEXT(50), apelido TEXT(20));
CREATE TABLE Marca (código COUNTER PRIMARY KEY, Marca TEXT(50));
CREATE TABLE profissão (código COUNTER, descrição TEXT(50));
CREATE TABLE linha (linha_codigo COUNTER PRIMARY KEY, linha_descricao TEXT(50));
CREATE TABLE setor (setor_codigo COUNTER PRIMARY KEY, setor_descricao TEXT(50));
CREATE TABLE unidade (unidade_codigo COUNTER PRIMARY KEY, unidade_descricao TEXT(20));
CREATE TABLE localização (código COUNTER PRIMARY KEY, descrição TEXT(50));
CREATE TABLE moedas (código COUNTER PRIMARY KEY, descrição TEXT(30), valor DOUBLE);
CREATE TABLE tipoproduto (código COUNTER PRIMARY KEY, descrição TEXT(50));
CREATE TABLE icms (descrição TEXT(10));
CREATE TABLE funcao (idfuncao LONG PRIMARY KEY, descricao TEXT(50));
CREATE TABLE servicos (codpro TEXT(20), servico TEXT(100), valor1 CURRENCY, valor2 CURRENCY, valor3 CURRENCY, obs TEXT(255), UltimaAlteração DATETIME);
CREATE TABLE tiposervicos (servico TEXT(100));
CREATE TABLE ajuste (lançamento COUNTER PRIMARY KEY, Código TEXT(20), Data DATETIME, Anterior DOUBLE, qte DOUBLE, Usuario TEXT(50), Obs TEXT(255));
CREATE TABLE vendedores (código LONG PRIMARY KEY, nome TEXT(50), nomecompleto TEXT(50), Telefone TEXT(20), cidade TEXT(50), estado TEXT(2),
  cargo TEXT(50), bairro TEXT(50), endereco TEXT(50), comissão DOUBLE);
CREATE TABLE armazem (código TEXT(20), qte DOUBLE);
CREATE TABLE kit (codpro TEXT(20), item TEXT(20), qtde DOUBLE,
  referencia TEXT(20), valor CURRENCY);
CREATE TABLE produtomat (codpro TEXT(20), matprima TEXT(20), Qte DOUBLE);
CREATE TABLE grade (código TEXT(20), id LONG, referência TEXT(20), descrição TEXT(120), Variação TEXT(50), qte DOUBLE, preço CURRENCY);
CREATE TABLE compras (Número LONG, DataPedido DATETIME, codfor LONG, comprador TEXT(50), Obs MEMO,
  Condições TEXT(50), DataPrevista DATETIME, HoraPrevista TEXT(10), DataRecebida DATETIME, Contato TEXT(50), Situação TEXT(20), frete CURRENCY);
CREATE TABLE compras2 (número LONG, codproduto TEXT(20), Quantidade DOUBLE, UN TEXT(5), Valor CURRENCY, ValIpi CURRENCY, IcmsSubst CURRENCY,
  DataEntrega DATETIME, DataRecebida DATETIME, QtdeRecebida DOUBLE, contador LONG, NotaFiscal TEXT(10), Descrição TEXT(120), peripi DOUBLE);
CREATE TABLE Itens_in (coditem TEXT(20), codfor LONG, DataEntrada DATETIME, NFiscal TEXT(10), Qte DOUBLE, Unitário CURRENCY, Pericm DOUBLE, ValIcms CURRENCY, peripi DOUBLE, valipi CURRENCY, BaseIcmsSubst CURRENCY, ValorIcmsSubst CURRENCY, totitem CURRENCY, SitTributária TEXT(4), CFOP TEXT(5), flag TEXT(1),
  lançamento COUNTER, referência TEXT(20), descrição TEXT(120), un TEXT(5), classificação TEXT(20), tributado TEXT(1), AVista CURRENCY, Tabela CURRENCY, Promoção CURRENCY,
  encargos CURRENCY, atacadoQte TEXT(5), atacadoValor CURRENCY, IcmsProd DOUBLE, Sittributaria2 TEXT(4), BaseIcms CURRENCY, frete CURRENCY, desconto CURRENCY, PercIcmsST DOUBLE,
  BaseIcmsST CURRENCY, PercRedBCST DOUBLE, CstPis TEXT(2), CstCofins TEXT(2), BasePis CURRENCY, BaseCofins CURRENCY, ValorPis CURRENCY, ValorCofins CURRENCY,
  PedidoCompra TEXT(20), ItemPedidoCompra TEXT(10), CodOrigFor TEXT(30), CodBarras TEXT(20), Seguro CURRENCY, VOutro CURRENCY);
CREATE TABLE witens_in (coditem TEXT(20), codfor LONG, DataEntrada DATETIME, NFiscal TEXT(10), Qte DOUBLE, Unitário CURRENCY, Pericm DOUBLE, ValIcms CURRENCY, peripi DOUBLE, valipi CURRENCY, BaseIcmsSubst CURRENCY, ValorIcmsSubst CURRENCY, totitem CURRENCY, SitTributária TEXT(4), CFOP TEXT(5), flag TEXT(1),
  lançamento COUNTER, referência TEXT(20), descrição TEXT(120), un TEXT(5), classificação TEXT(20), tributado TEXT(1), AVista CURRENCY, Tabela CURRENCY, Promoção CURRENCY,
  encargos CURRENCY, atacadoQte TEXT(5), atacadoValor CURRENCY, IcmsProd DOUBLE, Sittributaria2 TEXT(4), BaseIcms CURRENCY, frete CURRENCY, desconto CURRENCY, PercIcmsST DOUBLE,
  BaseIcmsST CURRENCY, PercRedBCST DOUBLE, CstPis TEXT(2), CstCofins TEXT(2), BasePis CURRENCY, BaseCofins CURRENCY, ValorPis CURRENCY, ValorCofins CURRENCY,
  PedidoCompra TEXT(20), ItemPedidoCompra TEXT(10), CodOrigFor TEXT(30), CodBarras TEXT(20), Seguro CURRENCY, VOutro CURRENCY, ValPis CURRENCY, ValCofins CURRENCY);
CREATE TABLE preços (produto TEXT(20), descrição TEXT(120), valor CURRENCY, alteração DATETIME, hora TEXT(10));
CREATE TABLE syneza (codigo TEXT(10), descricao TEXT(100), ipi DOUBLE, iva DOUBLE,
  [AC] DOUBLE, [AL] DOUBLE, [AM] DOUBLE, [AP] DOUBLE, [BA] DOUBLE, [CE] DOUBLE, [DF] DOUBLE, [ES] DOUBLE, [GO] DOUBLE, [MA] DOUBLE, [MG] DOUBLE, [MS] DOUBLE, [MT] DOUBLE, [PA] DOUBLE, [PB] DOUBLE, [PE] DOUBLE, [PI] DOUBLE, [PR] DOUBLE, [RJ] DOUBLE, [RN] DOUBLE, [RO] DOUBLE, [RR] DOUBLE, [RS] DOUBLE, [SC] DOUBLE, [SE] DOUBLE, [SP] DOUBLE, [TO] DOUBLE, CST TEXT(4), Cfop TEXT(5));
CREATE TABLE fornecedores (forn_codigo LONG PRIMARY KEY, forn_razao TEXT(60), forn_fantasia TEXT(30), forn_cgc TEXT(20), forn_inscr TEXT(20), forn_inscrM TEXT(20),
  forn_contato TEXT(50), forn_endereço TEXT(60), forn_num TEXT(10), forn_complemento TEXT(30), forn_bairro TEXT(50), forn_cidade TEXT(50), forn_cep TEXT(10),
  forn_estado TEXT(2), forn_tel TEXT(20), forn_tel2 TEXT(20), forn_fax TEXT(20), forn_celular TEXT(20), forn_ramal1 TEXT(10), forn_ramal2 TEXT(10),
  forn_email TEXT(100), forn_página TEXT(100), forn_situação TEXT(1), forn_ramo TEXT(50), forn_datacadastro DATETIME, forn_usuario TEXT(50), forn_obs MEMO);
CREATE TABLE situação (sit_codigo COUNTER PRIMARY KEY, sit_descrição TEXT(50));
CREATE TABLE seguimento (seg_codigo COUNTER PRIMARY KEY, seg_descrição TEXT(50));
CREATE TABLE regiao (codigo COUNTER PRIMARY KEY, descricao TEXT(50));
CREATE TABLE condições (código COUNTER PRIMARY KEY, descrição TEXT(50),
  prazo1 TEXT(10), prazo2 TEXT(10), prazo3 TEXT(10), prazo4 TEXT(10), prazo5 TEXT(10), prazo6 TEXT(10), prazo7 TEXT(10), prazo8 TEXT(10), prazo9 TEXT(10), prazo10 TEXT(10), prazo11 TEXT(10), prazo12 TEXT(10), prazo13 TEXT(10), prazo14 TEXT(10), prazo15 TEXT(10), prazo16 TEXT(10), prazo17 TEXT(10), prazo18 TEXT(10), prazo19 TEXT(10), prazo20 TEXT(10), prazo21 TEXT(10), prazo22 TEXT(10), prazo23 TEXT(10), prazo24 TEXT(10), coef1 DOUBLE, coef2 DOUBLE, coef3 DOUBLE, coef4 DOUBLE, coef5 DOUBLE, coef6 DOUBLE, coef7 DOUBLE, coef8 DOUBLE, coef9 DOUBLE, coef10 DOUBLE, coef11 DOUBLE, coef12 DOUBLE, coef13 DOUBLE, coef14 DOUBLE, coef15 DOUBLE, coef16 DOUBLE, coef17 DOUBLE, coef18 DOUBLE, coef19 DOUBLE, coef20 DOUBLE, coef21 DOUBLE, coef22 DOUBLE, coef23 DOUBLE, coef24 DOUBLE);
CREATE TABLE operação (códigooperação COUNTER PRIMARY KEY, descrOperação TEXT(50), Estoque TEXT(1));
CREATE TABLE formapagto (códigopagto COUNTER PRIMARY KEY, descriçãopagto TEXT(50), valor CURRENCY, cupom TEXT(2), tipo TEXT(3),
  insererecebimento YESNO, receberpago YESNO, documento DOUBLE);
CREATE TABLE classificação (class_codigo COUNTER PRIMARY KEY, class_descrição TEXT(50));
CREATE TABLE clitransp (codcli LONG, codtransp LONG);
CREATE TABLE clicondpagto (cliente LONG, condição LONG);
CREATE TABLE status (codcli LONG, NúmeroConsumo TEXT(10), PedidoVenda LONG, duplicata LONG,
  NúmeroFatura TEXT(10), NúmeroServiço LONG, CheckOut LONG, retiraseq LONG, NúmeroFaturaIn LONG, CodPro TEXT(20), UltNSU TEXT(20), MaxNSU TEXT(20), pedidocompra LONG);
INSERT INTO status (codcli, NúmeroConsumo, PedidoVenda, duplicata, NúmeroFatura, NúmeroServiço, CheckOut, retiraseq, NúmeroFaturaIn, UltNSU, MaxNSU, pedidocompra)
  VALUES (0, '00000000', 0, 0, '0', 0, 0, 0, 0, '0', '0', 0);
CREATE TABLE orçamentos (número LONG, data DATETIME, cliente LONG, vendedor LONG, condições TEXT(50), Frete CURRENCY, obs TEXT(255), Anotação3 TEXT(100), prazo TEXT(20), Label22 TEXT(20), Valor1 CURRENCY,
  objeto TEXT(50), marca TEXT(50), modêlo TEXT(50), côr TEXT(30), série TEXT(30), ano TEXT(10), flag TEXT(1), Anotação1 TEXT(100), Anotação2 TEXT(100),
  Anotação4 TEXT(100), Anotação5 TEXT(255), Anotação6 TEXT(100), Label14 TEXT(20), Label15 TEXT(20), Valor2 CURRENCY, Valor3 CURRENCY, Valor4 CURRENCY,
  Valor5 CURRENCY, Valor6 CURRENCY, Volumes LONG);
CREATE TABLE orça_itens (número LONG, lançamento LONG, produto TEXT(20), original CURRENCY, descricao TEXT(120), qte DOUBLE, valor CURRENCY,
  descto CURRENCY, dataentrega TEXT(10), referência TEXT(20), pedido TEXT(10), NumPedido LONG, BaseIcmsST CURRENCY, ValIcmsST CURRENCY,
  ValorIpi CURRENCY, ValorIcmsST CURRENCY, ValorFrete CURRENCY);
CREATE TABLE ClienteProduto (cliente LONG, produto TEXT(20), referência TEXT(20), qte DOUBLE, valor CURRENCY, data DATETIME, desconto CURRENCY,
  docto LONG, vendedor LONG, acrescimo CURRENCY, hora DATETIME);
CREATE TABLE TipoPedido (codigo TEXT(10), Tipo TEXT(50));
CREATE TABLE StatusPedido (codigo TEXT(10), Status TEXT(50));
CREATE TABLE PedidosPagos (número LONG, valor CURRENCY, data DATETIME, documento TEXT(20), status LONG);
CREATE TABLE pedidosstatus (número LONG, datastatus DATETIME, Codigo TEXT(10), status TEXT(50), recebidopor TEXT(50), documento TEXT(20), Obs TEXT(255),
  dataRecebida DATETIME);
CREATE TABLE pedidosVolume (número LONG, volumes LONG, VolumeInicio LONG, VolumeFim LONG, altura DOUBLE, largura DOUBLE, profundidade DOUBLE,
  PesoProduto DOUBLE, PesoEmbalagem DOUBLE, PesoTotal DOUBLE, ValorFrete CURRENCY, ValorNfe CURRENCY, NotaFiscal TEXT(10), Status TEXT(10));
CREATE TABLE retirada (lançamento COUNTER, Cliente LONG, Pedido TEXT(10), Produto TEXT(20), Referência TEXT(20), qte DOUBLE, data DATETIME,
  hora DATETIME, valor CURRENCY, vendedor LONG, flag TEXT(1), desconto CURRENCY, acrescimo CURRENCY, pagto DATETIME,
  pedidoAgrupado TEXT(10), datarecebida DATETIME);
CREATE TABLE caixa (lançamento COUNTER, data DATETIME, DC TEXT(1), recebimento TEXT(50), documento TEXT(20), banco TEXT(20), agência TEXT(20),
  vencto DATETIME, valor CURRENCY, pedidos TEXT(50), movto TEXT(20), valorrecebido CURRENCY, operador TEXT(20), obs TEXT(100));
CREATE TABLE duplicatasin (codfor LONG, nfiscal TEXT(10), duplicata TEXT(12), emissão DATETIME, vencto DATETIME, valor CURRENCY);
CREATE TABLE CodOriginal (CodCli TEXT(10), CodPro TEXT(20), CodOriginal TEXT(30));
CREATE TABLE CodOriginalFor (CodFor TEXT(10), CodPro TEXT(20), CodOriginal TEXT(30), Pacote DOUBLE);
CREATE TABLE synezapro (Estado TEXT(2), NCM TEXT(10), Protocolo TEXT(50), Seguimento TEXT(50), Nacional DOUBLE, Importada DOUBLE, CFOP TEXT(5), CSON TEXT(4), MVA DOUBLE, ipi DOUBLE);
CREATE TABLE contacontabil (código LONG, descrição TEXT(20), data DATETIME, banco TEXT(3), agencia TEXT(10), conta TEXT(20), saldo CURRENCY, ativo YESNO);
CREATE TABLE banco (idbanco COUNTER PRIMARY KEY, numero TEXT(3), nome TEXT(50));
CREATE TABLE agencia (idagencia COUNTER PRIMARY KEY, IdBanco LONG, CodigoAgencia TEXT(10), nome TEXT(50));
CREATE TABLE Intermediarios (empresa TEXT(60), cnpj TEXT(20));
CREATE TABLE embalagens (descrição TEXT(50));
CREATE TABLE wduplicatas (cliente LONG, notafiscal TEXT(10), duplicata TEXT(12), emissão DATETIME, vencto DATETIME, valor CURRENCY, vendedor TEXT(10));
CREATE TABLE Duplicatas (cliente LONG, notafiscal TEXT(10), duplicata TEXT(12), emissão DATETIME, vencto DATETIME, valor CURRENCY, vendedor TEXT(10));
CREATE TABLE witensnota (númerodanota TEXT(10), código TEXT(20), lançamento LONG, descrição TEXT(120), Qtde DOUBLE, Un TEXT(5), Unitário CURRENCY, Total CURRENCY, PercIcms DOUBLE, PerIpi DOUBLE, Classificação TEXT(20), BaseIcms CURRENCY, BaseIpi CURRENCY, ValIcms CURRENCY, ValIpi CURRENCY, flag TEXT(1), NumPedido LONG, PercIcmsSubst DOUBLE, PercRedIcmsSubst DOUBLE, BaseIcmsSubst CURRENCY, MargemIcmsSubst DOUBLE, PercRedBaseIcms DOUBLE, ValIcmsSubst CURRENCY, ValPis CURRENCY, ValCofins CURRENCY, IcmsSubstTrib CURRENCY, pCredSN DOUBLE, vCredICMSSN CURRENCY, seq LONG, cfop TEXT(5), ValorIcmsSubst CURRENCY, desconto CURRENCY, syneza TEXT(10), SitTrib TEXT(4), rateioFrete CURRENCY, Imposto CURRENCY, pedidoCompra TEXT(20), CSTPis TEXT(2), CSTCofins TEXT(2), RateioDesconto CURRENCY, CompoeTotal TEXT(1), SitTribIpi TEXT(4), cEnqIpi TEXT(5), DifICMS CURRENCY, CEST TEXT(10), vBCUFDest CURRENCY, vICMSUFDest CURRENCY, pICMSInter DOUBLE, vICMSUFRemet CURRENCY, vFCPUFDest CURRENCY, SitTributária TEXT(4), InfAdicional MEMO, ItemCompra TEXT(10), RateioDespesas CURRENCY, pIPIDevolvido DOUBLE, vIPIDevolvido CURRENCY, vBCFCPSTRet CURRENCY, vFCPSTRet CURRENCY, vBCFCPST CURRENCY, vFCPST CURRENCY, pFCPST DOUBLE, tipo TEXT(1), IBSCBS_vBC CURRENCY, IBSCBS_CST TEXT(3), IBSCBS_cClassTrib TEXT(6), IBSUF_pIBSUF DOUBLE, IBSUF_vIBSUF CURRENCY, IBSUF_pDif DOUBLE, IBSUF_vDif CURRENCY, IBSUF_vDevTrib CURRENCY, IBSUF_pRedAliq DOUBLE, IBSUF_pAliqEfet DOUBLE, IBSMun_pIBSMun DOUBLE, IBSMun_vIBSMun CURRENCY, IBSMun_pDif DOUBLE, IBSMun_vDif CURRENCY, IBSMun_vDevTrib CURRENCY, IBSMun_pRedAliq DOUBLE, IBSMun_pAliqEfet DOUBLE, CBS_pCBS DOUBLE, CBS_vCBS CURRENCY, CBS_pDif DOUBLE, CBS_vDif CURRENCY, CBS_vDevTrib CURRENCY, CBS_pRedAliq DOUBLE, CBS_pAliqEfet DOUBLE, IBSCredPres_cCredPres TEXT(2), IBSCredPres_pCredPres DOUBLE, IBSCredPres_vCredPres CURRENCY, CBSCredPres_cCredPres TEXT(2), CBSCredPres_pCredPres DOUBLE, CBSCredPres_vCredPres CURRENCY, TribRegular_CSTRe TEXT(3), TribRegular_cClassTribReg TEXT(6), TribRegular_pAliqEfetRegIBSUF DOUBLE, TribRegular_vTribRegIBSUF CURRENCY, TribRegular_pAliqEfetRegIBSMun DOUBLE, TribRegular_vTribRegIBSMun CURRENCY, TribRegular_pAliqEfetRegCBS DOUBLE, TribRegular_vTribRegCBS CURRENCY);
CREATE TABLE sittributaria (natureza TEXT(60), estado TEXT(2), pessoa TEXT(1), regime TEXT(1), operacaopropria YESNO, sittributaria TEXT(4), sittributarianfe TEXT(4), cfop TEXT(5), cfopentrada TEXT(5), cfopisento TEXT(5), codigoNFE LONG, permiteicms YESNO, compoetotal TEXT(1), pis TEXT(1), cofins TEXT(1), tipopis TEXT(2), tipocofins TEXT(2), sitTribIpi TEXT(4), codEnqIpi TEXT(5), classeEnqIpi TEXT(5), mensagem1 MEMO, mensagem2 MEMO, opcao1 TEXT(50), opcao2 TEXT(50), DispositivoLegal TEXT(255), CBenef TEXT(10), IBS_CST TEXT(3), IBS_cClassTrib TEXT(6));
CREATE TABLE DistribuiçãoDFE (NSU TEXT(20), Data DATETIME, Evento TEXT(60), Seq TEXT(5), Tipo TEXT(20), Situação TEXT(20), Motivo TEXT(255), valor CURRENCY, Orgão TEXT(5), CNPJ TEXT(20), nome TEXT(60), DataResposta DATETIME, Chave TEXT(44), Arquivo TEXT(255), DigVal TEXT(60), Protocolo TEXT(20), XML MEMO, Manifestação TEXT(60), DataManifestação DATETIME, cStat TEXT(5), Número TEXT(10), Emissão DATETIME);
CREATE TABLE parpagamento (numerotitulo TEXT(20), idfornecedor LONG, tipo LONG, fornecedor TEXT(60), emissao DATETIME, vencimento DATETIME, valor CURRENCY,
  ccusto TEXT(10), filial TEXT(30), tipodespesa TEXT(10), pagamento DATETIME, obs TEXT(255));
