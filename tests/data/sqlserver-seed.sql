-- Seed of the SQL Server stand-in (stubs/SqlServer): the sample instance on localhost.
-- "-- database: A, B" runs the following block in each named database; block "sys" is the instance
-- catalogue (sys.-qualified), attached as schema sys to every connection. Sizes are in 8 KB pages.
-- database: sys
CREATE TABLE sys.sql_logins (name TEXT COLLATE NOCASE, password TEXT, default_database_name TEXT);
INSERT INTO sys.sql_logins VALUES ('t1prod', 'Prod#Pass1', 'T1PROD'), ('t1arc', 'Arc#Pass1', 'T1ARC'),
  ('prprod', 'Pr#Pass1', 'PRPROD'), ('t1test', 'Test#Pass1', 'T1TEST'), ('ecmprod', 'Ecm#Pass1', 'ECMPROD');
CREATE TABLE sys.server_properties (name TEXT COLLATE NOCASE, value TEXT);
INSERT INTO sys.server_properties VALUES ('ProductVersion', '13.0.5026.0'), ('ProductLevel', 'SP2'),
  ('Collation', 'Latin1_General_CI_AS'), ('Edition', 'Standard Edition (64-bit)'),
  ('@@VERSION', 'Microsoft SQL Server 2016 (SP2) (KB4052908) - 13.0.5026.0 (X64) ' || char(10, 9) ||
   'Mar 18 2018 09:11:49 ' || char(10, 9) || 'Copyright (c) Microsoft Corporation' || char(10, 9) ||
   'Standard Edition (64-bit) on Windows Server 2016 Standard 10.0 <X64> (Build 14393: ) (Hypervisor)' || char(10));
CREATE TABLE sys.configurations (configuration_id INT, name TEXT COLLATE NOCASE, value INT, value_in_use INT);
INSERT INTO sys.configurations VALUES (1543, 'min server memory (MB)', 0, 16),
  (1544, 'max server memory (MB)', 2147483647, 2147483647), (1539, 'max degree of parallelism', 0, 0);
CREATE TABLE sys.databases (database_id INT, name TEXT COLLATE NOCASE, compatibility_level INT, collation_name TEXT,
  is_read_committed_snapshot_on BIT, recovery_model_desc TEXT, is_auto_create_stats_on BIT,
  is_auto_update_stats_on BIT, is_ansi_nulls_on BIT, is_fulltext_enabled BIT);
INSERT INTO sys.databases VALUES
  (1, 'master', 130, 'Latin1_General_CI_AS', 0, 'SIMPLE', 1, 1, 0, 0),
  (2, 'tempdb', 130, 'Latin1_General_CI_AS', 0, 'SIMPLE', 1, 1, 0, 0),
  (3, 'model', 130, 'Latin1_General_CI_AS', 0, 'FULL', 1, 1, 0, 0),
  (4, 'msdb', 130, 'Latin1_General_CI_AS', 0, 'SIMPLE', 1, 1, 0, 0),
  (5, 'T1PROD', 130, 'Latin1_General_CI_AS', 1, 'FULL', 1, 1, 1, 1),
  (6, 'T1ARC', 130, 'Latin1_General_CI_AS', 1, 'SIMPLE', 1, 1, 1, 0),
  (7, 'PRPROD', 110, 'Latin1_General_CI_AS', 0, 'FULL', 1, 0, 1, 1),
  (8, 'T1TEST', 130, 'Latin1_General_CI_AS', 1, 'SIMPLE', 1, 1, 1, 1),
  (9, 'ECMPROD', 120, 'SQL_Latin1_General_CP1_CI_AS', 1, 'FULL', 1, 1, 1, 1);
CREATE TABLE sys.master_files (database_id INT, file_id INT, type_desc TEXT, name TEXT, physical_name TEXT, size INT);
INSERT INTO sys.master_files VALUES
  (5, 1, 'ROWS', 'T1PROD', 'D:\MSSQL\DATA\T1PROD.mdf', 1280000), (5, 2, 'LOG', 'T1PROD_log', 'L:\MSSQL\LOG\T1PROD_log.ldf', 256000),
  (5, 3, 'ROWS', 'T1PROD_2', 'D:\MSSQL\DATA\T1PROD_2.ndf', 640000),
  (6, 1, 'ROWS', 'T1ARC', 'D:\MSSQL\DATA\T1ARC.mdf', 384000), (6, 2, 'LOG', 'T1ARC_log', 'L:\MSSQL\LOG\T1ARC_log.ldf', 12800),
  (7, 1, 'ROWS', 'PRPROD', 'D:\MSSQL\DATA\PRPROD.mdf', 192000), (7, 2, 'LOG', 'PRPROD_log', 'L:\MSSQL\LOG\PRPROD_log.ldf', 64000),
  (8, 1, 'ROWS', 'T1TEST', 'D:\MSSQL\DATA\T1TEST.mdf', 640000), (8, 2, 'LOG', 'T1TEST_log', 'L:\MSSQL\LOG\T1TEST_log.ldf', 25600),
  (9, 1, 'ROWS', 'ECMPROD', 'E:\MSSQL\DATA\ECMPROD.mdf', 320000), (9, 2, 'LOG', 'ECMPROD_log', 'E:\MSSQL\LOG\ECMPROD_log.ldf', 32000);

