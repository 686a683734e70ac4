-- =============================================================================
-- CTB.NET - bancos centrais (MariaDB)
-- =============================================================================
-- O esquema mais simples em que roda todo SQL do programa. Só as colunas que o
-- código usa; chave primária só onde o código mostra uma (AUTO_INCREMENT onde
-- ele insere sem id e lê o id gerado); sem índices nem chaves estrangeiras.
-- NOT NULL/DEFAULT só onde o código depende deles.
--
-- Bancos:
--   nss, selteza, fatwin : nomes fixos no código.
--   ctb       : plano de contas (configuração integracao.bd.plano_contas).
--   contabnss : sistema antigo "Contab NSS" (configuração integracao.bd.ContabNSS).
-- Cada empresa tem seu banco ctb_<empresa>, criado à parte com db/empresa.sql.
-- Nenhum outro banco pode começar com ctb_: todo ctb_* é listado como empresa.
--
-- Servidor: lower_case_table_names=1 (o código mistura CTB_DIARIO_HEADER e
-- ctb_diario_header, S. e s.) e sql_mode sem ONLY_FULL_GROUP_BY (o padrão do
-- MariaDB serve).
-- =============================================================================

SET NAMES utf8mb4;

-- -----------------------------------------------------------------------------
-- nss : banco central
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `nss` DEFAULT CHARACTER SET latin1;

CREATE TABLE IF NOT EXISTS `nss`.`sistemas` (
  `id`              INT NOT NULL,
  `prefixo_tabelas` VARCHAR(20),
  PRIMARY KEY (`id`)
);

-- frmLogin confere login e senha. A senha fica em texto simples por enquanto.
-- Os ids 0 (suporte) e 999 têm tratamento especial no código.
CREATE TABLE IF NOT EXISTS `nss`.`usuarios` (
  `id`           INT NOT NULL AUTO_INCREMENT,
  `nome`         VARCHAR(100),
  `login`        VARCHAR(50),
  `senha`        VARCHAR(100),
  `perfil_menus` INT NOT NULL DEFAULT 0,   -- selteza.permissao_menu.id; 0 = sem perfil
  PRIMARY KEY (`id`)
);

-- frmSelecionarRegional: acesso dos usuários 1 a 998 às empresas
CREATE TABLE IF NOT EXISTS `nss`.`usuarios_empresas` (
  `id_usuario`   INT,
  `empresa`      VARCHAR(64),      -- nome da empresa sem o prefixo ctb_, em minúsculas
  `id_permissao` INT               -- diferente de 0 = permitido
);

-- GetConfigPrincipal/SetConfigPrincipal
CREATE TABLE IF NOT EXISTS `nss`.`configuracoes` (
  `nome`      VARCHAR(100) NOT NULL,
  `tipo`      VARCHAR(20),
  `valor`     VARCHAR(255),
  `descricao` VARCHAR(255),
  PRIMARY KEY (`nome`)
);

-- -----------------------------------------------------------------------------
-- selteza : banco central antigo
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `selteza` DEFAULT CHARACTER SET latin1;

-- Perfis de menu (nss.usuarios.perfil_menus)
CREATE TABLE IF NOT EXISTS `selteza`.`permissao_menu` (
  `id`        INT NOT NULL AUTO_INCREMENT,
  `descricao` VARCHAR(100),
  PRIMARY KEY (`id`)
);

-- frmPrincipal.confMenus: SELECT * ... WHERE id_permissao = n ORDER BY id_detalhe
CREATE TABLE IF NOT EXISTS `selteza`.`permissao_menu_det` (
  `id_permissao` INT,
  `id_detalhe`   INT,
  `menu`         VARCHAR(100),     -- nome do item de menu
  `permitido`    TINYINT
);

-- Sistemas de origem dos lançamentos ("000 - Lançamento Manual"...)
CREATE TABLE IF NOT EXISTS `selteza`.`sistemas` (
  `id`   INT NOT NULL,
  `nome` VARCHAR(100),
  PRIMARY KEY (`id`)
);

