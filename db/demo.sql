-- =============================================================================
-- CTB.NET - empresa de demonstração (DEMO, banco ctb_demo)
-- =============================================================================
-- Carregar depois de db/schema.sql e de db/empresa.sql no banco ctb_demo:
--   CREATE DATABASE ctb_demo DEFAULT CHARACTER SET latin1;
--   mariadb ctb_demo < db/empresa.sql
--   mariadb < db/demo.sql
-- (db/mariadb.sh start faz tudo isso.)
-- Mês aberto 12/2016, plano de contas único no banco ctb, usuário demo/demo.
-- =============================================================================

SET NAMES utf8mb4;

-- -----------------------------------------------------------------------------
-- Usuários e acesso (nss)
-- -----------------------------------------------------------------------------
INSERT INTO `nss`.`sistemas` (`id`, `prefixo_tabelas`) VALUES (1, 'ctb');

INSERT INTO `nss`.`usuarios` (`id`, `nome`, `login`, `senha`, `perfil_menus`) VALUES
 (1, 'Usuário Demo', 'demo', 'demo', 0),
 (2, 'Usuário Sem Acesso', 'semacesso', 'semacesso', 0);

-- frmSelecionarRegional compara `empresa` com o nome sem o prefixo, em minúsculas.
-- O usuário 2 não tem linha: não entra em nenhuma empresa.
INSERT INTO `nss`.`usuarios_empresas` (`id_usuario`, `empresa`, `id_permissao`) VALUES
 (1, 'demo', 1);

-- -----------------------------------------------------------------------------
-- Sistemas de origem dos lançamentos (selteza)
-- -----------------------------------------------------------------------------
INSERT INTO `selteza`.`sistemas` (`id`, `nome`) VALUES
 (0, 'Lançamento Manual'),
 (996, 'Encerramento Anual'),
 (997, 'Imp Outros Sistemas'),
 (998, 'Transf para Atividades');