-- database: T1PROD, T1TEST, ECMPROD
CREATE TABLE tbprt_printer_ctl (PRT_NAME NVARCHAR(30), PRT_DESCR NVARCHAR(60), PHYSICAL_NAME NVARCHAR(128),
  ALT_PHYSICAL_NAME NVARCHAR(128), ENABLED_IND CHAR(1));
CREATE TABLE TBDPS_SVR_CTL (SERVER_NAME NVARCHAR(30), NETWORK_ADDR NVARCHAR(60), STATUS_IND CHAR(1));
CREATE TABLE TBDPS_SVR_DP (SERVER_NAME NVARCHAR(30), QUEUE_NAME NVARCHAR(30), DP_ID INT);
CREATE TABLE TBCCT_PARAMS (MAILBOX_USERNAME NVARCHAR(60), MAILBOX_ADDRESS NVARCHAR(120), MAILBOX_DISPLAY_NAME NVARCHAR(60),
  SMTP_HOST NVARCHAR(60), SMTP_PORT INT, ENABLE_SSL_SEND CHAR(1), ENABLE_AUTH_SEND CHAR(1), POP3_HOST NVARCHAR(60),
  POP3_PORT INT, IMAP4_HOST NVARCHAR(60), IMAP4_PORT INT, ENABLE_SSL_RECEIVE CHAR(1), ENABLE_AUTH_RECEIVE CHAR(1));
CREATE TABLE F1_DIRCD_CTL (DIR_CODE NVARCHAR(20), DIR_PATH NVARCHAR(255), SYSTEM_FLAG CHAR(1));

-- database: T1PROD
INSERT INTO tbprt_printer_ctl VALUES ('FINANCE', 'Finance laser', '\\localhost\FIN-LASER-01', '\\localhost\FIN-LASER-02', 'Y'),
  ('PAYROLL', 'Payroll cheques', '\\localhost\PAY-MICR', NULL, 'Y'), ('OLDLASER', 'Retired printer', '\\localhost\OLD-01', NULL, 'N');
INSERT INTO TBDPS_SVR_CTL VALUES ('DPPROD1', 'localhost', 'A'), ('DPPROD2', 'localhost', 'A'), ('DPSPARE', '', 'I'), ('DPOLD', NULL, 'I');
INSERT INTO TBDPS_SVR_DP VALUES ('DPPROD1', 'DEFAULT', 1), ('DPPROD1', 'REPORTS', 2), ('DPPROD2', 'BATCH', 1),
  ('DPSPARE', 'DEFAULT', 1), ('DPOLD', 'DEFAULT', 1);
INSERT INTO TBCCT_PARAMS VALUES ('t1connect', 't1connect@prod.example.com', 'T1 Connect PROD', 'smtp.example.com', 587, 'Y', 'Y',
  'pop.example.com', 995, 'imap.example.com', 993, 'Y', 'Y');
INSERT INTO F1_DIRCD_CTL VALUES ('DATA', '\\localhost\T1Data\PROD', 'D'), ('CUSTOM', 'D:\TechOne\PROD\Custom', 'C'),
  ('SYSTEM', 'Y:\TechOne\PROD\System', 'Y'), ('REPORTS', '..\Reports', 'N'), ('TEMP', 'D:\TechOne\PROD\..\Temp', 'C'),
  ('EXPORT', '\\localhost\Exports\PROD', 'N'), ('WORK', 'Work', 'N');

-- database: T1TEST
INSERT INTO tbprt_printer_ctl VALUES ('TESTPRT', 'Test printer', '\\localhost\TEST-LASER', NULL, 'Y');
INSERT INTO TBDPS_SVR_CTL VALUES ('DPTEST1', 'localhost', 'A');
INSERT INTO TBDPS_SVR_DP VALUES ('DPTEST1', 'DEFAULT', 1);
INSERT INTO TBCCT_PARAMS VALUES ('t1connect.test', 't1connect@test.example.com', 'T1 Connect TEST', 'smtp.example.com', 25, 'N', 'N',
  'pop.example.com', 110, '', NULL, 'N', 'Y');
INSERT INTO F1_DIRCD_CTL VALUES ('DATA', '\\localhost\T1Data\TEST', 'D'), ('CUSTOM', 'D:\TechOne\TEST\Custom', 'C'),
  ('REPORTS', '..\..\Reports', 'N');

-- database: ECMPROD
INSERT INTO F1_DIRCD_CTL VALUES ('ECMDATA', 'E:\ECM\Data', 'D');
CREATE TABLE setting (settingid INT, description NVARCHAR(255));
CREATE TABLE usetting (settingid INT, settingvalue NVARCHAR(255));
CREATE TABLE drive (driveid INT, sharename NVARCHAR(60), localname NVARCHAR(255));
INSERT INTO setting VALUES (1, 'URL for the rendering server'), (2, 'Default document store');
INSERT INTO usetting VALUES (1, 'http://localhost:8080/Rendering'), (2, 'E:\ECM\Store');
INSERT INTO drive VALUES (1, 'Temp Print Location', 'E:\ECM\TempPrint'), (2, 'Document Store', 'E:\ECM\Store');
