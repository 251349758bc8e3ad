-- User catalogue of DrareDor (clsUSERS.vb, ctlUsers.vb, BD.vb defaults).
-- Run the server with lower_case_table_names=1 (NOTES.md); table names are written in upper case here.
-- user_password and INFO.PWD hold FuncionEncriptacion.EncriptarStr text (U+0091..U+00F7): utf8mb4, compared exactly (utf8mb4_bin).
-- No rows: users, models and their passwords are added by the administrator.
CREATE DATABASE IF NOT EXISTS DORVANEX_USERS CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE DORVANEX_USERS;

CREATE TABLE IF NOT EXISTS USERS (
  USERS_ID INT NOT NULL PRIMARY KEY,
  User_Login VARCHAR(64) NOT NULL,
  user_password VARCHAR(255) CHARACTER SET utf8mb4 COLLATE utf8mb4_bin NOT NULL,
  user_level INT NOT NULL DEFAULT 0,
  user_name VARCHAR(255) NOT NULL DEFAULT '',
  empresa VARCHAR(255) NOT NULL DEFAULT '',
  OUTL_ID INT NOT NULL DEFAULT 0,
  user_last_save DATETIME NULL,
  user_email VARCHAR(255) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS INFO (
  ID INT NOT NULL PRIMARY KEY,
  APP_ID INT NOT NULL DEFAULT 1,
  Name VARCHAR(64) NOT NULL,
  SOURCE VARCHAR(255) NOT NULL,
  UID VARCHAR(64) NOT NULL,
  PWD VARCHAR(255) CHARACTER SET utf8mb4 COLLATE utf8mb4_bin NOT NULL,
  PORT INT NOT NULL DEFAULT 3306
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS USERS_MODEL (
  USER_ID INT NOT NULL,
  MODEL_ID INT NOT NULL,
  PRIMARY KEY (USER_ID, MODEL_ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- The catalogue account that BD.vb logs in with.
CREATE USER IF NOT EXISTS '<DB_USER>'@'localhost' IDENTIFIED BY '<DB_PASSWORD>';
GRANT SELECT, UPDATE ON DORVANEX_USERS.* TO '<DB_USER>'@'localhost';