-- -----------------------------------------------------------------------------
-- ctb : plano de contas (strBD_PlanoContas)
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `ctb` DEFAULT CHARACTER SET latin1;

-- Não pode ter id_conta, conta_formatada, anomes, saldo_anterior, debito,
-- credito nem saldo_atual: as junções com saldo_bmp/tmp_saldo_bmp usam esses
-- nomes sem alias.
CREATE TABLE IF NOT EXISTS `ctb`.`plano_contas` (
  `id`                  INT NOT NULL AUTO_INCREMENT,
  `id_empresa`          INT NOT NULL DEFAULT 0,   -- 0 = conta comum a todas as empresas
  `id_pc_antigo`        INT,
  `conta`               VARCHAR(30),              -- código completo, ex. 1102.1.01.05.00.0.001
  `conta_impressao`     VARCHAR(30),              -- sem os grupos de zeros finais, ex. 1102.1.01.05
  `descricao`           VARCHAR(255),
  `grau`                TINYINT NOT NULL DEFAULT 0, -- 1 a 7
  `tipo`                CHAR(1),                  -- A analítica, S sintética
  `regulatoria`         TINYINT(1) NOT NULL DEFAULT 0, -- indicadores: o VB compara com 1/0 e alguns vão sem aspas no SQL
  `societaria`          TINYINT(1) NOT NULL DEFAULT 0,
  `fiscal`              TINYINT(1) NOT NULL DEFAULT 0,
  `fiscal2`             TINYINT(1) NOT NULL DEFAULT 0,
  `retificadora`        TINYINT(1) NOT NULL DEFAULT 0,
  `bmp`                 TINYINT(1) NOT NULL DEFAULT 0,
  `bmp_fixo`            TINYINT(1) NOT NULL DEFAULT 0,
  `ativo`               TINYINT(1) NOT NULL DEFAULT 1,
  `conta_empresa`       TINYINT(1) NOT NULL DEFAULT 0,
  `grupo_bp`            VARCHAR(100),             -- códigos de plano_contas_referencial
  `grupo_dre`           VARCHAR(100),
  `grupo_dva`           VARCHAR(100),
  `grupo_dmpl`          VARCHAR(100),
  `grupo_dfc`           VARCHAR(100),
  `conta_receita_ecd`   VARCHAR(30),
  `conta_receita_fcont` VARCHAR(30),
  `id_usuario`          INT,
  `data_hora_usuario`   DATETIME,
  PRIMARY KEY (`id`)
);

-- Plano antigo (2014); DE-PARA: id_plano_contas <-> plano_contas.id_pc_antigo
CREATE TABLE IF NOT EXISTS `ctb`.`plano_contas_antigo` (
  `id`              INT NOT NULL AUTO_INCREMENT,
  `id_empresa`      INT NOT NULL DEFAULT 0,
  `id_plano_contas` INT,
  `conta_formatada` VARCHAR(30),                  -- ex. 110.01.1.1.01.00.001
  `descricao`       VARCHAR(255),
  `grau`            TINYINT NOT NULL DEFAULT 0,   -- grau/ativo/regulatoria/societaria vão sem aspas num INSERT
  `tipo`            VARCHAR(2),                   -- A, S, N, ND
  `ativo`           TINYINT(1) NOT NULL DEFAULT 0,
  `regulatoria`     TINYINT(1) NOT NULL DEFAULT 0,
  `societaria`      TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);

-- id é um código digitado ('1.1.00.0'), um por empresa (id_empresa 0 no plano único).
CREATE TABLE IF NOT EXISTS `ctb`.`plano_contas_referencial` (
  `id`                VARCHAR(100) NOT NULL,
  `id_empresa`        INT NOT NULL DEFAULT 0,
  `descricao`         VARCHAR(255),
  `observacao`        VARCHAR(255),
  `somatorio`         CHAR(1) DEFAULT 'N', -- S/N (a importação da planilha não o grava)
  `tipo`              VARCHAR(10),       -- BP, DRE, DMPL, DFC, DVA
  `calculo`           VARCHAR(255),      -- lista de ids separados por vírgula
  `id_usuario`        INT,
  `data_hora_usuario` DATETIME,
  PRIMARY KEY (`id`, `id_empresa`)
);

