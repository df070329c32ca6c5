-- Tabelas do programa de faturação externo (certificado), substituído por stubs/ExternalServices.
-- Clientes, artigos, séries e numeração, documentos e linhas, liquidações (recibos), modos de pagamento,
-- contas bancárias, CAE, países, referências Multibanco e configurações do programa externo.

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

-- Numeração: último número emitido por tipo de documento e série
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

-- Tipos de documento do programa externo e a sua natureza em conta corrente (D = débito, C = crédito)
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

-- Liquidações: cada linha de um recibo (ou de uma nota de crédito) que abate ao pendente de um documento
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

-- Configurações gerais do programa externo (empresa, casas decimais, credenciais da AT, ...)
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

-- Referências Multibanco geradas e pagamentos recebidos das entidades de pagamento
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

-- Documentos de venda a ser processados (marca de "a processar")
CREATE TABLE IF NOT EXISTS ws_processamento (
    nif_escola  varchar(20) PRIMARY KEY,
    inicio      timestamp NOT NULL DEFAULT now(),
    utilizador  varchar(100) NOT NULL DEFAULT ''
);

-- Dados iniciais do programa externo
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
 ('ES', 'A', 'Série A de estornos'),
 ('REQ', 'A', 'Série A de requisições internas')
ON CONFLICT (tipo_doc, serie) DO NOTHING;

-- Série dos recibos da escola de demonstração (tipo REC dos dados de acesso), já comunicada à AT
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

-- Artigos do programa de faturação externo (demonstração: a escolher em "Sincronizar produtos")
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
