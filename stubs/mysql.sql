-- Stand-in for the maker's MySQL servers (MariaDB on this machine): the databases, users
-- and tables that the program's connection strings and SQL name.
-- Online registration (ControlloOnLine).
CREATE DATABASE IF NOT EXISTS DATABASE_NAME;
CREATE USER IF NOT EXISTS 'DATABASE_USER'@'localhost' IDENTIFIED BY 'DATABASE_PASSWORD';
CREATE USER IF NOT EXISTS 'DATABASE_USER'@'%' IDENTIFIED BY 'DATABASE_PASSWORD';
GRANT ALL ON DATABASE_NAME.* TO 'DATABASE_USER'@'localhost';
GRANT ALL ON DATABASE_NAME.* TO 'DATABASE_USER'@'%';
CREATE TABLE IF NOT EXISTS DATABASE_NAME.Utenze (ID INT AUTO_INCREMENT PRIMARY KEY, Numero VARCHAR(50), Prodotto VARCHAR(255), Data DATE, DEMO VARCHAR(20), Vers VARCHAR(20), PrimaData DATE);
CREATE TABLE IF NOT EXISTS DATABASE_NAME.Permessi (Identificativo VARCHAR(50), Sbloccato VARCHAR(20), Data DATE);
-- Ricerca On Line: the shared table of network 1 (host, database, user and password are the
-- values of Table19 'ROL'; the network is ReteOnLine's ID).
CREATE DATABASE IF NOT EXISTS RicercaOnLine;
CREATE USER IF NOT EXISTS 'rol'@'localhost' IDENTIFIED BY 'rol';
CREATE USER IF NOT EXISTS 'rol'@'%' IDENTIFIED BY 'rol';
GRANT ALL ON RicercaOnLine.* TO 'rol'@'localhost';
GRANT ALL ON RicercaOnLine.* TO 'rol'@'%';
CREATE TABLE IF NOT EXISTS RicercaOnLine.TAB1 (ID INT AUTO_INCREMENT PRIMARY KEY, Qt INT, CodBar VARCHAR(50), `Desc` VARCHAR(255), NomeLocale VARCHAR(255), Data DATE);