CREATE TABLE IF NOT EXISTS `ctb`.`transferencia_atividade` (
  `id_empresa`              INT NOT NULL DEFAULT 0,
  `id_conta`                INT,
  `conta`                   VARCHAR(30),
  `conta_impressao`         VARCHAR(30),
  `descricao`               VARCHAR(255),
  `grau`                    TINYINT,
  `id_conta_debito`         INT,
  `conta_debito`            VARCHAR(30),
  `conta_impressao_debito`  VARCHAR(30),
  `id_conta_credito`        INT,
  `conta_credito`           VARCHAR(30),
  `conta_impressao_credito` VARCHAR(30),
  `descricao_transferencia` VARCHAR(255)
);

-- Não pode ter id_conta, conta_formatada, anomes, debito nem credito (junção com saldo_bmp)
CREATE TABLE IF NOT EXISTS `ctb`.`transferencia_atv_soma` (
  `id_empresa`   INT NOT NULL DEFAULT 0,
  `id_conta_adm` INT,
  `conta_adm`    VARCHAR(30),
  `conta_lancto` VARCHAR(30)      -- pode ter 'X' = empresa.Negocio
);

-- Igual ao CREATE TABLE do frmPrincipal (registro do back-up automático)
CREATE TABLE IF NOT EXISTS `ctb`.`backup` (
  `id`                 INT(11) NOT NULL AUTO_INCREMENT,
  `database`           VARCHAR(255) DEFAULT NULL,
  `data`               DATE DEFAULT NULL,
  `hora`               TIME DEFAULT NULL,
  `caminho`            VARCHAR(255) DEFAULT NULL,
  `arquivo`            VARCHAR(255) DEFAULT NULL,
  `arquivo_compactado` VARCHAR(255) DEFAULT NULL,
  `id_usuario`         INT(11) DEFAULT NULL,
  `login_usuario`      VARCHAR(255) DEFAULT NULL,
  `nome_usuario`       VARCHAR(255) DEFAULT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB DEFAULT CHARSET=latin1;

-- -----------------------------------------------------------------------------
-- contabnss : sistema antigo "Contab NSS". Nomes de coluna como o código os
-- escreve (maiúsculas, acentos).
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `contabnss` DEFAULT CHARACTER SET latin1;

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_plano_contas` (
  `CONTA`               VARCHAR(30),
  `DESCRIÇÃO`           VARCHAR(255),
  `GRAU`                TINYINT,
  `TIPO`                VARCHAR(2),
  `STATUS`              VARCHAR(10),     -- 'ATIVA'
  `regulatoria`         VARCHAR(5),      -- 'S'
  `societaria`          VARCHAR(5),
  `grupo_bp`            VARCHAR(20),
  `grupo_dre`           VARCHAR(20),
  `grupo_dva`           VARCHAR(20),
  `grupo_dmpl`          VARCHAR(20),
  `grupo_dfc`           VARCHAR(20),
  `conta_receita_ecd`   VARCHAR(30),
  `conta_receita_fcont` VARCHAR(30)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_hp` (
  `Cod_HPadrão`  VARCHAR(20),
  `Desc_HPadrão` VARCHAR(255)
);

-- id_header é MAX(id_header)+1 no código, sem AUTO_INCREMENT
CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_diario_header` (
  `id_header`       INT,
  `data_lcto`       DATE,
  `forma_lcto`      CHAR(1),           -- S/D -> diario.partida
  `lcto_societario` CHAR(1),           -- S/R
  `nr_lote`         VARCHAR(10),
  `centro_custo`    VARCHAR(20),
  `program_ident`   VARCHAR(50),
  `cod_ident`       VARCHAR(10),
  `cod_lcto_ident`  VARCHAR(10),
  `obs`             VARCHAR(255)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_diario_details` (
  `id_header`       INT,
  `nr_conta`        VARCHAR(30),
  `valor`           DECIMAL(15,2),
  `tipo_lcto`       CHAR(1),           -- D/C
  `cod_hp`          VARCHAR(20),
  `desc_hp`         VARCHAR(255),
  `conta_formatada` VARCHAR(30),
  `deb_cred`        CHAR(1)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_saldos` (
  `CONTA`         VARCHAR(30),
  `PERIODO`       DATE,
  `SALDOANTERIOR` DECIMAL(15,2),
  `DEBITO`        DECIMAL(15,2),
  `CREDITO`       DECIMAL(15,2),
  `SALDOATUAL`    DECIMAL(15,2)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_saldos_societario` (
  `CONTA`         VARCHAR(30),
  `PERIODO`       DATE,
  `SALDOANTERIOR` DECIMAL(15,2),
  `DEBITO`        DECIMAL(15,2),
  `CREDITO`       DECIMAL(15,2),
  `SALDOATUAL`    DECIMAL(15,2)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_lote` (
  `COD_LOTE`       VARCHAR(20),
  `DESC_LOTE`      VARCHAR(255),
  `PERIODO`        VARCHAR(7),         -- MM/yyyy
  `ABERTO_FECHADO` CHAR(1),
  `TIPO`           VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_cadastro_dc` (
  `id`        VARCHAR(20),
  `nome`      VARCHAR(255),
  `somatorio` CHAR(1),
  `tipo`      VARCHAR(10),
  `calculo`   VARCHAR(255)
);

-- Igual ao CREATE TABLE IF NOT EXISTS de frmExportacaoSPEDContab.btCriarIndex
CREATE TABLE IF NOT EXISTS `contabnss`.`ctb_apuracao` (
  `conta` VARCHAR(25) NOT NULL DEFAULT '',
  `tipo`  VARCHAR(15) DEFAULT NULL,
  PRIMARY KEY (`conta`)
) ENGINE=InnoDB DEFAULT CHARSET=latin1;

-- -----------------------------------------------------------------------------
-- fatwin : faturamento (frmRelCapitalSocial)
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `fatwin` DEFAULT CHARACTER SET latin1;

CREATE TABLE IF NOT EXISTS `fatwin`.`consum` (
  `consreg`     INT,
  `matricula`   VARCHAR(20),      -- filtrada com matricula+0>0
  `nome`        VARCHAR(100),
  `dt_cadastro` DATE,
  `cgc`         VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS `fatwin`.`nf` (
  `cons_id`   INT,
  `unid_id`   INT,
  `grupo`     CHAR(1),            -- A -> unida, B -> unidb
  `zona`      VARCHAR(10),
  `livro`     VARCHAR(10),
  `conta`     VARCHAR(20),
  `mesano`    VARCHAR(7),
  `datavenc`  DATE,
  `datapag`   DATE,
  `flgst`     CHAR(1),            -- P, C, R, J
  `itensserv` TEXT               -- itens cobrados: "codigo=valor;codigo=valor" (buscavaloritem)
);

CREATE TABLE IF NOT EXISTS `fatwin`.`unida` (
  `unid_id`      INT,
  `data_ligacao` DATE
);

CREATE TABLE IF NOT EXISTS `fatwin`.`unidb` (
  `unid_id`      INT,
  `data_ligacao` DATE
);

-- Valor do item de código p_codigo em itensserv ("codigo=valor;codigo=valor", valor com
-- ponto decimal); 0 se a fatura não tem o item, NULL sem fatura.
CREATE FUNCTION IF NOT EXISTS `fatwin`.`buscavaloritem`(`p_itens` TEXT, `p_codigo` VARCHAR(20))
  RETURNS DECIMAL(15,2) DETERMINISTIC NO SQL
  RETURN IF(LOCATE(CONCAT(';', p_codigo, '='), CONCAT(';', p_itens)) = 0, 0,
            CAST(SUBSTRING_INDEX(SUBSTRING_INDEX(CONCAT(';', p_itens), CONCAT(';', p_codigo, '='), -1), ';', 1) AS DECIMAL(15,2)));