-- -----------------------------------------------------------------------------
-- Plano de contas (ctb), comum a todas as empresas (id_empresa 0)
-- grau = quantidade de grupos de conta_impressao; os quatro primeiros dígitos
-- formam o grau 1 (1, 11, 1102). bmp = 1 nas contas de grau 1 a 4 sem filhas
-- de grau 1 a 4 (como frmVerificacaoPlanoContas calcula). conta_receita_ecd: conta
-- referencial do SPED (registro I051) nas contas analíticas.
-- -----------------------------------------------------------------------------
INSERT INTO `ctb`.`plano_contas`
 (`id`, `id_empresa`, `conta`, `conta_impressao`, `descricao`, `grau`, `tipo`,
  `regulatoria`, `societaria`, `fiscal`, `fiscal2`, `bmp`, `ativo`, `conta_receita_ecd`) VALUES
 ( 1, 0, '1000.0.00.00.00.0.000', '1',                     'ATIVO',                            1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 2, 0, '1100.0.00.00.00.0.000', '11',                    'ATIVO CIRCULANTE',                 1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 3, 0, '1102.0.00.00.00.0.000', '1102',                  'DISPONIBILIDADES',                 1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 4, 0, '1102.1.00.00.00.0.000', '1102.1',                'NUMERÁRIO DISPONÍVEL',             2, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 5, 0, '1102.1.01.00.00.0.000', '1102.1.01',             'CAIXA E BANCOS',                   3, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 6, 0, '1102.1.01.05.00.0.000', '1102.1.01.05',          'RECURSOS EM MOEDA NACIONAL',       4, 'S', 1, 1, 1, 1, 1, 1, NULL),
 ( 7, 0, '1102.1.01.05.00.0.001', '1102.1.01.05.00.0.001', 'CAIXA GERAL',                      7, 'A', 1, 1, 1, 1, 0, 1, '1.01.01.01.01'),
 ( 8, 0, '1102.1.01.05.01.0.000', '1102.1.01.05.01',       'BANCOS',                           5, 'S', 1, 1, 1, 1, 0, 1, NULL),
 ( 9, 0, '1102.1.01.05.01.1.000', '1102.1.01.05.01.1',     'BANCOS CONTA MOVIMENTO',           6, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (10, 0, '1102.1.01.05.01.1.001', '1102.1.01.05.01.1.001', 'BANCO DEMO S.A.',                  7, 'A', 1, 1, 1, 1, 0, 1, '1.01.01.02.01'),
 (11, 0, '2000.0.00.00.00.0.000', '2',                     'PASSIVO',                          1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (12, 0, '2100.0.00.00.00.0.000', '21',                    'PASSIVO CIRCULANTE',               1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (13, 0, '2101.0.00.00.00.0.000', '2101',                  'FORNECEDORES',                     1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (14, 0, '2101.1.00.00.00.0.000', '2101.1',                'FORNECEDORES NACIONAIS',           2, 'S', 1, 1, 1, 1, 1, 1, NULL),
 (15, 0, '2101.1.00.00.00.0.001', '2101.1.00.00.00.0.001', 'FORNECEDORES DE MATERIAIS',        7, 'A', 1, 1, 1, 1, 0, 1, '2.01.01.03.01'),
 (16, 0, '6000.0.00.00.00.0.000', '6',                     'RESULTADO',                        1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (17, 0, '6100.0.00.00.00.0.000', '61',                    'RESULTADO OPERACIONAL',            1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (18, 0, '6101.0.00.00.00.0.000', '6101',                  'RECEITA OPERACIONAL',              1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (19, 0, '6101.1.00.00.00.0.000', '6101.1',                'FORNECIMENTO DE ENERGIA ELÉTRICA', 2, 'S', 1, 1, 1, 1, 1, 1, NULL),
 (20, 0, '6101.1.00.00.00.0.001', '6101.1.00.00.00.0.001', 'FORNECIMENTO - RESIDENCIAL',       7, 'A', 1, 1, 1, 1, 0, 1, '3.01.01.01.01.01'),
 (21, 0, '6105.0.00.00.00.0.000', '6105',                  'DESPESA OPERACIONAL',              1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (22, 0, '6105.1.00.00.00.0.000', '6105.1',                'MATERIAL',                         2, 'S', 1, 1, 1, 1, 1, 1, NULL),
 (23, 0, '6105.1.00.00.00.0.001', '6105.1.00.00.00.0.001', 'MATERIAL DE EXPEDIENTE',           7, 'A', 1, 1, 1, 1, 0, 1, '3.01.01.07.01.04'),
 (24, 0, '7000.0.00.00.00.0.000', '7',                     'APURAÇÃO DO RESULTADO',            1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (25, 0, '7100.0.00.00.00.0.000', '71',                    'RESULTADO DO EXERCÍCIO',           1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (26, 0, '7101.0.00.00.00.0.000', '7101',                  'LUCRO OU PREJUÍZO DO EXERCÍCIO',   1, 'S', 1, 1, 1, 1, 0, 1, NULL),
 (27, 0, '7101.1.00.00.00.0.000', '7101.1',                'LUCRO OU PREJUÍZO APURADO',        2, 'S', 1, 1, 1, 1, 1, 1, NULL),
 (28, 0, '7101.1.00.00.00.0.001', '7101.1.00.00.00.0.001', 'LUCRO OU PREJUÍZO DO EXERCÍCIO',   7, 'A', 1, 1, 1, 1, 0, 1, '2.03.04.01.01');

-- -----------------------------------------------------------------------------
-- Banco legado da empresa ("db_" & nome da empresa): importação de lote e grupo
-- -----------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS `db_demo` DEFAULT CHARACTER SET latin1;

CREATE TABLE IF NOT EXISTS `db_demo`.`ctb_lote` (
  `COD_LOTE`       VARCHAR(20),
  `DESC_LOTE`      VARCHAR(255),
  `PERIODO`        VARCHAR(7),         -- MM/yyyy
  `ABERTO_FECHADO` CHAR(1),
  `TIPO`           VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS `db_demo`.`ctb_cadastro_dc` (
  `id`        VARCHAR(20),
  `nome`      VARCHAR(255),
  `somatorio` CHAR(1),
  `tipo`      VARCHAR(10),
  `calculo`   VARCHAR(255)
);

-- -----------------------------------------------------------------------------
-- Empresa DEMO (ctb_demo)
-- -----------------------------------------------------------------------------
USE `ctb_demo`;

INSERT INTO `empresa` (`id_empresa`, `razao_social`, `logotipo`, `sigla`, `cnpj`, `uf`,
  `inscricao_estadual`, `inscricao_municipal`, `cod_cidade`, `cidade`, `nire`, `data_arquivo_nire`, `fone`)
VALUES (1, 'EMPRESA DEMONSTRAÇÃO LTDA',
 X'89504E470D0A1A0A0000000D4948445200000001000000010802000000907753DE0000000C49444154789C63F8FFFF3F0005FE02FE0DEF46B80000000049454E44AE426082',
 'DEMO', '11.222.333/0001-81', 'SC', '250.000.001', '12345', '4205407', 'FLORIANOPOLIS',
 '42200000001', '2010-01-15', '(48) 3333-0000');

-- Chaves de GetConfig; tipo é o tipo que GetConfig devolve
INSERT INTO `configuracoes` (`nome`, `tipo`, `valor`, `descricao`) VALUES
 ('ano_mes',                               'String',  '201612',                'Mês contábil em aberto (yyyyMM)'),
 ('plano_contas.unico',                    'String',  'S',                     'S = um plano de contas para todas as empresas'),
 ('integracao.bd.plano_contas',            'String',  'ctb',                   'Banco do plano de contas'),
 ('integracao.bd.ContabNSS',               'String',  'contabnss',             'Banco do sistema Contab NSS'),
 ('empresa.Negocio',                       'Integer', '3',                     'Código do negócio (X em transferencia_atv_soma)'),
 ('conta.Mascara',                         'String',  '0000,0,00,00,00,0,000', 'Máscara da conta (plano novo, 21 caracteres)'),
 ('conta.Mascara.Antigo',                  'String',  '000,00,0,0,00,00,000',  'Máscara da conta (plano antigo, 20 caracteres)'),
 ('sistema.versaoBancoDados',              'String',  '0',                     'Última atualização do banco de dados'),
 ('sistema.backup.backupAutomatico',       'Boolean', 'False',                 'Back-up diário automático ao entrar'),
 ('sistema.backup.caminho',                'String',  '',                      'Pasta do back-up (vazio = <programa>\\backup)'),
 ('sistema.FORM.Load.UltimoRegistro',      'String',  'N',                     'S = abrir o último lançamento'),
 ('sistema.MSG.ValorNaoEncontrado',        'String',  'S',                     'S = avisar conta não cadastrada'),
 ('rotina.encerramentoAnual.covalidarBMP', 'String',  'N',                     'S = encerramento só com contas do BMP'),
 ('ANEEL.codigo',                          'String',  '1234',                  'Código ANEEL da empresa (9999 = não configurado)'),
 ('empresa.Diretor.nome',                  'String',  'DIRETOR DEMO',          'SPED J930'),
 ('empresa.Diretor.cpf',                   'String',  '11144477735',           'SPED J930'),
 ('empresa.Contador.nome',                 'String',  'CONTADOR DEMO',         'SPED J930'),
 ('empresa.Contador.cpf',                  'String',  '52998224725',           'SPED J930'),
 ('empresa.Contador.crc',                  'String',  'SC012345O0',            'SPED J930'),
 ('empresa.Contador.email',                'String',  'contador@demo.example', 'SPED J930'),
 ('empresa.Contador.validadeCRC',          'Date',    '2017-12-31',            'SPED J930'),
 ('empresa.Contador.NrControle',           'String',  '',                      'SPED J930');

INSERT INTO `lote` (`id`, `id_string`, `descricao`, `anomes`, `status`, `tipo`, `ativo`, `id_usuario`, `data_hora_usuario`) VALUES
 (1, '001', 'LOTE DEMO DEZEMBRO/2016', 201612, 'A', 'P', 1, 1, '2016-12-01 08:00:00');

INSERT INTO `historico_padrao` (`id`, `id_string`, `descricao`, `ativo`) VALUES
 (1, '001', 'RECEBIMENTO DE FORNECIMENTO DE ENERGIA REF. [DATA_MESANO]', 1),
 (2, '002', 'PAGAMENTO A FORNECEDOR CONFORME NOTA FISCAL', 1);

-- Lançamentos regulatórios de 12/2016, todos com débito = crédito
INSERT INTO `diario` (`id`, `data`, `tipo`, `partida`, `anomes`, `id_lote`, `id_string_lote`, `descricao_lote`,
  `conciliado`, `id_origem`, `descricao_origem`, `id_usuario`, `nome_usuario`, `data_hora_usuario`) VALUES
 (1, '2016-12-05', 'R', 'D', 201612, 1, '001', 'LOTE DEMO DEZEMBRO/2016', 0, 0, 'Lançamento Manual', 1, 'Usuário Demo', '2016-12-05 09:00:00'),
 (2, '2016-12-10', 'R', 'D', 201612, 1, '001', 'LOTE DEMO DEZEMBRO/2016', 0, 0, 'Lançamento Manual', 1, 'Usuário Demo', '2016-12-10 09:00:00'),
 (3, '2016-12-15', 'R', 'S', 201612, 1, '001', 'LOTE DEMO DEZEMBRO/2016', 0, 0, 'Lançamento Manual', 1, 'Usuário Demo', '2016-12-15 09:00:00'),
 (4, '2016-12-20', 'R', 'D', 201612, 1, '001', 'LOTE DEMO DEZEMBRO/2016', 0, 0, 'Lançamento Manual', 1, 'Usuário Demo', '2016-12-20 09:00:00');

INSERT INTO `diario_det` (`id`, `id_diario`, `id_conta`, `descricao_conta`, `conta_formatada`, `valor`,
  `id_historico_padrao`, `descricao_historico_padrao`, `deb_cred`) VALUES
 (1, 1,  7, 'CAIXA GERAL',               '1102.1.01.05.00.0.001', 1500.00, 1, 'RECEBIMENTO DE FORNECIMENTO DE ENERGIA REF. 12/2016', 'D'),
 (2, 1, 20, 'FORNECIMENTO - RESIDENCIAL', '6101.1.00.00.00.0.001', 1500.00, 1, 'RECEBIMENTO DE FORNECIMENTO DE ENERGIA REF. 12/2016', 'C'),
 (3, 2, 23, 'MATERIAL DE EXPEDIENTE',    '6105.1.00.00.00.0.001',  350.00, NULL, 'COMPRA DE MATERIAL DE EXPEDIENTE NF 123', 'D'),
 (4, 2, 15, 'FORNECEDORES DE MATERIAIS', '2101.1.00.00.00.0.001',  350.00, NULL, 'COMPRA DE MATERIAL DE EXPEDIENTE NF 123', 'C'),
 (5, 3, 15, 'FORNECEDORES DE MATERIAIS', '2101.1.00.00.00.0.001',  350.00, 2, 'PAGAMENTO A FORNECEDOR CONFORME NOTA FISCAL 123', 'D'),
 (6, 3,  7, 'CAIXA GERAL',               '1102.1.01.05.00.0.001',  100.00, 2, 'PAGAMENTO A FORNECEDOR CONFORME NOTA FISCAL 123', 'C'),
 (7, 3, 10, 'BANCO DEMO S.A.',           '1102.1.01.05.01.1.001',  250.00, 2, 'PAGAMENTO A FORNECEDOR CONFORME NOTA FISCAL 123', 'C'),
 (8, 4, 10, 'BANCO DEMO S.A.',           '1102.1.01.05.01.1.001', 1000.00, NULL, 'DEPÓSITO BANCÁRIO', 'D'),
 (9, 4,  7, 'CAIXA GERAL',               '1102.1.01.05.00.0.001', 1000.00, NULL, 'DEPÓSITO BANCÁRIO', 'C');

-- SPED ECD/FCONT (Exportação > SPED): códigos de aglutinação do plano referencial nas
-- contas analíticas (I052, J100, J150) e a conta referencial do FCONT (I051). A conta
-- 6105.1.00.00.00.0.001 fica sem grupo_dre: é a que Plano Referencial lista.
INSERT INTO `ctb`.`plano_contas_referencial` (`id`, `id_empresa`, `descricao`, `somatorio`, `tipo`) VALUES
 ('1.1.01.0', 0, 'DISPONIBILIDADES',    'N', 'BP'),
 ('2.1.01.0', 0, 'FORNECEDORES',        'N', 'BP'),
 ('3.01.0',   0, 'RECEITA OPERACIONAL', 'N', 'DRE');
UPDATE `ctb`.`plano_contas` SET `grupo_bp` = '1.1.01.0' WHERE `id` IN (7, 10);
UPDATE `ctb`.`plano_contas` SET `grupo_bp` = '2.1.01.0' WHERE `id` = 15;
UPDATE `ctb`.`plano_contas` SET `grupo_dre` = '3.01.0' WHERE `id` = 20;
UPDATE `ctb`.`plano_contas` SET `conta_receita_fcont` = `conta_receita_ecd` WHERE `tipo` = 'A';
