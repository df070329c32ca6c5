-- The school's tables that the school-management program (the host) keeps and the module reads,
-- with a few demo rows. Stand-in for the school's database.
CREATE TABLE IF NOT EXISTS T_CODIGOS_POSTAIS (
    ID integer PRIMARY KEY,
    Codigo varchar(4),
    CP3 varchar(3),
    Localidade varchar(100)
);
CREATE TABLE IF NOT EXISTS I_IdentAluno (
    PK_IdentAluno integer PRIMARY KEY,
    NOME varchar(200),
    NFiscal varchar(20),
    NumeroProcesso integer,
    EMAIL varchar(200),
    RESIDENCIA varchar(200),
    ID_Codigo_Postal integer,
    IBAN varchar(34),
    SWIFT_BIC varchar(11),
    Observ varchar(500),
    OutroDocIdent varchar(50),
    SEXO varchar(1),
    N_BENEF varchar(20),
    NASCIMENTO date,
    PAI varchar(200),
    MAE varchar(200),
    AnoEscolar varchar(20),
    AnoEscolarDescricao varchar(50),
    Turma varchar(20)
);
CREATE TABLE IF NOT EXISTS D_Escola (
    NomeEscola varchar(200),
    NIF varchar(20)
);
CREATE TABLE IF NOT EXISTS D_NomeAnoEscolar (
    Designacao varchar(50),
    FK_NivelEnsino integer,
    NomeAbreviadoParaTurma varchar(20),
    NomeExtensoParaTurma varchar(100)
);
CREATE TABLE IF NOT EXISTS u_parentesco (
    pk_parentesco integer PRIMARY KEY,
    descricao varchar(50)
);
CREATE TABLE IF NOT EXISTS I_FamiliaAluno (
    fk_aluno integer,
    fk_alunoRelacionado integer,
    fk_parentesco integer,
    DeletedOn timestamp
);

INSERT INTO T_CODIGOS_POSTAIS VALUES (1, '1000', '123', 'Lisboa'), (2, '4000', '322', 'Porto')
ON CONFLICT DO NOTHING;
INSERT INTO I_IdentAluno (PK_IdentAluno, NOME, NFiscal, NumeroProcesso, EMAIL, RESIDENCIA, ID_Codigo_Postal, IBAN, SWIFT_BIC, SEXO, NASCIMENTO, PAI, MAE, AnoEscolar, AnoEscolarDescricao, Turma) VALUES
 (1, 'Ana Sofia Martins', '245831720', 101, 'ana.martins@example.org', 'Rua das Flores 10', 1, 'PT50000201231234567890154', 'CGDIPTPL', 'F', '2015-03-02', 'Rui Martins', 'Sofia Martins', '5', '5.º ano', 'A'),
 (2, 'Bruno Miguel Costa', '213456788', 102, 'bruno.costa@example.org', 'Av. da Boavista 200', 2, '', '', 'M', '2014-07-19', 'Miguel Costa', 'Rita Costa', '6', '6.º ano', 'B'),
 (3, 'Carla Martins', '232115478', 103, 'carla.martins@example.org', 'Rua das Flores 10', 1, '', '', 'F', '2017-11-05', 'Rui Martins', 'Sofia Martins', '3', '3.º ano', 'A')
ON CONFLICT DO NOTHING;
INSERT INTO D_Escola (NomeEscola, NIF) SELECT 'Escola de Demonstração', '500000000' WHERE NOT EXISTS (SELECT 1 FROM D_Escola);
INSERT INTO D_NomeAnoEscolar SELECT * FROM (VALUES ('Terceiro ano', 2, '3.º ano', 'Terceiro ano'), ('Quinto ano', 3, '5.º ano', 'Quinto ano'), ('Sexto ano', 3, '6.º ano', 'Sexto ano')) v
WHERE NOT EXISTS (SELECT 1 FROM D_NomeAnoEscolar);
INSERT INTO u_parentesco VALUES (1, 'Irmão'), (2, 'Irmã'), (3, 'Pai'), (4, 'Mãe') ON CONFLICT DO NOTHING;
INSERT INTO I_FamiliaAluno SELECT * FROM (VALUES (1, 3, 2, NULL::timestamp), (3, 1, 1, NULL::timestamp)) v
WHERE NOT EXISTS (SELECT 1 FROM I_FamiliaAluno);

