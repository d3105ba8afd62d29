CREATE DATABASE IF NOT EXISTS erp CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'erp'@'localhost' IDENTIFIED BY 'erp';
CREATE USER IF NOT EXISTS 'erp'@'127.0.0.1' IDENTIFIED BY 'erp';
ALTER USER 'erp'@'localhost' IDENTIFIED BY 'erp';
ALTER USER 'erp'@'127.0.0.1' IDENTIFIED BY 'erp';
GRANT ALL ON erp.* TO 'erp'@'localhost';
GRANT ALL ON erp.* TO 'erp'@'127.0.0.1';
FLUSH PRIVILEGES;
USE erp;

-- Library tables
DROP TABLE IF EXISTS ame_sys_config;
CREATE TABLE ame_sys_config (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(500) NULL,
  var_desc VARCHAR(500) NULL
);
INSERT INTO ame_sys_config (var_id, var_name, var_desc) VALUES
  ('IMG_PATH', '', 'Image root folder'),
  ('ATTACH_PATH', '', 'Attachment root folder'),
  ('TAX_BF_DISC', 'FALSE', NULL),
  ('POST_ONE_TIME', 'FALSE', NULL),
  ('STOCK_NEGATIVE', 'FALSE', NULL),
  ('RECEIVE', 'FALSE', NULL),
  ('ISSUE', 'FALSE', NULL),
  ('CLASS', 'FALSE', NULL),
  ('MULTI_CURRENCY', 'FALSE', NULL),
  ('LOT_NUMBER', 'FALSE', NULL),
  ('DEFAULT_VAT', 'FALSE', '10'),
  ('USAGE_SAVE', 'FALSE', NULL),
  ('USAGE_POST', 'FALSE', NULL),
  ('PURCHASE_SAVE', 'FALSE', NULL),
  ('PURCHASE_POST', 'FALSE', NULL);

DROP TABLE IF EXISTS ame_sys_dec;
CREATE TABLE ame_sys_dec (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  int_qty INT NOT NULL DEFAULT 2,
  int_price INT NOT NULL DEFAULT 2
);
INSERT INTO ame_sys_dec VALUES ('DEC_FUN', 2, 2);

DROP TABLE IF EXISTS ame_sys_user_right;
CREATE TABLE ame_sys_user_right (
  var_uid VARCHAR(50) NOT NULL,
  var_form VARCHAR(100) NOT NULL,
  var_permission VARCHAR(50) NOT NULL,
  PRIMARY KEY (var_uid, var_form, var_permission)
);
INSERT INTO ame_sys_user_right (var_uid, var_form, var_permission)
SELECT 'ADMIN', f.f, p.p FROM
  (SELECT 'MT_ITE_MAIN' f UNION ALL SELECT 'FL_SET' UNION ALL SELECT 'FL_COST_SET' UNION ALL SELECT 'MT_ITE') f,
  (SELECT 'Create' p UNION ALL SELECT 'Modify' UNION ALL SELECT 'Erase' UNION ALL SELECT 'SYS_IMPORT'
   UNION ALL SELECT 'SYS_EXPORT' UNION ALL SELECT 'Add' UNION ALL SELECT 'Edit') p;

DROP TABLE IF EXISTS ame_sys_log;
CREATE TABLE ame_sys_log (
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  var_module VARCHAR(100) NULL,
  var_action VARCHAR(50) NULL,
  var_key VARCHAR(100) NULL,
  var_uid VARCHAR(50) NULL,
  dat_created DATETIME NULL
);

