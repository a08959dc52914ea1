-- Stands in for SQL Server's catalog views that the module queries: sys.objects, sys.columns,
-- sys.databases, sys.syscolumns (views in MariaDB's own sys schema, which the module's
-- sys.xxx names reach as written) and sysobjects, syscomments (views in the database this
-- script runs in). Each lists the objects of the caller's current database: DATABASE() in a
-- view is the database of the session that queries it. Object ids are table names.
-- Run once with each database as the current one; CREATE OR REPLACE keeps it repeatable.

CREATE OR REPLACE VIEW sys.`objects` AS
SELECT TABLE_NAME AS object_id,
       TABLE_NAME AS name,
       CASE TABLE_TYPE WHEN 'VIEW' THEN 'V' ELSE 'U' END AS type
FROM information_schema.TABLES
WHERE TABLE_SCHEMA = DATABASE();

-- max_length as SQL Server gives it for varchar: the declared length, -1 for the long types.
CREATE OR REPLACE VIEW sys.`columns` AS
SELECT TABLE_NAME AS object_id,
       COLUMN_NAME AS name,
       ORDINAL_POSITION AS column_id,
       CASE WHEN CHARACTER_MAXIMUM_LENGTH > 8000 THEN -1 ELSE CHARACTER_MAXIMUM_LENGTH END AS max_length,
       CASE IS_NULLABLE WHEN 'YES' THEN 1 ELSE 0 END AS is_nullable
FROM information_schema.COLUMNS
WHERE TABLE_SCHEMA = DATABASE();

-- MariaDB has no read-only databases.
CREATE OR REPLACE VIEW sys.`databases` AS
SELECT SCHEMA_NAME AS name,
       0 AS is_read_only
FROM information_schema.SCHEMATA;

-- cdefault names the column's default in syscomments, NULL when it has none.
CREATE OR REPLACE VIEW sys.`syscolumns` AS
SELECT TABLE_NAME AS id,
       COLUMN_NAME AS name,
       ORDINAL_POSITION AS colid,
       CASE WHEN CHARACTER_MAXIMUM_LENGTH > 8000 THEN -1 ELSE CHARACTER_MAXIMUM_LENGTH END AS length,
       CASE WHEN COLUMN_DEFAULT IS NULL OR COLUMN_DEFAULT = 'NULL' THEN NULL
            ELSE CONCAT(TABLE_NAME, '.', COLUMN_NAME) END AS cdefault
FROM information_schema.COLUMNS
WHERE TABLE_SCHEMA = DATABASE();

CREATE OR REPLACE VIEW sysobjects AS
SELECT TABLE_NAME AS id,
       TABLE_NAME AS name,
       CASE TABLE_TYPE WHEN 'VIEW' THEN 'V' ELSE 'U' END AS xtype
FROM information_schema.TABLES
WHERE TABLE_SCHEMA = DATABASE();

CREATE OR REPLACE VIEW syscomments AS
SELECT CONCAT(TABLE_NAME, '.', COLUMN_NAME) AS id,
       COLUMN_DEFAULT AS text
FROM information_schema.COLUMNS
WHERE TABLE_SCHEMA = DATABASE()
  AND COLUMN_DEFAULT IS NOT NULL AND COLUMN_DEFAULT <> 'NULL';