-- The school's access record (id 1), as the menus create it on opening (CheckMail), so the configuration menu finds it
INSERT INTO acessoservico (id, dados) VALUES (1, '{"Id":1,"Nif":"","Secret":"","SecretAlt":"","WsUrl":"","UrlFaturar":"","UrlImprimir":"","Username":"","Password":"","UsaProdutosExternos":false,"UsaFaturacaoPublica":false,"EndPoint_Alunos":"","TipoDocs":[{"CodTipoDoc":"FA","Descr":"Fatura","Tipo":"FA","TipoDocumento":"1","Modulo":"Vendas","TipoIdent":"Facturas","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"FS","Descr":"Fatura Simplificada","Tipo":"FS","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"FaturaSimplificada","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"FR","Descr":"Fatura-Recibo","Tipo":"FR","TipoDocumento":"2","Modulo":"Vendas","TipoIdent":"DocumentoVenda","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"ND","Descr":"Nota de Débito","Tipo":"ND","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"Debito","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"NC","Descr":"Nota de Crédito","Tipo":"NC","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"NotaCredito","Natureza":"C","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"FAD","Descr":"Fatura de Adiantamento","Tipo":"FAD","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"Adiantamentos","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"PF","Descr":"Pró-Forma","Tipo":"PF","TipoDocumento":"PF","Modulo":"Escola","TipoIdent":"PRO","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"REC","Descr":"Recibo","Tipo":"REC","TipoDocumento":"REC","Modulo":"Recibo","TipoIdent":"REC","Natureza":"C","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"RA","Descr":"Recibo de Adiantamento","Tipo":"RA","TipoDocumento":"RA","Modulo":"Recibo","TipoIdent":"RecAd","Natureza":"C","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"ES","Descr":"Estorno de Recibo","Tipo":"ES","TipoDocumento":"ES","Modulo":"Recibo","TipoIdent":"Anular","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""},{"CodTipoDoc":"NL","Descr":"Nota de Lançamento","Tipo":"NL","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"Documentos_de_terceiros","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""}],"TipoDocsCC":[{"Documento":"NL","Descricao":"Nota de Lançamento","TipoDocumento":"NL","Natureza":"D","Clientes":true,"OutrosDevedores":false},{"Documento":"ND","Descricao":"Nota de Débito","TipoDocumento":"ND","Natureza":"D","Clientes":true,"OutrosDevedores":false},{"Documento":"NC","Descricao":"Nota de Crédito","TipoDocumento":"NC","Natureza":"C","Clientes":true,"OutrosDevedores":false}],"TipoConfEmail":[],"TipoDocPorDefeito":"","OcultarTipoFAC_RGC":false,"UsaDocsAdiantamentos":false,"EmailEscola":"secretaria@escola-demo.example.org","EmailCopia":"","EmailLogin":"","EmailPass":"","EmailPorta":"","EmailSMTP":"","EmailSSL":false,"EnviaEmailRespDoc":false,"AssuntoAvisosFat":"","MsgAvisosFat":"","OutrasNotasAvisosFat":"","AssuntoContaCorrente":"","MsgEmailCC":"","AssuntoDocsPend":"","MsgEmaiDocsPend":"","AssuntoDocsRecib":"","MsgEmaiDocsRecib":"","AssuntoDocsVenda":"","MsgEmaiDocsVenda":"","MostraNumProcDocs":false,"MostrarAnoTurmaDocs":false,"NaoIncluirObsRespNoDoc":false,"ExigirContaBancariaNoDoc":false,"UsarProcessoCodCliente":false,"GeraCobrancaDD":false,"IBANdedicado":"","UtilizaIBANdedicado":false,"UsaReferenciasPreInsc":false,"TipoDocPreInsc":"","SeriePreInsc":"","ModoPagPreInsc":"","IdProdPreInsc":0,"MBWayAtivo":false,"MBwayKey":"","IZIativo":false,"IZIappId":"","IZIappSecret":"","IZIentidade":"","IZIsubEntidade":"","ATserieUser":"","ATseriePass":"","SIGE3Url":"","SincRefeiMarcadasSIGE":false,"AgrupamentoRefeicoesSIGE":"TipoRefeicao","DescAplicAnosLetivos":""}') ON CONFLICT DO NOTHING;

-- Payment note (a document paid by Multibanco reference), after the school's document types
UPDATE acessoservico SET dados = replace(dados, '],"TipoDocsCC"', ',{"CodTipoDoc":"NP","Descr":"Nota de Pagamento","Tipo":"NP","TipoDocumento":"0","Modulo":"Vendas","TipoIdent":"NotaPagamento","Natureza":"D","Ativo":true,"SeriePorDefeito":"","TipoDocRec":false,"EscondeDadosEmpresaMapa":false,"MostraDebitoMapa":false,"MsgParaMapas":""}],"TipoDocsCC"')
WHERE id = 1 AND dados NOT LIKE '%"CodTipoDoc":"NP"%';
-- The debit note's identity is NotaDebito (Debito is that of payment documents)
UPDATE acessoservico SET dados = replace(dados, '"TipoIdent":"Debito"', '"TipoIdent":"NotaDebito"') WHERE id = 1;

