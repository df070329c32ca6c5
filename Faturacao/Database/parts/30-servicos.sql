-- Tabelas dos serviços de negócio do back end (Faturacao.Services, Faturacao.Logs):
-- registos (logs), configurações gerais, utilizadores e permissões, multas, subfamílias, taxas de IVA
-- e ficheiros SEPA gerados.

-- Registo geral de ações (um tipo por log: documentos, anulações, planos, e-mails, avisos, refeições, ...)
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

-- Log simples por utilizador (FacLogService)
CREATE TABLE IF NOT EXISTS fac_log_utilizador (
    id              serial PRIMARY KEY,
    fk_utilizador   integer NOT NULL DEFAULT 0,
    log             text NOT NULL DEFAULT '',
    criado_em       timestamp NOT NULL DEFAULT now()
);

-- Configurações gerais da faturação (um registo, guardado como JSON)
CREATE TABLE IF NOT EXISTS configuracoes_gerais (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Utilizadores (pessoal) da ligação de utilizadores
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

-- Permissões de cada funcionário por funcionalidade (EmitirFa, EmitirNc, EmitirRc, AnularFa, AnularFac, AnularNc, AnularRc)
CREATE TABLE IF NOT EXISTS permissoes_funcionario (
    id_funcionario  integer NOT NULL,
    funcionalidade  varchar(40) NOT NULL,
    permite         boolean NOT NULL DEFAULT false,
    PRIMARY KEY (id_funcionario, funcionalidade)
);

-- Configuração das multas por atraso no pagamento
CREATE TABLE IF NOT EXISTS multas (
    id              serial PRIMARY KEY,
    dia_de          numeric(8,2) NOT NULL DEFAULT 0,
    dia_ate         numeric(8,2) NOT NULL DEFAULT 0,
    by_montante     boolean NOT NULL DEFAULT false,
    montante        numeric(14,2) NOT NULL DEFAULT 0,
    taxa            numeric(8,4) NOT NULL DEFAULT 0
);

-- Subfamílias de produtos (as famílias estão em ws_familias)
CREATE TABLE IF NOT EXISTS subfamilias (
    familia     varchar(30) NOT NULL,
    subfamilia  varchar(30) NOT NULL,
    descricao   varchar(200) NOT NULL DEFAULT '',
    PRIMARY KEY (familia, subfamilia)
);

-- Códigos e taxas de IVA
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

-- Ficheiros SEPA (pain.008) gerados para cada remessa de débitos diretos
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

-- Pré-inscrições pagas por referência Multibanco
CREATE TABLE IF NOT EXISTS pre_inscricoes_pagas (
    referencia      varchar(40) PRIMARY KEY,
    id_doc          varchar(40) NOT NULL DEFAULT '',
    pago_em         timestamp NOT NULL DEFAULT now()
);

-- Observações do extrato de conta corrente por documento
CREATE TABLE IF NOT EXISTS observacoes_extrato (
    id_doc      varchar(40) PRIMARY KEY,
    observacao  text NOT NULL DEFAULT '',
    alterado_em timestamp NOT NULL DEFAULT now()
);
