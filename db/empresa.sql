-- =============================================================================
-- CTB.NET - tabelas do banco de uma empresa (ctb_<empresa>)
-- =============================================================================
-- Sem USE e sem nome de banco: carregue no banco da empresa, por exemplo
--   mariadb ctb_demo < db/empresa.sql
-- O programa lista como empresa todo banco ctb_* e, depois do USE, lê daqui as
-- tabelas que o código usa sem nome de banco (configuracoes, empresa, diario...).
-- Só as colunas que o código usa; chave primária só onde o código mostra uma
-- (AUTO_INCREMENT onde ele insere sem id e lê o id gerado). O resto aceita NULL.
-- Não criar aqui bmp_r/bmp_s/bmp_f/bmp_2: com qualquer uma delas o programa
-- recusa o banco ao entrar (frmPrincipal.GetDatabaseVersion).
-- tmp_registro é TEMPORARY e criada pela exportação do SPED.
-- =============================================================================

SET NAMES utf8mb4;

-- GetConfig/SetConfig. tipo: String, Integer, Double, Date ou Boolean.
CREATE TABLE IF NOT EXISTS `configuracoes` (
  `nome`      VARCHAR(100) NOT NULL,
  `tipo`      VARCHAR(20),
  `valor`     VARCHAR(255),
  `descricao` VARCHAR(255),
  PRIMARY KEY (`nome`)
);

-- Uma linha por banco de empresa (BuscarDadosEmpresa, frmSelecionarRegional)
CREATE TABLE IF NOT EXISTS `empresa` (
  `id_empresa`          INT NOT NULL,
  `razao_social`        VARCHAR(150),
  `logotipo`            MEDIUMBLOB,          -- lido como imagem: não pode ficar NULL
  `sigla`               VARCHAR(20),
  `cnpj`                VARCHAR(20),
  `uf`                  CHAR(2),
  `inscricao_estadual`  VARCHAR(20),
  `inscricao_municipal` VARCHAR(20),
  `cod_cidade`          VARCHAR(10),
  `cidade`              VARCHAR(100),
  `nire`                VARCHAR(20),
  `data_arquivo_nire`   DATE,
  `fone`                VARCHAR(20),
  PRIMARY KEY (`id_empresa`)
);

-- Cabeçalho do lançamento. Não pode ter id_conta, conta_formatada, valor,
-- deb_cred, descricao_conta, id_historico_padrao, descricao_historico_padrao
-- nem data_bmp (usadas sem alias nas junções com diario_det).
CREATE TABLE IF NOT EXISTS `diario` (
  `id`                INT NOT NULL AUTO_INCREMENT,
  `id_antigo`         INT,
  `data`              DATE,
  `tipo`              CHAR(1),             -- R regulatório, S societário, F fiscal, 2 fiscal 2
  `partida`           CHAR(1) DEFAULT 'S', -- S simples, D dupla (frmLanctoSimples.Salvar não o grava)
  `anomes`            INT,                 -- yyyyMM
  `id_ficha`          INT,
  `id_lote`           INT,
  `id_string_lote`    VARCHAR(20),
  `descricao_lote`    VARCHAR(255),
  `conciliado`        TINYINT(1),
  `obs`               VARCHAR(255),
  `id_origem`         INT,                 -- selteza.sistemas: 0 manual, 996 encerramento, 998 transferência...
  `descricao_origem`  VARCHAR(100),
  `string_origem`     VARCHAR(20),
  `id_usuario`        INT,
  `nome_usuario`      VARCHAR(100),
  `data_hora_usuario` DATETIME,
  PRIMARY KEY (`id`)
);

-- Linhas do lançamento. Não pode ter tipo, data, partida, anomes, id_lote,
-- id_origem, descricao_origem nem id_string_lote (mesmo motivo).
CREATE TABLE IF NOT EXISTS `diario_det` (
  `id`                         INT NOT NULL AUTO_INCREMENT,
  `id_diario`                  INT,
  `id_conta`                   INT,
  `descricao_conta`            VARCHAR(255),
  `conta_formatada`            VARCHAR(30),
  `id_conta_antigo`            INT,
  `conta_formatada_antigo`     VARCHAR(30),
  `valor`                      DECIMAL(15,2),
  `id_historico_padrao`        INT,
  `descricao_historico_padrao` TEXT,
  `deb_cred`                   CHAR(1),     -- D/C
  `data_bmp`                   DATE,
  PRIMARY KEY (`id`)
);

-- O código apaga só o cabeçalho do lançamento: as linhas vão com ele.
CREATE TRIGGER IF NOT EXISTS `diario_apaga_det` AFTER DELETE ON `diario`
  FOR EACH ROW DELETE FROM `diario_det` WHERE `id_diario` = OLD.`id`;