-- Items of the demo school (monthly fee and meal, VAT exempt)
INSERT INTO artigos (referencia, dados) SELECT v.r, v.d FROM (VALUES
 ('MENSALIDADE', '{"Referencia":"MENSALIDADE","Descricao":"Mensalidade","Preco":250,"Iva":0,"CodIva":"ISE","IvaTexto":"0","TaxaIva":0,"Unidade":"UN","IvaIncluido":true,"MotivoIsencao":"M07","TipoDesc":1}'),
 ('ALMOCO', '{"Referencia":"ALMOCO","Descricao":"Almoço","Preco":3.5,"Iva":0,"CodIva":"ISE","IvaTexto":"0","TaxaIva":0,"Unidade":"UN","IvaIncluido":true,"MotivoIsencao":"M07","TipoDesc":1}')) v(r, d)
WHERE NOT EXISTS (SELECT 1 FROM artigos WHERE referencia = v.r);

-- Agendas of the demo school year (2026), one per student
INSERT INTO agendas (id, idaluno, anoletivo, nif, dados) SELECT v.id, v.id, 2026, v.nif,
 '{"ID":' || v.id || ',"AnoLetivo":2026,"IdAluno":' || v.id || ',"NIF":"' || v.nif || '","NumProcesso":"","IdDesconto":0,"Periodicidade":0}'
FROM (VALUES (1, '245831720'), (2, '213456788'), (3, '232115478')) v(id, nif)
WHERE NOT EXISTS (SELECT 1 FROM agendas a WHERE a.idaluno = v.id AND a.anoletivo = 2026);
SELECT setval(pg_get_serial_sequence('agendas', 'id'), (SELECT MAX(id) FROM agendas));

-- Reference payment services the school has contracted (still inactive, not configured)
INSERT INTO configmultibanco (classname, ativo, dados) SELECT v.c, false, v.d FROM (VALUES
 ('IFTHENPAYConfigNew', '{"Servicename":"IfThenPay","Classname":"IFTHENPAYConfigNew","JsonModel":"","Ativo":false}'),
 ('EupagoConfig', '{"Servicename":"Eupago","Classname":"EupagoConfig","JsonModel":"","Ativo":false}'),
 ('IZIpayConfig', '{"Servicename":"IZIpay","Classname":"IZIpayConfig","JsonModel":"","Ativo":false}')) v(c, d)
WHERE NOT EXISTS (SELECT 1 FROM configmultibanco WHERE classname = v.c);

-- Meal service (SIGE) of the demo school, answered by its stand-in (stubs/ExternalServices/Sige) at sige://localhost/:
-- meal types, and the meals booked and consumed per student (process number) and day. In the school year's weekdays
-- every student has lunch (Bruno misses it on Fridays, booked but not consumed) and Carla has a snack on Wednesdays.
CREATE TABLE IF NOT EXISTS sige_agrupamentos (
    agrupamento varchar(20),
    id integer,
    descricao varchar(100),
    PRIMARY KEY (agrupamento, id)
);
CREATE TABLE IF NOT EXISTS sige_refeicoes (
    processo varchar(20),
    data date,
    id_tipo_refeicao integer,
    marcada boolean NOT NULL DEFAULT true,
    consumida boolean NOT NULL DEFAULT true,
    com_multa boolean NOT NULL DEFAULT false,
    PRIMARY KEY (processo, data, id_tipo_refeicao)
);
INSERT INTO sige_agrupamentos VALUES ('TipoRefeicao', 1, 'Almoço'), ('TipoRefeicao', 2, 'Lanche') ON CONFLICT DO NOTHING;
INSERT INTO sige_refeicoes (processo, data, id_tipo_refeicao, consumida)
SELECT a.processo, d::date, a.tipo, NOT (a.processo = '102' AND extract(isodow FROM d) = 5)
FROM generate_series(date '2026-09-14', date '2027-06-30', interval '1 day') d,
     (VALUES ('101', 1, 0), ('102', 1, 0), ('103', 1, 0), ('103', 2, 3)) a(processo, tipo, dia)
WHERE extract(isodow FROM d) <= 5 AND (a.dia = 0 OR extract(isodow FROM d) = a.dia)
ON CONFLICT DO NOTHING;
UPDATE acessoservico SET dados = replace(dados, '"SIGE3Url":""', '"SIGE3Url":"sige://localhost/"') WHERE id = 1;