DROP TABLE IF EXISTS ame_sys_prefix;
CREATE TABLE ame_sys_prefix (
  var_module_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_module VARCHAR(50) NOT NULL,
  var_format VARCHAR(50) NOT NULL,
  int_next INT NOT NULL DEFAULT 1,
  int_digits INT NOT NULL DEFAULT 5,
  tin_default TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_sys_prefix VALUES ('MT-ITE-MAIN', 'MT-ITE-MAIN', 'ITE-', 1, 5, 1);

-- Item master
DROP TABLE IF EXISTS sm_ite;
CREATE TABLE sm_ite (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  var_groupid VARCHAR(50) NULL,
  var_uomid VARCHAR(50) NULL,
  var_prefix VARCHAR(50) NULL,
  int_typ_det INT NULL,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0,
  var_create VARCHAR(50) NULL,
  dat_created DATETIME NULL,
  var_modify VARCHAR(50) NULL,
  dat_modified DATETIME NULL
);

DROP TABLE IF EXISTS sm_ite_det;
CREATE TABLE sm_ite_det (
  var_id VARCHAR(50) NOT NULL,
  var_code VARCHAR(100) NOT NULL,
  var_option VARCHAR(250) NULL,
  tin_inventory TINYINT(1) NULL,
  var_barcode VARCHAR(100) NULL,
  var_item_code VARCHAR(100) NULL,
  dec_price DECIMAL(18,4) NULL,
  tin_delivery TINYINT(1) NULL,
  dec_min_delivery DECIMAL(18,4) NULL,
  dec_max_delivery DECIMAL(18,4) NULL,
  var_item_id VARCHAR(50) NULL,
  var_image VARCHAR(250) NULL,
  tin_linked TINYINT(1) NULL DEFAULT 0,
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  KEY (var_id)
);

DROP TABLE IF EXISTS sm_ite_attr;
CREATE TABLE sm_ite_attr (
  var_id VARCHAR(50) NOT NULL,
  var_key VARCHAR(250) NULL,
  var_value VARCHAR(500) NULL,
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  KEY (var_id)
);

DROP TABLE IF EXISTS sm_ite_spec;
CREATE TABLE sm_ite_spec (
  var_id VARCHAR(50) NOT NULL,
  var_key VARCHAR(250) NULL,
  var_value VARCHAR(250) NULL,
  var_uom VARCHAR(50) NULL,
  var_qty VARCHAR(50) NULL,
  var_weight VARCHAR(50) NULL,
  var_width VARCHAR(50) NULL,
  var_height VARCHAR(50) NULL,
  var_remark VARCHAR(500) NULL,
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  KEY (var_id)
);

DROP TABLE IF EXISTS sm_ite_thumb;
CREATE TABLE sm_ite_thumb (
  var_web_id VARCHAR(50) NOT NULL,
  var_name VARCHAR(250) NULL,
  tin_isthumb TINYINT(1) NULL DEFAULT 0,
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  KEY (var_web_id)
);

DROP TABLE IF EXISTS sm_ite_opt;
CREATE TABLE sm_ite_opt (
  var_id VARCHAR(50) NOT NULL,
  tin_opt_id INT NOT NULL,
  var_value VARCHAR(250) NOT NULL,
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  KEY (var_id)
);

DROP TABLE IF EXISTS sm_opt;
CREATE TABLE sm_opt (
  tin_id TINYINT NOT NULL PRIMARY KEY,
  var_name VARCHAR(100) NOT NULL
);
INSERT INTO sm_opt VALUES (1, 'Color'), (2, 'Size');

DROP TABLE IF EXISTS sm_opt_det;
CREATE TABLE sm_opt_det (
  int_id INT NOT NULL PRIMARY KEY,
  tin_opt_id TINYINT NOT NULL,
  var_name VARCHAR(100) NOT NULL
);
INSERT INTO sm_opt_det VALUES (101, 1, 'Red'), (102, 1, 'Blue'), (103, 2, 'Small'), (104, 2, 'Large');

DROP TABLE IF EXISTS sm_typ;
CREATE TABLE sm_typ (
  tin_id TINYINT NOT NULL PRIMARY KEY,
  var_name VARCHAR(100) NOT NULL,
  tin_level TINYINT NOT NULL DEFAULT 1
);
INSERT INTO sm_typ VALUES (11, 'Finished Goods', 1), (12, 'Raw Material', 2);

DROP TABLE IF EXISTS sm_typ_det;
CREATE TABLE sm_typ_det (
  int_id INT NOT NULL PRIMARY KEY,
  int_parent INT NOT NULL DEFAULT 0,
  var_name VARCHAR(100) NOT NULL
);
INSERT INTO sm_typ_det VALUES (201, 0, 'Clothing'), (202, 0, 'Shoes'), (203, 201, 'Shirts'), (204, 201, 'Pants');

-- Master data
DROP TABLE IF EXISTS ame_mt_ite;
CREATE TABLE ame_mt_ite (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  var_barcode VARCHAR(100) NULL,
  var_groupid VARCHAR(50) NULL,
  var_uomid VARCHAR(50) NULL,
  dec_price DECIMAL(18,4) NOT NULL DEFAULT 0,
  tin_lot TINYINT(1) NOT NULL DEFAULT 0,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_mt_ite VALUES
  ('INV-001', 'Shirt Red Small', '8850000000011', 'GRO-01', 'PCS', 10, 0, 0),
  ('INV-002', 'Shirt Red Large', '8850000000028', 'GRO-01', 'PCS', 12, 0, 0),
  ('INV-003', 'Shirt Blue Small', '8850000000035', 'GRO-01', 'PCS', 10, 0, 0),
  ('INV-004', 'Shirt Blue Large', '8850000000042', 'GRO-01', 'PCS', 12, 0, 0);

DROP TABLE IF EXISTS ame_mt_ite_gro;
CREATE TABLE ame_mt_ite_gro (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  var_prefix VARCHAR(50) NULL,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_mt_ite_gro VALUES ('GRO-01', 'General', 'MT-ITE-MAIN', 0), ('GRO-02', 'Old Stock', 'MT-ITE-MAIN', 1);

DROP TABLE IF EXISTS ame_mt_uom;
CREATE TABLE ame_mt_uom (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_mt_uom VALUES ('PCS', 'Pieces', 0), ('BOX', 'Box', 1);

DROP TABLE IF EXISTS ame_mt_cur;
CREATE TABLE ame_mt_cur (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0,
  tin_default TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_mt_cur VALUES ('USD', 'US Dollar', 0, 0), ('KHR', 'Khmer Riel', 1, 0);

DROP TABLE IF EXISTS ame_mt_del_zone;
CREATE TABLE ame_mt_del_zone (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  tin_inactive TINYINT(1) NOT NULL DEFAULT 0
);
INSERT INTO ame_mt_del_zone VALUES ('ZONE-A', 'Zone A', 0), ('ZONE-B', 'Zone B', 1);

DROP TABLE IF EXISTS ame_mt_acc_set;
CREATE TABLE ame_mt_acc_set (
  var_type VARCHAR(50) NOT NULL,
  var_groupid VARCHAR(50) NOT NULL DEFAULT 'NA',
  var_subgroupid VARCHAR(50) NOT NULL DEFAULT 'NA',
  var_acc_id VARCHAR(50) NULL,
  PRIMARY KEY (var_type, var_groupid, var_subgroupid)
);
INSERT INTO ame_mt_acc_set VALUES ('ADD_COST', 'NA', 'NA', 'COGS-1');

-- Exactly four columns: FL_COST_SET rebuilds rows positionally from the grid; TEXT columns stay out of the builder's WHERE.
DROP TABLE IF EXISTS ame_sys_add_cost;
CREATE TABLE ame_sys_add_cost (
  var_id INT NOT NULL PRIMARY KEY,
  var_name TEXT NULL,
  var_desc TEXT NULL,
  var_acc_id TEXT NULL
);
INSERT INTO ame_sys_add_cost VALUES
  (1, 'Freight', 'Freight and transport', 'COGS-1'),
  (2, 'Insurance', 'Goods insurance', 'COGS-2'),
  (3, 'Customs', 'Import duty and customs', 'COGS-3');

DROP TABLE IF EXISTS ame_sys_def_acc;
CREATE TABLE ame_sys_def_acc (
  var_id VARCHAR(50) NOT NULL PRIMARY KEY,
  var_name VARCHAR(250) NULL
);
INSERT INTO ame_sys_def_acc VALUES
  ('COGS-1', 'Additional Costing: Freight'),
  ('COGS-2', 'Additional Costing: Insurance'),
  ('COGS-3', 'Additional Costing: Customs');

DROP TABLE IF EXISTS ame_sys_pro_hie;
CREATE TABLE ame_sys_pro_hie (
  int_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  var_name VARCHAR(250) NULL,
  int_parent INT NOT NULL DEFAULT 0,
  tin_level TINYINT NOT NULL DEFAULT 1
);
INSERT INTO ame_sys_pro_hie (int_id, var_name, int_parent, tin_level) VALUES (1, 'All Products', 0, 1);

-- Routines
DROP PROCEDURE IF EXISTS AME_PRO_LOAD_CUR_RATE_DEC;
DROP PROCEDURE IF EXISTS AME_PRO_SYS_PREFIX_CUSTOM;
DROP FUNCTION IF EXISTS AME_FUN_PREFIX_CUSTOM_DEF;
DROP FUNCTION IF EXISTS AME_FUN_PREFIX_CUSTOM;
DROP PROCEDURE IF EXISTS AME_PRO_LOAD_MT_ITE_MAIN;
DROP PROCEDURE IF EXISTS AME_PRO_EXE_MT_ITE_MAIN_DEL_SP;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_ITE_MAIN;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_ITE_GRO;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_UOM;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_ITE_IN_MAIN;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_CUR;
DROP PROCEDURE IF EXISTS AME_PRO_DIALOG_MT_DEL_ZONE;
DROP PROCEDURE IF EXISTS AME_PRO_LOAD_MT_GEN_SET;
DROP PROCEDURE IF EXISTS AME_PRO_EXE_CONFIG_ADV;

DELIMITER $$

CREATE PROCEDURE AME_PRO_LOAD_CUR_RATE_DEC(IN P1 VARCHAR(50), IN P2 VARCHAR(50))
BEGIN
  SELECT int_qty, int_price FROM ame_sys_dec WHERE var_id = P1;
END$$

CREATE PROCEDURE AME_PRO_SYS_PREFIX_CUSTOM()
BEGIN
  SELECT var_module_id AS `Module Id`, var_format AS `Format` FROM ame_sys_prefix ORDER BY var_module_id;
END$$

CREATE FUNCTION AME_FUN_PREFIX_CUSTOM_DEF(P1 VARCHAR(50), P2 VARCHAR(50)) RETURNS VARCHAR(50)
READS SQL DATA
BEGIN
  RETURN (SELECT var_module_id FROM ame_sys_prefix WHERE var_module = P2 ORDER BY tin_default DESC, var_module_id LIMIT 1);
END$$

CREATE FUNCTION AME_FUN_PREFIX_CUSTOM(P1 VARCHAR(50), P2 VARCHAR(50), P3 INT) RETURNS VARCHAR(100)
MODIFIES SQL DATA
BEGIN
  DECLARE v_id VARCHAR(100);
  SELECT CONCAT(var_format, LPAD(int_next, int_digits, '0')) INTO v_id
    FROM ame_sys_prefix WHERE var_module_id = P1 AND var_module = P2;
  IF P3 = 1 THEN
    UPDATE ame_sys_prefix SET int_next = int_next + 1 WHERE var_module_id = P1 AND var_module = P2;
  END IF;
  RETURN v_id;
END$$

CREATE PROCEDURE AME_PRO_LOAD_MT_ITE_MAIN(IN P1 VARCHAR(50), IN P2 VARCHAR(50), IN P3 VARCHAR(50))
BEGIN
  IF P3 = 'ITEM_MAIN_PAGINATION' THEN
    SELECT T1.var_id, COALESCE(T1.var_name, '') AS var_name, COALESCE(T1.var_groupid, '') AS var_groupid,
           COALESCE(T1.var_uomid, '') AS var_uomid, COALESCE(T1.var_prefix, '') AS var_prefix, T1.int_typ_det,
           T1.tin_inactive, COALESCE(G.var_name, '') AS var_group_name, COALESCE(U.var_name, '') AS var_uom_name,
           COALESCE(T.var_name, '') AS var_typ_name, T1.var_create, T1.dat_created, T1.var_modify, T1.dat_modified
      FROM sm_ite T1
      LEFT JOIN ame_mt_ite_gro G ON G.var_id = T1.var_groupid
      LEFT JOIN ame_mt_uom U ON U.var_id = T1.var_uomid
      LEFT JOIN sm_typ T ON T.tin_id = T1.int_typ_det
     WHERE T1.var_id = P1;
    SELECT var_key, var_value FROM sm_ite_attr WHERE var_id = P1 ORDER BY int_id;
    SELECT var_key, var_value, var_uom,
           CAST(COALESCE(NULLIF(var_qty, ''), '0') AS DECIMAL(18,4)) AS dec_qty,
           CAST(COALESCE(NULLIF(var_weight, ''), '0') AS DECIMAL(18,4)) AS dec_weight,
           CAST(COALESCE(NULLIF(var_width, ''), '0') AS DECIMAL(18,4)) AS dec_width,
           CAST(COALESCE(NULLIF(var_height, ''), '0') AS DECIMAL(18,4)) AS dec_height,
           var_remark
      FROM sm_ite_spec WHERE var_id = P1 ORDER BY int_id;
  END IF;

  IF P3 IN ('ITEM_MAIN_PAGINATION', 'ITEM_MAIN_LINK', 'ITEM_MAIN_UNLINK') THEN
    SELECT D.var_code AS `Option Code`, COALESCE(D.var_option, '') AS `Option`,
           COALESCE(D.tin_inventory, 0) AS `Inventory`, COALESCE(D.var_barcode, I.var_barcode, '') AS `Barcode`,
           COALESCE(D.var_item_code, '') AS `Item Code`, COALESCE(D.dec_price, I.dec_price, 0) AS `Price`,
           COALESCE(D.tin_delivery, 0) AS `Delivery`, COALESCE(D.dec_min_delivery, 0) AS `Min Delivery`,
           COALESCE(D.dec_max_delivery, 0) AS `Max Delivery`, COALESCE(D.var_item_id, '') AS `Item ID`,
           COALESCE(D.var_image, '') AS `Image Path`, NULL AS `Generated`, NULL AS `Image`
      FROM sm_ite_det D
      LEFT JOIN ame_mt_ite I ON I.var_id = D.var_item_id
     WHERE D.var_id = P1 AND COALESCE(D.tin_linked, 0) = IF(P3 = 'ITEM_MAIN_UNLINK', 0, 1)
     ORDER BY D.int_id;
  END IF;

  IF P3 = 'ITEM_MAIN_PAGINATION' THEN
    SELECT CAST(0 AS DECIMAL(18,4)) AS dec_qty, CAST(0 AS DECIMAL(18,4)) AS dec_price,
           CAST(0 AS DECIMAL(18,4)) AS dec_min, CAST(0 AS DECIMAL(18,4)) AS dec_max,
           CAST(0 AS DECIMAL(18,4)) AS dec_amount, '' AS var_uomid, '' AS var_remark
      FROM DUAL WHERE 1 = 0;
    SELECT '' AS var_code, '' AS var_name, '' AS var_uomid, CAST(0 AS DECIMAL(18,4)) AS dec_qty,
           '' AS var_c4, '' AS var_c5, '' AS var_c6, '' AS var_c7, '' AS var_c8, '' AS var_c9
      FROM DUAL WHERE 1 = 0;
  ELSEIF P3 = 'ITEM_MAIN_ADD_REMOVE_ATTRIBUTE' THEN
    SELECT CAST(int_typ_det AS CHAR) AS var_tag FROM sm_ite WHERE var_id = P1 AND int_typ_det IS NOT NULL;
    SELECT CAST(tin_id AS CHAR) AS var_tag FROM sm_typ WHERE 1 = 0;
    SELECT CAST(tin_id AS CHAR) AS var_tag, 0 AS int_index FROM sm_opt WHERE 1 = 0;
    SELECT COALESCE((SELECT var_name FROM ame_sys_config WHERE var_id = 'IMG_PATH'), '') AS var_img_path;
    SELECT A.tin_opt_id, D.int_id, A.var_value FROM sm_ite_opt A
      LEFT JOIN sm_opt_det D ON D.tin_opt_id = A.tin_opt_id AND D.var_name = A.var_value
     WHERE A.var_id = P1 ORDER BY A.tin_opt_id, A.int_id;
  END IF;
END$$

CREATE PROCEDURE AME_PRO_EXE_MT_ITE_MAIN_DEL_SP(IN P1 VARCHAR(50), IN P2 VARCHAR(50), IN P3 VARCHAR(50), IN P4 TEXT)
BEGIN
  DECLARE v_list TEXT;
  DECLARE v_code VARCHAR(100);
  IF P3 = 'ITEM_MAIN_INSERT' THEN
    DELETE FROM sm_ite_det WHERE var_id = P1 AND COALESCE(tin_linked, 0) = 0;
    DELETE FROM sm_ite_attr WHERE var_id = P1;
    DELETE FROM sm_ite_spec WHERE var_id = P1;
    DELETE FROM sm_ite_thumb WHERE var_web_id = P1;
  ELSEIF P3 = 'ITEM_MAIN_DELETE' THEN
    DELETE FROM sm_ite_det WHERE var_id = P1;
    DELETE FROM sm_ite_attr WHERE var_id = P1;
    DELETE FROM sm_ite_spec WHERE var_id = P1;
    DELETE FROM sm_ite_thumb WHERE var_web_id = P1;
    DELETE FROM sm_ite_opt WHERE var_id = P1;
    DELETE FROM sm_ite WHERE var_id = P1;
  ELSEIF P3 IN ('ITEM_MAIN_LINK', 'ITEM_MAIN_UNLINK') THEN
    SET v_list = REPLACE(COALESCE(P4, ''), '''', '');
    UPDATE sm_ite_det SET tin_linked = IF(P3 = 'ITEM_MAIN_LINK', 1, 0)
     WHERE var_id = P1 AND FIND_IN_SET(var_code, v_list) > 0;
    IF P3 = 'ITEM_MAIN_LINK' AND EXISTS (SELECT 1 FROM sm_ite WHERE var_id = P1) THEN
      WHILE v_list <> '' DO
        SET v_code = SUBSTRING_INDEX(v_list, ',', 1);
        SET v_list = IF(LOCATE(',', v_list) > 0, SUBSTRING(v_list, LOCATE(',', v_list) + 1), '');
        IF v_code <> '' AND NOT EXISTS (SELECT 1 FROM sm_ite_det WHERE var_id = P1 AND var_code = v_code) THEN
          INSERT INTO sm_ite_det (var_id, var_code, tin_linked) VALUES (P1, v_code, 1);
        END IF;
      END WHILE;
    END IF;
  ELSEIF P3 = 'ITEM_MAIN_INSERT_ATTRIBUTE' THEN
    INSERT INTO sm_ite_opt (var_id, tin_opt_id, var_value)
    SELECT P1, SUBSTRING_INDEX(P4, ';', 1), SUBSTRING(P4, LOCATE(';', P4) + 1) FROM DUAL
     WHERE NOT EXISTS (SELECT 1 FROM sm_ite_opt WHERE var_id = P1 AND tin_opt_id = SUBSTRING_INDEX(P4, ';', 1)
                        AND var_value = SUBSTRING(P4, LOCATE(';', P4) + 1));
  ELSEIF P3 = 'ITEM_MAIN_DELETE_ATTRIBUTE' THEN
    DELETE FROM sm_ite_opt WHERE var_id = P1 AND tin_opt_id = SUBSTRING_INDEX(P4, ';', 1)
       AND var_value = SUBSTRING(P4, LOCATE(';', P4) + 1);
  END IF;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_ITE_MAIN(IN P1 VARCHAR(250), IN P2 VARCHAR(10))
BEGIN
  DECLARE v_s VARCHAR(250) DEFAULT IF(P1 = '***NEW***', '', COALESCE(P1, ''));
  SELECT T1.var_id AS `Item ID`, COALESCE(T1.var_name, '') AS `Item Name`, COALESCE(T1.var_groupid, '') AS `Item Group`,
         COALESCE(T1.var_uomid, '') AS `UOM`, T1.tin_inactive AS `Inactive`
    FROM sm_ite T1
   WHERE (T1.var_id LIKE CONCAT('%', v_s, '%') OR T1.var_name LIKE CONCAT('%', v_s, '%'))
     AND (P2 <> 'TRUE' OR T1.tin_inactive = 0)
   ORDER BY T1.var_id;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_ITE_GRO(IN P1 VARCHAR(250), IN P2 VARCHAR(10))
BEGIN
  SELECT var_id AS `Group ID`, COALESCE(var_name, '') AS `Group Name`, COALESCE(var_prefix, '') AS `Prefix Number`
    FROM ame_mt_ite_gro
   WHERE (var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') OR var_name LIKE CONCAT('%', COALESCE(P1, ''), '%'))
     AND (P2 <> 'TRUE' OR tin_inactive = 0)
   ORDER BY var_id;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_UOM(IN P1 VARCHAR(250), IN P2 VARCHAR(10))
BEGIN
  SELECT var_id AS `UOM ID`, COALESCE(var_name, '') AS `UOM Name`
    FROM ame_mt_uom
   WHERE (var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') OR var_name LIKE CONCAT('%', COALESCE(P1, ''), '%'))
     AND (P2 <> 'TRUE' OR tin_inactive = 0)
   ORDER BY var_id;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_ITE_IN_MAIN(IN P1 VARCHAR(250), IN P2 VARCHAR(10), IN P3 VARCHAR(10),
                                               IN P4 VARCHAR(50), IN P5 TEXT, IN P6 VARCHAR(10))
BEGIN
  SELECT I.var_id AS `Item ID`, COALESCE(I.var_name, '') AS `Item Name`, COALESCE(I.var_barcode, '') AS `Barcode`,
         COALESCE(I.var_uomid, '') AS `UOM`, I.dec_price AS `Price`
    FROM ame_mt_ite I
   WHERE (I.var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') OR I.var_name LIKE CONCAT('%', COALESCE(P1, ''), '%'))
     AND (P2 <> 'TRUE' OR I.tin_inactive = 0)
     AND FIND_IN_SET(I.var_id, REPLACE(COALESCE(P5, ''), '''', '')) = 0
     AND NOT EXISTS (SELECT 1 FROM sm_ite_det D WHERE D.var_item_id = I.var_id AND D.var_id <> COALESCE(P4, ''))
   ORDER BY I.var_id;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_CUR(IN P1 VARCHAR(250), IN P2 VARCHAR(10))
BEGIN
  SELECT var_id AS `Currency ID`, COALESCE(var_name, '') AS `Currency Name`
    FROM ame_mt_cur
   WHERE (var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') OR var_name LIKE CONCAT('%', COALESCE(P1, ''), '%'))
     AND (P2 <> 'TRUE' OR tin_inactive = 0)
   ORDER BY var_id;
END$$

CREATE PROCEDURE AME_PRO_DIALOG_MT_DEL_ZONE(IN P1 VARCHAR(250), IN P2 VARCHAR(10))
BEGIN
  SELECT var_id AS `Zone ID`, COALESCE(var_name, '') AS `Zone Name`
    FROM ame_mt_del_zone
   WHERE (var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') OR var_name LIKE CONCAT('%', COALESCE(P1, ''), '%'))
     AND (P2 <> 'TRUE' OR tin_inactive = 0)
   ORDER BY var_id;
END$$

CREATE PROCEDURE AME_PRO_LOAD_MT_GEN_SET()
BEGIN
  SELECT var_type, var_groupid, var_subgroupid, var_acc_id FROM ame_mt_acc_set ORDER BY var_type;
  SELECT var_id AS `ID`, var_name AS `Type of Additional COGS`, var_desc AS `Description`, var_acc_id AS `Account`
    FROM ame_sys_add_cost ORDER BY var_id;
  SELECT var_id, var_name FROM ame_sys_config
   WHERE var_id IN ('TAX_BF_DISC', 'POST_ONE_TIME', 'STOCK_NEGATIVE', 'RECEIVE', 'ISSUE', 'CLASS', 'MULTI_CURRENCY',
                    'LOT_NUMBER', 'DEFAULT_VAT', 'USAGE_SAVE', 'USAGE_POST', 'PURCHASE_SAVE', 'PURCHASE_POST');
END$$

CREATE PROCEDURE AME_PRO_EXE_CONFIG_ADV(IN P2 VARCHAR(10), IN P3 VARCHAR(10), IN P4 VARCHAR(10), IN P5 VARCHAR(10),
                                        IN P6 VARCHAR(10), IN P7 VARCHAR(10), IN P8 VARCHAR(10), IN P13 VARCHAR(10),
                                        IN P14 VARCHAR(10), IN P15 VARCHAR(10), IN P16 VARCHAR(10), IN P17 VARCHAR(10),
                                        IN P18 VARCHAR(10))
BEGIN
  UPDATE ame_sys_config SET var_name = CASE var_id
      WHEN 'TAX_BF_DISC' THEN P2 WHEN 'POST_ONE_TIME' THEN P3 WHEN 'STOCK_NEGATIVE' THEN P4
      WHEN 'RECEIVE' THEN P5 WHEN 'ISSUE' THEN P6 WHEN 'CLASS' THEN P7 WHEN 'MULTI_CURRENCY' THEN P8
      WHEN 'LOT_NUMBER' THEN P13 WHEN 'DEFAULT_VAT' THEN P14 WHEN 'USAGE_SAVE' THEN P15
      WHEN 'USAGE_POST' THEN P16 WHEN 'PURCHASE_SAVE' THEN P17 WHEN 'PURCHASE_POST' THEN P18 END
   WHERE var_id IN ('TAX_BF_DISC', 'POST_ONE_TIME', 'STOCK_NEGATIVE', 'RECEIVE', 'ISSUE', 'CLASS', 'MULTI_CURRENCY',
                    'LOT_NUMBER', 'DEFAULT_VAT', 'USAGE_SAVE', 'USAGE_POST', 'PURCHASE_SAVE', 'PURCHASE_POST');
END$$

DELIMITER ;
