-- Projects Monitor 1.27 : tables de la base de travail (MariaDB 10.11 / MySQL).
-- A charger dans la base choisie (pas de CREATE DATABASE ni de USE ici).
-- Cles des listes : INT UNSIGNED AUTO_INCREMENT (la grille les lit en UInteger).
-- Dates : DATETIME (1900-01-01 y est ecrit). Une seule collation : utf8mb4_general_ci.
-- La base de licence masterdatabase.checkdata (vide) est creee par db.sh.

CREATE TABLE estimates (
  quo_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  quo_customerindex INT NOT NULL DEFAULT 0,
  quo_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  quo_apparentnumber VARCHAR(255) NOT NULL DEFAULT '',
  quo_creationdate DATETIME NULL,
  quo_bounddate DATETIME NULL,
  quo_projectkindnumber INT NOT NULL DEFAULT 0,
  quo_title TEXT NULL,
  quo_visiblestate VARCHAR(10) NOT NULL DEFAULT '',
  quo_comment MEDIUMTEXT NULL,
  quo_lastciphernumber INT NOT NULL DEFAULT 0,
  quo_lastresult VARCHAR(20) NOT NULL DEFAULT '',
  quo_lastamount DOUBLE NOT NULL DEFAULT 0,
  quo_lastcurrency VARCHAR(3) NOT NULL DEFAULT '',
  quo_lastpath VARCHAR(255) NOT NULL DEFAULT '',
  quo_consultkind INT NOT NULL DEFAULT 0,
  quo_doit VARCHAR(10) NOT NULL DEFAULT '',
  quo_competitors TEXT NULL,
  quo_foreman INT NOT NULL DEFAULT 0,
  quo_whogotit INT NOT NULL DEFAULT 0,
  quo_attrib INT NOT NULL DEFAULT 0,
  quo_be INT NOT NULL DEFAULT 0,
  quo_inge INT NOT NULL DEFAULT 0,
  quo_contactincustomer INT NOT NULL DEFAULT 0,
  quo_contactinforeman INT NOT NULL DEFAULT 0,
  quo_contactinbe INT NOT NULL DEFAULT 0,
  quo_contactininge INT NOT NULL DEFAULT 0,
  quo_lastcostengnumber INT NOT NULL DEFAULT 0,
  quo_lastchguser VARCHAR(255) NULL,
  quo_lastchgdate DATETIME NULL,
  quo_free1 VARCHAR(255) NOT NULL DEFAULT '',
  quo_free2 VARCHAR(255) NOT NULL DEFAULT '',
  quo_free3 DECIMAL(18,4) NULL,
  quo_free4 DECIMAL(18,4) NULL,
  quo_receiptdate DATETIME NULL,
  quo_foreignfield1 INT NOT NULL DEFAULT 0,
  quo_expectedmargin DOUBLE NOT NULL DEFAULT 0,
  quo_realmargin DOUBLE NOT NULL DEFAULT 0,
  quo_contractamount DOUBLE NOT NULL DEFAULT 0,
  quo_purchaseordernumber VARCHAR(255) NOT NULL DEFAULT '',
  quo_projectbusinessnumber VARCHAR(255) NOT NULL DEFAULT '',
  quo_ordered VARCHAR(10) NOT NULL DEFAULT '',
  quo_freebinary1 VARCHAR(10) NOT NULL DEFAULT '',
  quo_freebinary2 VARCHAR(10) NOT NULL DEFAULT '',
  quo_freebinary3 VARCHAR(10) NOT NULL DEFAULT '',
  quo_expectedenddate DATETIME NULL,
  quo_realenddate DATETIME NULL,
  quo_orderingdate DATETIME NULL,
  PRIMARY KEY (quo_index),
  KEY (quo_apparentnumber),
  KEY (quo_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE customers (
  cli_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  cli_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  cli_number VARCHAR(25) NOT NULL DEFAULT '',
  cli_company VARCHAR(50) NOT NULL DEFAULT '',
  cli_address VARCHAR(255) NOT NULL DEFAULT '',
  cli_zip_code VARCHAR(20) NOT NULL DEFAULT '',
  cli_city VARCHAR(40) NOT NULL DEFAULT '',
  cli_lastchguser VARCHAR(255) NULL,
  cli_lastchgdate DATETIME NULL,
  cli_free1 VARCHAR(255) NOT NULL DEFAULT '',
  cli_free2 VARCHAR(255) NOT NULL DEFAULT '',
  cli_free3 DECIMAL(18,4) NULL,
  cli_free4 DECIMAL(18,4) NULL,
  PRIMARY KEY (cli_index),
  KEY (cli_number),
  KEY (cli_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE foremen (
  for_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  for_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  for_number VARCHAR(25) NOT NULL DEFAULT '',
  for_company VARCHAR(50) NOT NULL DEFAULT '',
  for_address VARCHAR(255) NOT NULL DEFAULT '',
  for_zip_code VARCHAR(20) NOT NULL DEFAULT '',
  for_city VARCHAR(40) NOT NULL DEFAULT '',
  for_lastchguser VARCHAR(255) NULL,
  for_lastchgdate DATETIME NULL,
  for_free1 VARCHAR(255) NOT NULL DEFAULT '',
  for_free2 VARCHAR(255) NOT NULL DEFAULT '',
  for_free3 DECIMAL(18,4) NULL,
  for_free4 DECIMAL(18,4) NULL,
  PRIMARY KEY (for_index),
  KEY (for_number),
  KEY (for_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Responsables d'affaires (R.A.)
CREATE TABLE ciphers (
  cip_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  cip_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  cip_number VARCHAR(25) NOT NULL DEFAULT '',
  cip_ciphername VARCHAR(75) NOT NULL DEFAULT '',
  cip_gender VARCHAR(20) NOT NULL DEFAULT '',
  cip_location VARCHAR(255) NOT NULL DEFAULT '',
  cip_telephone VARCHAR(20) NOT NULL DEFAULT '',
  cip_email VARCHAR(40) NOT NULL DEFAULT '',
  cip_comment MEDIUMTEXT NULL,
  cip_lastchguser VARCHAR(255) NULL,
  cip_lastchgdate DATETIME NULL,
  cip_free1 VARCHAR(255) NOT NULL DEFAULT '',
  cip_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (cip_index),
  KEY (cip_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Responsables d'etudes
CREATE TABLE costeng (
  cos_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  cos_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  cos_number VARCHAR(25) NOT NULL DEFAULT '',
  cos_costengname VARCHAR(75) NOT NULL DEFAULT '',
  cos_gender VARCHAR(20) NOT NULL DEFAULT '',
  cos_location VARCHAR(255) NOT NULL DEFAULT '',
  cos_telephone VARCHAR(20) NOT NULL DEFAULT '',
  cos_email VARCHAR(40) NOT NULL DEFAULT '',
  cos_comment MEDIUMTEXT NULL,
  cos_lastchguser VARCHAR(255) NULL,
  cos_lastchgdate DATETIME NULL,
  cos_free1 VARCHAR(255) NOT NULL DEFAULT '',
  cos_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (cos_index),
  KEY (cos_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE competitors (
  com_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  com_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  com_number VARCHAR(25) NOT NULL DEFAULT '',
  com_company VARCHAR(50) NOT NULL DEFAULT '',
  com_address VARCHAR(255) NOT NULL DEFAULT '',
  com_zip_code VARCHAR(20) NOT NULL DEFAULT '',
  com_city VARCHAR(40) NOT NULL DEFAULT '',
  com_contact_name VARCHAR(75) NOT NULL DEFAULT '',
  com_gender VARCHAR(20) NOT NULL DEFAULT '',
  com_telephone VARCHAR(20) NOT NULL DEFAULT '',
  com_telefax VARCHAR(20) NOT NULL DEFAULT '',
  com_email VARCHAR(40) NOT NULL DEFAULT '',
  com_comment MEDIUMTEXT NULL,
  com_lastchguser VARCHAR(255) NULL,
  com_lastchgdate DATETIME NULL,
  com_free1 VARCHAR(255) NOT NULL DEFAULT '',
  com_free2 VARCHAR(255) NOT NULL DEFAULT '',
  com_free3 DECIMAL(18,4) NULL,
  com_free4 DECIMAL(18,4) NULL,
  PRIMARY KEY (com_index),
  KEY (com_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Utilisateurs du programme ; us_administrator recoit la chaine 'FALSE'
CREATE TABLE databaseusers (
  us_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  us_username VARCHAR(255) NOT NULL DEFAULT '',
  us_login VARCHAR(100) NOT NULL DEFAULT '',
  us_password VARCHAR(255) NOT NULL DEFAULT '',
  us_administrator VARCHAR(10) NOT NULL DEFAULT 'FALSE',
  us_location VARCHAR(255) NOT NULL DEFAULT '',
  us_settings VARCHAR(255) NOT NULL DEFAULT '',
  us_whoownlevel1 VARCHAR(64) NOT NULL DEFAULT '',
  PRIMARY KEY (us_index),
  KEY (us_login),
  KEY (us_whoownlevel1)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Categories : cle = cle du parent + 4 chiffres
CREATE TABLE customerstree (
  treecli_index VARCHAR(64) NOT NULL,
  treecli_label VARCHAR(255) NOT NULL DEFAULT '',
  treecli_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treecli_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treecli_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE forementree (
  treefor_index VARCHAR(64) NOT NULL,
  treefor_label VARCHAR(255) NOT NULL DEFAULT '',
  treefor_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treefor_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treefor_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE cipherstree (
  treecip_index VARCHAR(64) NOT NULL,
  treecip_label VARCHAR(255) NOT NULL DEFAULT '',
  treecip_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treecip_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treecip_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE competitorstree (
  treecom_index VARCHAR(64) NOT NULL,
  treecom_label VARCHAR(255) NOT NULL DEFAULT '',
  treecom_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treecom_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treecom_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE userstree (
  treeus_index VARCHAR(64) NOT NULL,
  treeus_label VARCHAR(255) NOT NULL DEFAULT '',
  treeus_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treeus_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treeus_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE costengtree (
  treecos_index VARCHAR(64) NOT NULL,
  treecos_label VARCHAR(255) NOT NULL DEFAULT '',
  treecos_free1 VARCHAR(255) NOT NULL DEFAULT '',
  treecos_free2 DECIMAL(18,4) NULL,
  PRIMARY KEY (treecos_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Contacts ; forcus_number / forfor_number = cli_index / for_index du parent
CREATE TABLE contactsincustomer (
  forcus_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  forcus_number INT UNSIGNED NOT NULL DEFAULT 0,
  forcus_contact_name VARCHAR(75) NOT NULL DEFAULT '',
  forcus_gender VARCHAR(20) NOT NULL DEFAULT '',
  forcus_telephone VARCHAR(20) NOT NULL DEFAULT '',
  forcus_telefax VARCHAR(20) NOT NULL DEFAULT '',
  forcus_email VARCHAR(40) NOT NULL DEFAULT '',
  forcus_comment MEDIUMTEXT NULL,
  forcus_lastchguser VARCHAR(255) NULL,
  forcus_lastchgdate DATETIME NULL,
  forcus_free1 VARCHAR(255) NOT NULL DEFAULT '',
  forcus_free2 VARCHAR(255) NOT NULL DEFAULT '',
  forcus_free3 DECIMAL(18,4) NULL,
  forcus_free4 DECIMAL(18,4) NULL,
  PRIMARY KEY (forcus_index),
  KEY (forcus_number)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE contactsinforeman (
  forfor_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  forfor_number INT UNSIGNED NOT NULL DEFAULT 0,
  forfor_contact_name VARCHAR(75) NOT NULL DEFAULT '',
  forfor_gender VARCHAR(20) NOT NULL DEFAULT '',
  forfor_telephone VARCHAR(20) NOT NULL DEFAULT '',
  forfor_telefax VARCHAR(20) NOT NULL DEFAULT '',
  forfor_email VARCHAR(40) NOT NULL DEFAULT '',
  forfor_comment MEDIUMTEXT NULL,
  forfor_lastchguser VARCHAR(255) NULL,
  forfor_lastchgdate DATETIME NULL,
  forfor_free1 VARCHAR(255) NOT NULL DEFAULT '',
  forfor_free2 VARCHAR(255) NOT NULL DEFAULT '',
  forfor_free3 DECIMAL(18,4) NULL,
  forfor_free4 DECIMAL(18,4) NULL,
  PRIMARY KEY (forfor_index),
  KEY (forfor_number)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Listes
CREATE TABLE projectkinds (
  pro_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  pro_projectkindname VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (pro_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE bidkind (
  bid_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  bid_bidname VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (bid_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- lwr_losswin : 'gagnées', 'perdues' ou 'sans suite'
CREATE TABLE losswinreasons (
  lwr_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  lwr_case VARCHAR(255) NOT NULL DEFAULT '',
  lwr_losswin VARCHAR(20) NOT NULL DEFAULT '',
  PRIMARY KEY (lwr_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

CREATE TABLE foreignfields1 (
  fo1_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  fo1_name VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (fo1_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Numerotation des projets : seule la ligne rules_internalindex = 1 est lue
CREATE TABLE rules (
  rules_internalindex INT NOT NULL,
  rules_prefix VARCHAR(50) NOT NULL DEFAULT 'Aucun',
  rules_next VARCHAR(50) NOT NULL DEFAULT 'Aucun',
  rules_suffix VARCHAR(50) NOT NULL DEFAULT 'Aucun',
  rules_number VARCHAR(50) NOT NULL DEFAULT 'Manuel',
  rules_longprefix INT NOT NULL DEFAULT 4,
  rules_longnext INT NOT NULL DEFAULT 4,
  rules_longsuffix INT NOT NULL DEFAULT 4,
  rules_longnumber INT NOT NULL DEFAULT 4,
  PRIMARY KEY (rules_internalindex)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- STATUSMODIFY, DOCSORLINKS, SHOWXTENDED, ROUNDEDLEVEL
CREATE TABLE settings (
  set_variablename VARCHAR(50) NOT NULL,
  set_variablevalue VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (set_variablename)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Programme d'installation des postes clients, par tranches de 64 Ko (upg_index = 1, 2, 3...)
CREATE TABLE upgrade (
  upg_index INT NOT NULL,
  upg_version VARCHAR(20) NOT NULL DEFAULT '',
  upg_remotelink VARCHAR(255) NOT NULL DEFAULT '',
  upge_application LONGBLOB NULL,
  PRIMARY KEY (upg_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;

-- Documents d'un projet : doc_quoindex = quo_index. doc_link 'oui' : doc_name est le
-- chemin du fichier (lien) ; 'non' : le fichier est dans doc_data, par tranches de 64 Ko
-- numerotees doc_chunk = 1, 2, 3... comme dans upgrade.
CREATE TABLE documents (
  doc_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  doc_quoindex INT UNSIGNED NOT NULL DEFAULT 0,
  doc_name VARCHAR(255) NOT NULL DEFAULT '',
  doc_link VARCHAR(10) NOT NULL DEFAULT 'non',
  doc_chunk INT NOT NULL DEFAULT 1,
  doc_data LONGBLOB NULL,
  PRIMARY KEY (doc_index),
  KEY (doc_quoindex)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
