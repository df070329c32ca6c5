-- Schema of the invoicing database (PostgreSQL)

-- ===== 10-externo =====
-- Tables of the external (certified) invoicing program, replaced by stubs/ExternalServices.
-- Clients, products, series and numbering, documents and lines, settlements (receipts), payment methods,
-- bank accounts, CAE, countries, Multibanco references and settings of the external program.

CREATE TABLE IF NOT EXISTS ws_clientes (
    cod_entidade      varchar(30) PRIMARY KEY,
    nif               varchar(20) NOT NULL DEFAULT '',
    nome              varchar(200) NOT NULL DEFAULT '',
    morada            varchar(300) NOT NULL DEFAULT '',
    cod_postal        varchar(20) NOT NULL DEFAULT '',
    localidade        varchar(100) NOT NULL DEFAULT '',
    pais              varchar(5) NOT NULL DEFAULT 'PT',
    moeda             varchar(5) NOT NULL DEFAULT 'EUR',
    telefone          varchar(40) NOT NULL DEFAULT '',
    email             varchar(300) NOT NULL DEFAULT '',
    nif_faturacao     varchar(20) NOT NULL DEFAULT '',
    num_processo      integer NOT NULL DEFAULT 0,
    id_aluno          integer NOT NULL DEFAULT 0,
    aluno             boolean NOT NULL DEFAULT false,
    parentesco        varchar(60) NOT NULL DEFAULT '',
    sub_zona          varchar(60) NOT NULL DEFAULT '',
    consumidor_final  boolean NOT NULL DEFAULT false,
    nif_escola        varchar(20) NOT NULL DEFAULT '',
    removido          boolean NOT NULL DEFAULT false,
    criado_em         timestamp NOT NULL DEFAULT now()
);
CREATE INDEX IF NOT EXISTS ix_ws_clientes_nif ON ws_clientes (nif);