CREATE TABLE IF NOT EXISTS `lote` (
  `id`                INT NOT NULL AUTO_INCREMENT,
  `id_string`         VARCHAR(20),
  `descricao`         VARCHAR(255),
  `anomes`            INT,
  `status`            CHAR(1),             -- A aberto, F fechado
  `tipo`              CHAR(1),             -- P principal, S secundário
  `ativo`             TINYINT(1),
  `id_usuario`        INT,
  `data_hora_usuario` DATETIME,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `historico_padrao` (
  `id`        INT NOT NULL AUTO_INCREMENT,
  `id_string` VARCHAR(20),
  `descricao` TEXT,
  `ativo`     TINYINT(1),
  PRIMARY KEY (`id`)
);

-- Saldo mensal por conta e livro (anomes yyyyMM; yyyy13 = encerramento)
CREATE TABLE IF NOT EXISTS `saldo` (
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `conta_impressao` VARCHAR(30),
  `anomes`          INT,
  `tipo`            CHAR(1),
  `saldo_anterior`  DECIMAL(15,2),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2)
);

CREATE TABLE IF NOT EXISTS `saldo_antigo` (
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `anomes`          INT,
  `saldo_anterior`  DECIMAL(15,2),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2)
);

CREATE TABLE IF NOT EXISTS `saldo_diario` (
  `id`              INT NOT NULL AUTO_INCREMENT,
  `anomes`          INT,
  `data`            DATE,
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `descricao_conta` VARCHAR(255),
  `saldo_anterior`  DECIMAL(15,2),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2),
  PRIMARY KEY (`id`)
);

-- Balancete BMP. Não pode ter grupo_bp, grupo_dre, grupo_dmpl, id_empresa nem
-- descricao (usadas sem alias nas junções com plano_contas).
CREATE TABLE IF NOT EXISTS `saldo_bmp` (
  `id`              INT NOT NULL AUTO_INCREMENT,
  `anomes`          INT,
  `tipo`            CHAR(1),
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `conta_impressao` VARCHAR(30),
  `descricao_conta` VARCHAR(255),
  `grau`            TINYINT,
  `saldo_anterior`  DECIMAL(15,2),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2),
  `imprimir`        TINYINT(1) NOT NULL DEFAULT 0, -- ProcessarBMP não grava; depois vai sem aspas no SQL
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `saldo_bmp_antigo` (
  `anomes`          INT,
  `conta_impressao` VARCHAR(30),
  `conta_formatada` VARCHAR(30),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2)
);

CREATE TABLE IF NOT EXISTS `tmp_saldo_bmp` (
  `anomes`          INT,
  `tipo`            CHAR(1),
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `conta_impressao` VARCHAR(30),
  `descricao_conta` VARCHAR(255),
  `grau`            TINYINT,
  `saldo_anterior`  DECIMAL(15,2),
  `debito`          DECIMAL(15,2),
  `credito`         DECIMAL(15,2),
  `saldo_atual`     DECIMAL(15,2),
  `imprimir`        TINYINT(1)
);

CREATE TABLE IF NOT EXISTS `tmp_bmp_saldo` (
  `anomes`          INT,
  `tipo`            CHAR(1),
  `id_conta`        INT,
  `conta_formatada` VARCHAR(30),
  `conta_impressao` VARCHAR(30),
  `descricao_conta` VARCHAR(255),
  `grau`            TINYINT,
  `imprimir`        TINYINT(1),
  `saldo_reg`       DECIMAL(15,2),
  `saldo_soc`       DECIMAL(15,2),
  `saldo_fisc`      DECIMAL(15,2)
);

