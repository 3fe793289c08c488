-- Banco de dados do Falcon_Pat: os esquemas de Clas_Main.Integracao, o usuário das configurações
-- (App.config) e as tabelas dos cadastros. Carregar com: mariadb < src/schema.sql
CREATE DATABASE IF NOT EXISTS falcon;
CREATE DATABASE IF NOT EXISTS mcpse_nss;
CREATE USER IF NOT EXISTS 'falcon'@'localhost' IDENTIFIED BY 'falcon';
GRANT ALL PRIVILEGES ON falcon.* TO 'falcon'@'localhost';
GRANT ALL PRIVILEGES ON mcpse_nss.* TO 'falcon'@'localhost';

USE mcpse_nss;

CREATE TABLE IF NOT EXISTS tuc (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_aneel VARCHAR(20) NOT NULL,
  descricao VARCHAR(255) NOT NULL,
  dt_cadastro DATETIME NULL,
  ativo TINYINT(1) NOT NULL DEFAULT 1,
  id_usuario INT NULL,
  ds_usuario VARCHAR(100) NULL,
  data_hora_usuario DATETIME NULL
) ENGINE=InnoDB COMMENT='Tipo de Unidade de Cadastro';

CREATE TABLE IF NOT EXISTS tipo_bem (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_aneel VARCHAR(20) NOT NULL,
  descricao VARCHAR(255) NOT NULL,
  id_tuc INT NOT NULL,
  id_aneel_tuc VARCHAR(20) NOT NULL,
  ds_tuc VARCHAR(255) NOT NULL,
  tb_a2 VARCHAR(64) NULL,
  tb_a3 VARCHAR(64) NULL,
  tb_a4 VARCHAR(64) NULL,
  tb_a5 VARCHAR(64) NULL,
  tb_a6 VARCHAR(64) NULL,
  dt_cadastro DATETIME NULL,
  ativo TINYINT(1) NOT NULL DEFAULT 1,
  id_usuario INT NULL,
  ds_usuario VARCHAR(100) NULL,
  data_hora_usuario DATETIME NULL,
  CONSTRAINT fk_tipo_bem_tuc FOREIGN KEY (id_tuc) REFERENCES tuc (id)
) ENGINE=InnoDB COMMENT='Tipo do Bem';

-- Tabelas de atributos: as colunas base da tuc, cada uma com o seu comentário.
CREATE TABLE IF NOT EXISTS tensao LIKE tuc;
ALTER TABLE tensao COMMENT='Tensão';
CREATE TABLE IF NOT EXISTS fases LIKE tuc;
ALTER TABLE fases COMMENT='Número de Fases';
CREATE TABLE IF NOT EXISTS material LIKE tuc;
ALTER TABLE material COMMENT='Material';