CREATE TABLE IF NOT EXISTS ws_familias (
    familia     varchar(30) PRIMARY KEY,
    descricao   varchar(200) NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS ws_artigos (
    artigo            varchar(50) PRIMARY KEY,
    descricao         varchar(300) NOT NULL DEFAULT '',
    familia           varchar(30) NOT NULL DEFAULT '',
    cod_iva           varchar(10) NOT NULL DEFAULT 'NOR',
    taxa_iva          numeric(6,2) NOT NULL DEFAULT 23,
    preco             numeric(14,4) NOT NULL DEFAULT 0,
    unidade           varchar(10) NOT NULL DEFAULT 'UN',
    motivo_isencao    varchar(10) NOT NULL DEFAULT '',
    tipo              varchar(5) NOT NULL DEFAULT 'S',
    removido          boolean NOT NULL DEFAULT false
);

-- Numbering: last number issued per document type and series
CREATE TABLE IF NOT EXISTS ws_series (
    tipo_doc        varchar(10) NOT NULL,
    serie           varchar(20) NOT NULL,
    descricao       varchar(200) NOT NULL DEFAULT '',
    ultimo_numero   integer NOT NULL DEFAULT 0,
    data_ultimo     date,
    codigo_at       varchar(40) NOT NULL DEFAULT '',
    estado_com      integer NOT NULL DEFAULT 0,
    resposta_at     varchar(500) NOT NULL DEFAULT '',
    inativa         boolean NOT NULL DEFAULT false,
    data_inicial    date NOT NULL DEFAULT date '2000-01-01',
    data_final      date NOT NULL DEFAULT date '2099-12-31',
    PRIMARY KEY (tipo_doc, serie)
);

-- Document types of the external program and their nature in the current account (D = debit, C = credit)
CREATE TABLE IF NOT EXISTS ws_tipos_doc (
    tipo_doc        varchar(10) PRIMARY KEY,
    descricao       varchar(200) NOT NULL DEFAULT '',
    natureza        char(1) NOT NULL DEFAULT 'D',
    liquidacao      boolean NOT NULL DEFAULT false,
    conta_corrente  boolean NOT NULL DEFAULT true,
    clientes        boolean NOT NULL DEFAULT true,
    outros_devedores boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ws_documentos (
    id_doc            varchar(40) PRIMARY KEY,
    tipo_doc          varchar(10) NOT NULL,
    serie             varchar(20) NOT NULL,
    numero            integer NOT NULL,
    data_doc          date NOT NULL,
    data_vencimento   date,
    data_gravacao     timestamp NOT NULL DEFAULT now(),
    data_atualizacao  timestamp NOT NULL DEFAULT now(),
    cod_entidade      varchar(30) NOT NULL DEFAULT '',
    nif               varchar(20) NOT NULL DEFAULT '',
    nome_cliente      varchar(200) NOT NULL DEFAULT '',
    morada            varchar(300) NOT NULL DEFAULT '',
    cod_postal        varchar(20) NOT NULL DEFAULT '',
    localidade        varchar(100) NOT NULL DEFAULT '',
    nif_faturacao     varchar(20) NOT NULL DEFAULT '',
    email             varchar(300) NOT NULL DEFAULT '',
    modo_pag          varchar(20) NOT NULL DEFAULT '',
    cond_pag          varchar(20) NOT NULL DEFAULT '',
    cae               varchar(20) NOT NULL DEFAULT '',
    conta_banc        varchar(60) NOT NULL DEFAULT '',
    id_banco          varchar(60) NOT NULL DEFAULT '',
    num_cheque        varchar(60) NOT NULL DEFAULT '',
    banco_cheque      varchar(100) NOT NULL DEFAULT '',
    obs               text NOT NULL DEFAULT '',
    total_mercadoria  numeric(14,2) NOT NULL DEFAULT 0,
    total_desconto    numeric(14,2) NOT NULL DEFAULT 0,
    total_iva         numeric(14,2) NOT NULL DEFAULT 0,
    total_documento   numeric(14,2) NOT NULL DEFAULT 0,
    valor_pendente    numeric(14,2) NOT NULL DEFAULT 0,
    natureza          char(1) NOT NULL DEFAULT 'D',
    anulado           boolean NOT NULL DEFAULT false,
    data_anulacao     timestamp,
    incobravel        boolean NOT NULL DEFAULT false,
    estornado         boolean NOT NULL DEFAULT false,
    id_doc_estorno    varchar(40) NOT NULL DEFAULT '',
    nota_pagamento    boolean NOT NULL DEFAULT false,
    ref_id_agenda     integer NOT NULL DEFAULT 0,
    ref_id_responsavel integer NOT NULL DEFAULT 0,
    doc_guid          varchar(60) NOT NULL DEFAULT '',
    cdu_ano           varchar(20) NOT NULL DEFAULT '',
    cdu_turma         varchar(40) NOT NULL DEFAULT '',
    referencia_mb     varchar(40) NOT NULL DEFAULT '',
    exportado_saft    boolean NOT NULL DEFAULT false,
    utilizador        varchar(100) NOT NULL DEFAULT '',
    hash              varchar(200) NOT NULL DEFAULT '',
    UNIQUE (tipo_doc, serie, numero)
);
CREATE INDEX IF NOT EXISTS ix_ws_documentos_ent ON ws_documentos (cod_entidade);
CREATE INDEX IF NOT EXISTS ix_ws_documentos_nif ON ws_documentos (nif);
CREATE INDEX IF NOT EXISTS ix_ws_documentos_data ON ws_documentos (data_doc);

CREATE TABLE IF NOT EXISTS ws_linhas_documento (
    id_linha          serial PRIMARY KEY,
    id_doc            varchar(40) NOT NULL REFERENCES ws_documentos(id_doc),
    num_linha         integer NOT NULL,
    artigo            varchar(50) NOT NULL DEFAULT '',
    descricao         varchar(500) NOT NULL DEFAULT '',
    quantidade        numeric(14,4) NOT NULL DEFAULT 1,
    preco_unitario    numeric(14,4) NOT NULL DEFAULT 0,
    desconto          numeric(8,4) NOT NULL DEFAULT 0,
    cod_iva           varchar(10) NOT NULL DEFAULT '',
    taxa_iva          numeric(6,2) NOT NULL DEFAULT 0,
    total_liquido     numeric(14,2) NOT NULL DEFAULT 0,
    valor_desconto    numeric(14,2) NOT NULL DEFAULT 0,
    valor_iva         numeric(14,2) NOT NULL DEFAULT 0,
    total_linha       numeric(14,2) NOT NULL DEFAULT 0,
    linha_comentario  boolean NOT NULL DEFAULT false,
    id_doc_origem     varchar(40) NOT NULL DEFAULT '',
    id_linha_origem   integer NOT NULL DEFAULT 0,
    ref_linha_agenda  integer NOT NULL DEFAULT 0
);
CREATE INDEX IF NOT EXISTS ix_ws_linhas_doc ON ws_linhas_documento (id_doc);

-- Settlements: each line of a receipt (or credit note) that reduces a document's pending amount
CREATE TABLE IF NOT EXISTS ws_liquidacoes (
    id_linha          serial PRIMARY KEY,
    id_recibo         varchar(40) NOT NULL REFERENCES ws_documentos(id_doc),
    id_doc            varchar(40) NOT NULL REFERENCES ws_documentos(id_doc),
    valor_recebido    numeric(14,2) NOT NULL DEFAULT 0,
    valor_pendente    numeric(14,2) NOT NULL DEFAULT 0,
    anulada           boolean NOT NULL DEFAULT false
);
CREATE INDEX IF NOT EXISTS ix_ws_liq_doc ON ws_liquidacoes (id_doc);
CREATE INDEX IF NOT EXISTS ix_ws_liq_rec ON ws_liquidacoes (id_recibo);

CREATE TABLE IF NOT EXISTS ws_observacoes (
    id_doc      varchar(40) PRIMARY KEY,
    observacao  text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS ws_modos_pagamento (
    cod_mov     varchar(20) PRIMARY KEY,
    descricao   varchar(200) NOT NULL DEFAULT '',
    tipo        integer NOT NULL DEFAULT 0,
    conta_banc  varchar(60) NOT NULL DEFAULT '',
    inativo     boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ws_contas_bancarias (
    id_banco    varchar(60) NOT NULL,
    conta       varchar(60) NOT NULL,
    descricao   varchar(200) NOT NULL DEFAULT '',
    iban        varchar(60) NOT NULL DEFAULT '',
    PRIMARY KEY (id_banco, conta)
);

CREATE TABLE IF NOT EXISTS ws_cae (
    codigo  varchar(20) PRIMARY KEY,
    nome    varchar(300) NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS ws_paises (
    codigo  varchar(5) PRIMARY KEY,
    nome    varchar(100) NOT NULL DEFAULT ''
);

-- General settings of the external program (company, decimal places, AT credentials, ...)
CREATE TABLE IF NOT EXISTS ws_config (
    chave   varchar(100) PRIMARY KEY,
    valor   text NOT NULL DEFAULT ''
);

CREATE TABLE IF NOT EXISTS ws_campos_utilizador (
    tabela      varchar(60) NOT NULL,
    campo       varchar(60) NOT NULL,
    descricao   varchar(200) NOT NULL DEFAULT '',
    tipo        varchar(30) NOT NULL DEFAULT '',
    tamanho     varchar(10) NOT NULL DEFAULT '',
    PRIMARY KEY (tabela, campo)
);

-- Multibanco references generated and payments received from the payment entities
CREATE TABLE IF NOT EXISTS ws_referencias_mb (
    id              serial PRIMARY KEY,
    id_doc          varchar(40) NOT NULL DEFAULT '',
    entidade        varchar(10) NOT NULL DEFAULT '',
    referencia      varchar(20) NOT NULL DEFAULT '',
    valor           numeric(14,2) NOT NULL DEFAULT 0,
    data_limite     date,
    gateway         varchar(20) NOT NULL DEFAULT 'IFTHENPAY',
    cancelada       boolean NOT NULL DEFAULT false,
    paga            boolean NOT NULL DEFAULT false,
    notificada      boolean NOT NULL DEFAULT false,
    data_pagamento  timestamp,
    valor_pago      numeric(14,2) NOT NULL DEFAULT 0,
    utilizador      varchar(100) NOT NULL DEFAULT '',
    criado_em       timestamp NOT NULL DEFAULT now()
);
ALTER TABLE ws_referencias_mb ADD COLUMN IF NOT EXISTS notificada boolean NOT NULL DEFAULT false;
CREATE INDEX IF NOT EXISTS ix_ws_refmb_doc ON ws_referencias_mb (id_doc);
CREATE INDEX IF NOT EXISTS ix_ws_refmb_ref ON ws_referencias_mb (referencia);
-- Multibanco payments as the bank's side reports them (one row per payment made at an ATM or home banking)
CREATE TABLE IF NOT EXISTS ws_pagamentos_mb (
    id              serial PRIMARY KEY,
    referencia      varchar(20) NOT NULL,
    valor           numeric(14,2) NOT NULL,
    data_pagamento  timestamp NOT NULL DEFAULT now()
);

-- Sales documents being processed ("to process" mark)
CREATE TABLE IF NOT EXISTS ws_processamento (
    nif_escola  varchar(20) PRIMARY KEY,
    inicio      timestamp NOT NULL DEFAULT now(),
    utilizador  varchar(100) NOT NULL DEFAULT ''
);

-- Initial data of the external program
INSERT INTO ws_tipos_doc (tipo_doc, descricao, natureza, liquidacao, conta_corrente) VALUES
 ('FA', 'Fatura', 'D', false, true),
 ('FT', 'Fatura', 'D', false, true),
 ('FS', 'Fatura Simplificada', 'D', false, true),
 ('FR', 'Fatura-Recibo', 'D', false, false),
 ('ND', 'Nota de Débito', 'D', false, true),
 ('NC', 'Nota de Crédito', 'C', false, true),
 ('RE', 'Recibo', 'C', true, true),
 ('REC', 'Recibo', 'C', true, true),
 ('RA', 'Recibo de Adiantamento', 'C', true, true),
 ('FAD', 'Fatura de Adiantamento', 'D', false, true),
 ('NL', 'Nota de Lançamento', 'D', false, true),
 ('ES', 'Estorno de Recibo', 'D', false, true),
 ('MT', 'Movimento de Tesouraria', 'C', false, false),
 ('PF', 'Pró-Forma', 'D', false, false),
 ('REQ', 'Requisição interna', 'D', false, false)
ON CONFLICT (tipo_doc) DO NOTHING;

INSERT INTO ws_series (tipo_doc, serie, descricao) VALUES
 ('FA', 'A', 'Série A de faturas'),
 ('FR', 'A', 'Série A de faturas-recibo'),
 ('NC', 'A', 'Série A de notas de crédito'),
 ('ND', 'A', 'Série A de notas de débito'),
 ('RE', 'A', 'Série A de recibos'),
 ('RA', 'A', 'Série A de recibos de adiantamento'),
 ('NL', 'A', 'Série A de notas de lançamento'),
 ('NP', 'A', 'Série A de notas de pagamento'),
 ('ES', 'A', 'Série A de estornos'),
 ('REQ', 'A', 'Série A de requisições internas')
ON CONFLICT (tipo_doc, serie) DO NOTHING;

-- Receipt series of the demo school (type REC of the access data), already reported to the AT
INSERT INTO ws_series (tipo_doc, serie, descricao, codigo_at, estado_com, resposta_at) VALUES
 ('REC', 'A', 'Série A de recibos', 'JJKPRWBD', 1, 'Série comunicada com sucesso')
ON CONFLICT (tipo_doc, serie) DO NOTHING;

INSERT INTO ws_modos_pagamento (cod_mov, descricao, tipo) VALUES
 ('NUM', 'Numerário', 0),
 ('CHQ', 'Cheque', 1),
 ('TRF', 'Transferência bancária', 2),
 ('MB', 'Multibanco', 3),
 ('DD', 'Débito direto', 4),
 ('MBWAY', 'MB Way', 5)
ON CONFLICT (cod_mov) DO NOTHING;

INSERT INTO ws_contas_bancarias (id_banco, conta, descricao, iban) VALUES
 ('CGD', '0001', 'Caixa Geral de Depósitos', 'PT50003500000000000000000')
ON CONFLICT DO NOTHING;

INSERT INTO ws_cae (codigo, nome) VALUES
 ('85100', 'Educação pré-escolar'),
 ('85201', 'Ensino básico (1.º ciclo)'),
 ('85202', 'Ensino básico (2.º ciclo)'),
 ('85310', 'Ensino básico (3.º ciclo) e secundário geral')
ON CONFLICT (codigo) DO NOTHING;

INSERT INTO ws_paises (codigo, nome) VALUES
 ('PT', 'Portugal'), ('ES', 'Espanha'), ('FR', 'França'), ('GB', 'Reino Unido'), ('DE', 'Alemanha'),
 ('AO', 'Angola'), ('MZ', 'Moçambique'), ('BR', 'Brasil'), ('CV', 'Cabo Verde'), ('CH', 'Suíça')
ON CONFLICT (codigo) DO NOTHING;

INSERT INTO ws_familias (familia, descricao) VALUES
 ('PROP', 'Propinas'), ('REF', 'Refeições'), ('AEX', 'Atividades extracurriculares'), ('DIV', 'Diversos')
ON CONFLICT (familia) DO NOTHING;

-- Products of the external invoicing program (demo: to pick in "Sincronizar produtos")
INSERT INTO ws_artigos (artigo, descricao, familia, cod_iva, taxa_iva, preco) VALUES
 ('EXT-TRANSP', 'Transporte escolar', 'DIV', 'ISE', 0, 25),
 ('EXT-NATACAO', 'Natação', 'AEX', 'NOR', 23, 20)
ON CONFLICT (artigo) DO NOTHING;

INSERT INTO ws_config (chave, valor) VALUES
 ('NomeEmpresa', 'Escola de Demonstração'),
 ('NifEmpresa', '500000000'),
 ('MoradaEmpresa', 'Rua da Escola, 1'),
 ('CodPostalEmpresa', '1000-001'),
 ('LocalidadeEmpresa', 'Lisboa'),
 ('TelefoneEmpresa', '210000000'),
 ('FaxEmpresa', ''),
 ('CapitalSocialEmpresa', '5000'),
 ('ConservatoriaEmpresa', 'Lisboa'),
 ('MatriculaEmpresa', '500000000'),
 ('Moeda', 'EUR'),
 ('CasasDecimaisArredondamento', '2')
ON CONFLICT (chave) DO NOTHING;

-- ===== 20-dados =====
-- Tables of the data services (Faturacao.API.V1/V2 and Faturacao.DBASE.Services).
-- Each record keeps the columns used in searches and the whole object as JSON (column dados).

-- The school's access data (record 1): document types, default series, e-mail, outside services
CREATE TABLE IF NOT EXISTS acessoservico (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- The school's products
CREATE TABLE IF NOT EXISTS artigos (
    id          serial PRIMARY KEY,
    referencia  varchar(60) NOT NULL DEFAULT '',
    anulado     boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_artigos_referencia ON artigos (UPPER(referencia));

-- Local copy of the external invoicing program's products
CREATE TABLE IF NOT EXISTS artigosexternos (
    id      serial PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Product families
CREATE TABLE IF NOT EXISTS familias (
    familia     varchar(30) PRIMARY KEY,
    descricao   varchar(200) NOT NULL DEFAULT ''
);

-- Payment plans and their lines
CREATE TABLE IF NOT EXISTS planospagamento (
    id          serial PRIMARY KEY,
    anoletivo   integer NOT NULL DEFAULT 0,
    nome        varchar(200) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS linhasplano (
    id              serial PRIMARY KEY,
    idplano         integer NOT NULL,
    idproduto       integer NOT NULL DEFAULT 0,
    datafaturacao   date,
    dados           text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_linhasplano_plano ON linhasplano (idplano);
CREATE INDEX IF NOT EXISTS ix_linhasplano_produto ON linhasplano (idproduto);

-- Students' financial guardians
CREATE TABLE IF NOT EXISTS responsaveis (
    id          serial PRIMARY KEY,
    idaluno     integer NOT NULL DEFAULT 0,
    nif         varchar(30) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_responsaveis_aluno ON responsaveis (idaluno);

-- Payment agendas (one per student and school year) and their lines
CREATE TABLE IF NOT EXISTS agendas (
    id          serial PRIMARY KEY,
    idaluno     integer NOT NULL DEFAULT 0,
    anoletivo   integer NOT NULL DEFAULT 0,
    nif         varchar(30) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_agendas_aluno ON agendas (idaluno, anoletivo);
CREATE TABLE IF NOT EXISTS linhasagenda (
    id              serial PRIMARY KEY,
    idagenda        integer NOT NULL,
    idplano         integer NOT NULL DEFAULT 0,
    idproduto       varchar(30) NOT NULL DEFAULT '',
    idresponsavel   integer NOT NULL DEFAULT 0,
    iddoc           varchar(40) NOT NULL DEFAULT '',
    iddocnc         varchar(40) NOT NULL DEFAULT '',
    iddocnd         varchar(40) NOT NULL DEFAULT '',
    linhaguid       varchar(60) NOT NULL DEFAULT '',
    datafaturacao   date,
    planoremovido   boolean NOT NULL DEFAULT false,
    dados           text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_linhasagenda_agenda ON linhasagenda (idagenda);
CREATE INDEX IF NOT EXISTS ix_linhasagenda_doc ON linhasagenda (iddoc);

-- Products taken off the agendas
CREATE TABLE IF NOT EXISTS produtosagendaremovidos (
    id          serial PRIMARY KEY,
    idagenda    integer NOT NULL DEFAULT 0,
    idproduto   varchar(30) NOT NULL DEFAULT '',
    referencia  varchar(60) NOT NULL DEFAULT '',
    descricao   varchar(300) NOT NULL DEFAULT '',
    valor       numeric(14,2) NOT NULL DEFAULT 0,
    criado_em   timestamp NOT NULL DEFAULT now(),
    dados       text NOT NULL DEFAULT ''
);

-- SEPA creditor and IfThenPay configuration (one record each)
CREATE TABLE IF NOT EXISTS dadoscredor (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);
-- SEPA creditor of the demo school (financial data of the Diversos menu)
INSERT INTO dadoscredor (id, dados) VALUES
 (1, '{"NomeCredor":"Escola de Demonstração","NumSEPA":"PT99ZZZ000111","IBAN":"PT50000201231234567890154","BIC":"CGDIPTPL"}')
ON CONFLICT (id) DO NOTHING;
CREATE TABLE IF NOT EXISTS ifthenpayconfig (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Direct-debit mandates
CREATE TABLE IF NOT EXISTS mandatos (
    id      serial PRIMARY KEY,
    nif     varchar(30) NOT NULL DEFAULT '',
    ativo   boolean NOT NULL DEFAULT false,
    dados   text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_mandatos_nif ON mandatos (nif);

-- Bank collections (direct debits) and their lines
CREATE TABLE IF NOT EXISTS remessasbanco (
    id              serial PRIMARY KEY,
    datacobranca    date,
    idficheiro      integer NOT NULL DEFAULT 0,
    dados           text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS linhasremessa (
    id          serial PRIMARY KEY,
    idremessa   integer NOT NULL,
    iddocorig   varchar(40) NOT NULL DEFAULT '',
    nif         varchar(30) NOT NULL DEFAULT '',
    mandato     integer NOT NULL DEFAULT 0,
    rejeitada   boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_linhasremessa_doc ON linhasremessa (iddocorig);

-- Discount tables and multi-product standard entries
CREATE TABLE IF NOT EXISTS tipostaxasdesconto (
    id          serial PRIMARY KEY,
    anoletivo   integer NOT NULL DEFAULT 0,
    ativo       boolean NOT NULL DEFAULT true,
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS lanctipomultiproduto (
    id          serial PRIMARY KEY,
    anoletivo   integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS linhastipomultiproduto (
    id          serial PRIMARY KEY,
    idlanc      integer NOT NULL,
    idproduto   integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);

-- Product to invoice per school level and meal type/bracket (SIGE)
CREATE TABLE IF NOT EXISTS confprodutociclo (
    id          serial PRIMARY KEY,
    idproduto   integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);

-- Plans of the extra activities and plan repetitions
CREATE TABLE IF NOT EXISTS atividadesextraplano (
    anoletivo   integer NOT NULL,
    fkatividade integer NOT NULL,
    fkplano     integer NOT NULL DEFAULT 0,
    descricao   varchar(300) NOT NULL DEFAULT '',
    utilizador  varchar(200) NOT NULL DEFAULT '',
    PRIMARY KEY (anoletivo, fkatividade)
);
-- Extra activities of the demo year (no plan yet: to link in "Configurar Atividades")
INSERT INTO atividadesextraplano (anoletivo, fkatividade, fkplano, descricao) VALUES
 (2026, 12, 0, 'Natação'), (2026, 13, 0, 'Música')
ON CONFLICT (anoletivo, fkatividade) DO NOTHING;
CREATE TABLE IF NOT EXISTS planoatividadesrepeticoes (
    id          serial PRIMARY KEY,
    fkplano     integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);

-- Local record of the documents issued for the agendas
CREATE TABLE IF NOT EXISTS documentosvenda (
    id          serial PRIMARY KEY,
    iddoc       varchar(40) NOT NULL DEFAULT '',
    idagenda    integer NOT NULL DEFAULT 0,
    tipodoc     varchar(10) NOT NULL DEFAULT '',
    serie       varchar(20) NOT NULL DEFAULT '',
    numero      varchar(20) NOT NULL DEFAULT '',
    datadoc     date,
    anulado     boolean NOT NULL DEFAULT false,
    modopag     varchar(20) NOT NULL DEFAULT '',
    nif         varchar(30) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_documentosvenda_doc ON documentosvenda (iddoc);
CREATE INDEX IF NOT EXISTS ix_documentosvenda_agenda ON documentosvenda (idagenda);
CREATE TABLE IF NOT EXISTS documentosmulta (
    id          serial PRIMARY KEY,
    iddocorig   varchar(40) NOT NULL DEFAULT '',
    iddocmulta  varchar(40) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS documentosliquidacao (
    id          serial PRIMARY KEY,
    iddoc       varchar(40) NOT NULL DEFAULT '',
    idagenda    integer NOT NULL DEFAULT 0,
    datadoc     date,
    anulado     boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_documentosliquidacao_doc ON documentosliquidacao (iddoc);
CREATE TABLE IF NOT EXISTS linhasdocliquidacao (
    id              serial PRIMARY KEY,
    iddocliquidacao integer NOT NULL DEFAULT 0,
    idrecibo        varchar(40) NOT NULL DEFAULT '',
    iddocorig       varchar(40) NOT NULL DEFAULT '',
    dados           text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS documentospendentescc (
    id          serial PRIMARY KEY,
    iddoc       varchar(40) NOT NULL DEFAULT '',
    idagenda    integer NOT NULL DEFAULT 0,
    datadoc     date,
    anulado     boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS docsincobraveis (
    tipodoc     varchar(10) NOT NULL,
    serie       varchar(20) NOT NULL,
    numero      varchar(20) NOT NULL,
    utilizador  varchar(200) NOT NULL DEFAULT '',
    criado_em   timestamp NOT NULL DEFAULT now(),
    PRIMARY KEY (tipodoc, serie, numero)
);

-- Series settings (current account, sending by e-mail)
CREATE TABLE IF NOT EXISTS serieconfig (
    id          serial PRIMARY KEY,
    tipodoc     varchar(10) NOT NULL DEFAULT '',
    serie       varchar(20) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);

-- Students' institutional e-mails and clients' contacts
CREATE TABLE IF NOT EXISTS alunoemailinstitucional (
    id          serial PRIMARY KEY,
    idaluno     integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS clientecontacto (
    codentidade varchar(30) PRIMARY KEY,
    email       varchar(300) NOT NULL DEFAULT '',
    utilizador  varchar(200) NOT NULL DEFAULT ''
);

-- Reference payment services (one active) and the log of payments received
CREATE TABLE IF NOT EXISTS configmultibanco (
    id          serial PRIMARY KEY,
    classname   varchar(100) NOT NULL DEFAULT '',
    ativo       boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS logpagamentosmb (
    id          serial PRIMARY KEY,
    criadoem    timestamp NOT NULL DEFAULT now(),
    origem      varchar(100) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);

-- ===== 30-servicos =====
-- Tables of the back end's business services (Faturacao.Services, Faturacao.Logs):
-- logs, general settings, users and permissions, fines, subfamilies, VAT rates
-- and generated SEPA files.

-- General log of actions (one type per log: documents, cancellations, plans, e-mails, notices, meals, ...)
CREATE TABLE IF NOT EXISTS fac_logs (
    id              serial PRIMARY KEY,
    tipo            varchar(100) NOT NULL,
    from_menu       varchar(300) NOT NULL DEFAULT '',
    acao            varchar(500) NOT NULL DEFAULT '',
    detalhes        text NOT NULL DEFAULT '',
    id_utilizador   varchar(40) NOT NULL DEFAULT '',
    utilizador      varchar(200) NOT NULL DEFAULT '',
    id_referencia   varchar(100) NOT NULL DEFAULT '',
    dados           text NOT NULL DEFAULT '',
    criado_em       timestamp NOT NULL DEFAULT now()
);
CREATE INDEX IF NOT EXISTS ix_fac_logs_tipo ON fac_logs (tipo, criado_em);

-- Simple log per user (FacLogService)
CREATE TABLE IF NOT EXISTS fac_log_utilizador (
    id              serial PRIMARY KEY,
    fk_utilizador   integer NOT NULL DEFAULT 0,
    log             text NOT NULL DEFAULT '',
    criado_em       timestamp NOT NULL DEFAULT now()
);

-- General invoicing settings (one record, stored as JSON)
CREATE TABLE IF NOT EXISTS configuracoes_gerais (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Users (staff) of the users connection
CREATE TABLE IF NOT EXISTS utilizadores (
    id      integer PRIMARY KEY,
    nome    varchar(200) NOT NULL DEFAULT '',
    login   varchar(100) NOT NULL DEFAULT '',
    ativo   boolean NOT NULL DEFAULT true
);
INSERT INTO utilizadores (id, nome, login) VALUES
 (1, 'Administrador', 'admin'),
 (2, 'Secretaria', 'secretaria'),
 (5, 'Inovar', 'inovar')
ON CONFLICT (id) DO NOTHING;

-- Each staff member's permissions per feature (EmitirFa, EmitirNc, EmitirRc, AnularFa, AnularFac, AnularNc, AnularRc)
CREATE TABLE IF NOT EXISTS permissoes_funcionario (
    id_funcionario  integer NOT NULL,
    funcionalidade  varchar(40) NOT NULL,
    permite         boolean NOT NULL DEFAULT false,
    PRIMARY KEY (id_funcionario, funcionalidade)
);

-- Settings of late-payment fines
CREATE TABLE IF NOT EXISTS multas (
    id              serial PRIMARY KEY,
    dia_de          numeric(8,2) NOT NULL DEFAULT 0,
    dia_ate         numeric(8,2) NOT NULL DEFAULT 0,
    by_montante     boolean NOT NULL DEFAULT false,
    montante        numeric(14,2) NOT NULL DEFAULT 0,
    taxa            numeric(8,4) NOT NULL DEFAULT 0
);

-- Product subfamilies (the families are in ws_familias)
CREATE TABLE IF NOT EXISTS subfamilias (
    familia     varchar(30) NOT NULL,
    subfamilia  varchar(30) NOT NULL,
    descricao   varchar(200) NOT NULL DEFAULT '',
    PRIMARY KEY (familia, subfamilia)
);

-- VAT codes and rates
CREATE TABLE IF NOT EXISTS taxas_iva (
    cod_iva                 varchar(10) PRIMARY KEY,
    descricao               varchar(200) NOT NULL DEFAULT '',
    taxa                    numeric(6,2) NOT NULL DEFAULT 0,
    tipo_taxa               varchar(10) NOT NULL DEFAULT '',
    motivo_isencao          varchar(300) NOT NULL DEFAULT '',
    codigo_motivo_isencao   varchar(10) NOT NULL DEFAULT ''
);
INSERT INTO taxas_iva (cod_iva, descricao, taxa, tipo_taxa, motivo_isencao, codigo_motivo_isencao) VALUES
 ('NOR', 'Taxa normal 23%', 23, 'NOR', '', ''),
 ('INT', 'Taxa intermédia 13%', 13, 'INT', '', ''),
 ('RED', 'Taxa reduzida 6%', 6, 'RED', '', ''),
 ('ISE', 'Isento - artigo 9.º do CIVA', 0, 'ISE', 'Isento artigo 9.º do CIVA', 'M07'),
 ('ISE16', 'Isento - artigo 16.º n.º 6 do CIVA', 0, 'ISE', 'Isento artigo 16.º n.º 6 do CIVA', 'M99')
ON CONFLICT (cod_iva) DO NOTHING;

-- SEPA files (pain.008) generated for each direct-debit collection
CREATE TABLE IF NOT EXISTS ficheiros_sepa_gerados (
    id              serial PRIMARY KEY,
    id_remessa      integer NOT NULL DEFAULT 0,
    msg_id          varchar(40) NOT NULL DEFAULT '',
    nome_ficheiro   varchar(300) NOT NULL DEFAULT '',
    caminho         varchar(1000) NOT NULL DEFAULT '',
    xml             text NOT NULL DEFAULT '',
    nif_escola      varchar(20) NOT NULL DEFAULT '',
    criado_em       timestamp NOT NULL DEFAULT now()
);

-- Pre-enrolments paid by Multibanco reference
CREATE TABLE IF NOT EXISTS pre_inscricoes_pagas (
    referencia      varchar(40) PRIMARY KEY,
    id_doc          varchar(40) NOT NULL DEFAULT '',
    pago_em         timestamp NOT NULL DEFAULT now()
);

-- Current-account statement notes per document
CREATE TABLE IF NOT EXISTS observacoes_extrato (
    id_doc      varchar(40) PRIMARY KEY,
    observacao  text NOT NULL DEFAULT '',
    alterado_em timestamp NOT NULL DEFAULT now()
);