-- Área de importação de lançamentos (arquivo TXT e planilha)
CREATE TABLE IF NOT EXISTS `tmp_diario` (
  `id`             INT NOT NULL AUTO_INCREMENT,
  `id_antigo`      INT,
  `data`           DATE,
  `tipo`           CHAR(1),
  `partida`        CHAR(1),
  `anomes`         INT,
  `id_lote`        INT,
  `descricao_lote` VARCHAR(255),
  `obs`            VARCHAR(255),
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `tmp_diario_det` (
  `id`                         INT NOT NULL AUTO_INCREMENT,
  `id_diario`                  INT,
  `id_conta`                   INT,
  `id_conta_antigo`            INT,
  `conta_formatada_antigo`     VARCHAR(30),
  `descricao_conta`            VARCHAR(255),
  `descricao_historico_padrao` TEXT,
  `valor`                      DECIMAL(15,2),
  `deb_cred`                   CHAR(1),
  PRIMARY KEY (`id`)
);

-- Contas sem DE-PARA nas importações (não pode ter conta_formatada nem descricao)
CREATE TABLE IF NOT EXISTS `plano_de_para` (
  `id`            INT NOT NULL AUTO_INCREMENT,
  `id_pc_antigo`  INT,
  `id_conta`      INT,
  `id_diario_det` INT,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `grupo` (
  `id`                INT NOT NULL AUTO_INCREMENT,
  `id_string`         VARCHAR(20),
  `descricao`         VARCHAR(255),
  `somatorio`         TINYINT(1),
  `tipo`              VARCHAR(10),
  `ativo`             TINYINT(1),
  `id_usuario`        INT,
  `data_hora_usuario` DATETIME,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `grupo_det` (
  `id_grupo`          INT,
  `id_string`         VARCHAR(20),
  `descricao`         VARCHAR(255),
  `id_usuario`        INT,
  `data_hora_usuario` DATETIME
);

CREATE TABLE IF NOT EXISTS `ctb_plano_conta_bp` (
  `conta`    VARCHAR(30),
  `conta_bp` VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS `temp_conta_fcont` (
  `conta`        VARCHAR(30),
  `banco_antigo` VARCHAR(64),
  `tipo`         CHAR(1)
);

-- frmRelCapitalSocial: tudo gravado como texto ('' ou dd/MM/yyyy nas datas)
CREATE TABLE IF NOT EXISTS `tmp_rel_capital_social` (
  `cod_consumidor`          VARCHAR(20),
  `matricula`               VARCHAR(20),
  `nome`                    VARCHAR(100),
  `data_cadastro`           VARCHAR(10),
  `cpf_cnpj`                VARCHAR(20),
  `zona`                    VARCHAR(20),
  `livro`                   VARCHAR(20),
  `conta`                   VARCHAR(20),
  `data_ligacao`            VARCHAR(10),
  `mesano`                  VARCHAR(10),
  `data_vencimento`         VARCHAR(10),
  `data_pagamento`          VARCHAR(10),
  `situacao_nf`             VARCHAR(20),
  `cap_social`              VARCHAR(20),
  `cap_social_distribuicao` VARCHAR(20),
  `cap_social_geracao`      VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS `rel_trans_atividades` (
  `id_usuario`                 INT,
  `atividade`                  VARCHAR(50),
  `valor_geracao`              DECIMAL(15,2) NOT NULL DEFAULT 0, -- cada INSERT grava um dos quatro; o UPDATE soma os quatro
  `valor_transmissao`          DECIMAL(15,2) NOT NULL DEFAULT 0,
  `valor_distribuicao`         DECIMAL(15,2) NOT NULL DEFAULT 0,
  `valor_comercializacao`      DECIMAL(15,2) NOT NULL DEFAULT 0,
  `valor_total`                DECIMAL(15,2),
  `percentual_geracao`         DECIMAL(9,4),
  `percentual_transmissao`     DECIMAL(9,4),
  `percentual_distribuicao`    DECIMAL(9,4),
  `percentual_comercializacao` DECIMAL(9,4),
  `percentual_total`           DECIMAL(9,4)
);

-- Erros gravados por Modulos.classMySQL; lidos por frmRelErro e frmRelErroDetalhe
CREATE TABLE IF NOT EXISTS `erro` (
  `id`               INT NOT NULL AUTO_INCREMENT,
  `data`             DATETIME,
  `descricao`        TEXT,
  `sql`              TEXT,
  `form`             VARCHAR(100),
  `cod_usuario`      INT,
  `login_usuario`    VARCHAR(50),
  `nome_computador`  VARCHAR(100),
  `mac_address`      VARCHAR(50),
  `versao`           VARCHAR(30),
  `resolvido`        TINYINT(1) NOT NULL DEFAULT 0,   -- o VB compara com 0 e 1
  `resolvido_por`    VARCHAR(100),
  `resolvido_data`   DATETIME,
  `resolvido_versao` VARCHAR(30),
  `resolvido_obs`    TEXT,
  PRIMARY KEY (`id`)
);

-- Modulos.classPrincipal.SalvarAuditoriaSimples (operacao I, U, O, D)
CREATE TABLE IF NOT EXISTS `auditoria` (
  `id`            INT NOT NULL AUTO_INCREMENT,
  `tabela`        VARCHAR(64),
  `id_registro`   INT,
  `operacao`      CHAR(1),
  `campo`         VARCHAR(64),
  `id_usuario`    INT,
  `login_usuario` VARCHAR(50),
  `data_hora`     DATETIME,
  PRIMARY KEY (`id`)
);

-- Modulos.classPrincipal.GravaRastreamento
CREATE TABLE IF NOT EXISTS `rastreamento` (
  `id`              INT NOT NULL AUTO_INCREMENT,
  `data_hora`       DATETIME,
  `id_usuario`      INT,
  `login_usuario`   VARCHAR(50),
  `mensagem`        VARCHAR(255),
  `nome_computador` VARCHAR(100),
  PRIMARY KEY (`id`)
);
