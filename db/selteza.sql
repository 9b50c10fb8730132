-- Framework database selteza: users, menu-permission profiles, menu structure, audit trail. Every statement is re-runnable.
CREATE DATABASE IF NOT EXISTS selteza CHARACTER SET utf8mb4;
-- Users and profiles
CREATE TABLE IF NOT EXISTS selteza.usuarios (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, nome VARCHAR(100), login VARCHAR(30) UNIQUE, senha VARCHAR(50),
  perfil_menus INT NOT NULL DEFAULT 0, ativo TINYINT(1) NOT NULL DEFAULT 1);
INSERT IGNORE INTO selteza.usuarios (id, nome, login, senha, perfil_menus, ativo) VALUES (1, 'Administrador', 'admin', 'admin', 1, 1);
CREATE TABLE IF NOT EXISTS selteza.permissao_menu (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, descricao VARCHAR(100) UNIQUE);
INSERT IGNORE INTO selteza.permissao_menu (id, descricao) VALUES (1, 'Administrador'), (2, 'Consulta');
CREATE TABLE IF NOT EXISTS selteza.permissao_menu_det (id_detalhe INT NOT NULL AUTO_INCREMENT PRIMARY KEY, id_permissao INT, id_sistema INT, name VARCHAR(150),
  habilitado TINYINT(1) NOT NULL DEFAULT 1, UNIQUE KEY (id_permissao, id_sistema, name));
-- Menu structure and audit trail
CREATE TABLE IF NOT EXISTS selteza.menus_sistema (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, id_sistema INT, name VARCHAR(150), texto VARCHAR(150),
  name_pai VARCHAR(150), ordem INT, UNIQUE KEY (id_sistema, name));
CREATE TABLE IF NOT EXISTS selteza.rastreamento (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, id_sistema INT, id_usuario INT, data_hora DATETIME,
  descricao VARCHAR(255), computador VARCHAR(100));
