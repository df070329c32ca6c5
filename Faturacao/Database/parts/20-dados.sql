-- Tabelas dos serviços de dados (Faturacao.API.V1/V2 e Faturacao.DBASE.Services).
-- Cada registo guarda as colunas usadas nas pesquisas e o objeto inteiro em JSON (coluna dados).

-- Dados de acesso da escola (registo 1): tipos de documento, séries por defeito, e-mail, serviços externos
CREATE TABLE IF NOT EXISTS acessoservico (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Artigos (produtos) da escola
CREATE TABLE IF NOT EXISTS artigos (
    id          serial PRIMARY KEY,
    referencia  varchar(60) NOT NULL DEFAULT '',
    anulado     boolean NOT NULL DEFAULT false,
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_artigos_referencia ON artigos (UPPER(referencia));

-- Cópia local dos artigos do programa de faturação externo
CREATE TABLE IF NOT EXISTS artigosexternos (
    id      serial PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Famílias de artigos
CREATE TABLE IF NOT EXISTS familias (
    familia     varchar(30) PRIMARY KEY,
    descricao   varchar(200) NOT NULL DEFAULT ''
);

-- Planos de pagamento e as suas linhas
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

-- Responsáveis financeiros dos alunos
CREATE TABLE IF NOT EXISTS responsaveis (
    id          serial PRIMARY KEY,
    idaluno     integer NOT NULL DEFAULT 0,
    nif         varchar(30) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_responsaveis_aluno ON responsaveis (idaluno);

-- Agendas de pagamento (uma por aluno e ano letivo) e as suas linhas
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

-- Produtos retirados das agendas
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

-- Credor SEPA e configuração IfThenPay (um registo cada)
CREATE TABLE IF NOT EXISTS dadoscredor (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);
-- Credor SEPA da escola de demonstração (dados financeiros do menu Diversos)
INSERT INTO dadoscredor (id, dados) VALUES
 (1, '{"NomeCredor":"Escola de Demonstração","NumSEPA":"PT99ZZZ000111","IBAN":"PT50000201231234567890154","BIC":"CGDIPTPL"}')
ON CONFLICT (id) DO NOTHING;
CREATE TABLE IF NOT EXISTS ifthenpayconfig (
    id      integer PRIMARY KEY,
    dados   text NOT NULL DEFAULT ''
);

-- Mandatos de débito direto
CREATE TABLE IF NOT EXISTS mandatos (
    id      serial PRIMARY KEY,
    nif     varchar(30) NOT NULL DEFAULT '',
    ativo   boolean NOT NULL DEFAULT false,
    dados   text NOT NULL DEFAULT ''
);
CREATE INDEX IF NOT EXISTS ix_mandatos_nif ON mandatos (nif);

-- Remessas bancárias (cobranças por débito direto) e as suas linhas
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

-- Tabelas de descontos e lançamentos tipo de vários produtos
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

-- Produto a faturar por nível de ensino e tipo de refeição/escalão (SIGE)
CREATE TABLE IF NOT EXISTS confprodutociclo (
    id          serial PRIMARY KEY,
    idproduto   integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);

-- Planos das atividades extra e repetições de planos
CREATE TABLE IF NOT EXISTS atividadesextraplano (
    anoletivo   integer NOT NULL,
    fkatividade integer NOT NULL,
    fkplano     integer NOT NULL DEFAULT 0,
    descricao   varchar(300) NOT NULL DEFAULT '',
    utilizador  varchar(200) NOT NULL DEFAULT '',
    PRIMARY KEY (anoletivo, fkatividade)
);
-- Atividades extra do ano de demonstração (ainda sem plano: a associar em "Configurar Atividades")
INSERT INTO atividadesextraplano (anoletivo, fkatividade, fkplano, descricao) VALUES
 (2026, 12, 0, 'Natação'), (2026, 13, 0, 'Música')
ON CONFLICT (anoletivo, fkatividade) DO NOTHING;
CREATE TABLE IF NOT EXISTS planoatividadesrepeticoes (
    id          serial PRIMARY KEY,
    fkplano     integer NOT NULL DEFAULT 0,
    dados       text NOT NULL DEFAULT ''
);

-- Registo local dos documentos emitidos para as agendas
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

-- Configuração das séries (conta corrente, envio por e-mail)
CREATE TABLE IF NOT EXISTS serieconfig (
    id          serial PRIMARY KEY,
    tipodoc     varchar(10) NOT NULL DEFAULT '',
    serie       varchar(20) NOT NULL DEFAULT '',
    dados       text NOT NULL DEFAULT ''
);

-- E-mails institucionais dos alunos e contactos dos clientes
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

-- Serviços de pagamento por referência (um ativo) e registo dos pagamentos recebidos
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
