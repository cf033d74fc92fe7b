-- Configuration of the EvviTix database: one row of settings read by field name (FindIdFieldValue*).
-- srvlse (the security file's name) and the activation table stay empty: the licence checks stay in force.
CREATE TABLE dtCfCfgn35001 (
    id INT NOT NULL PRIMARY KEY,
    IdLngge VARCHAR(50) NULL,
    srvlse VARCHAR(255) NULL,
    hstnm VARCHAR(255) NULL,
    tpMon VARCHAR(50) NULL,
    tmUpdSttusUsr VARCHAR(50) NULL,
    PymHrSls VARCHAR(50) NULL,
    SpAccntDef VARCHAR(255) NULL,
    CltTblDef VARCHAR(255) NULL,
    CltDtilTblDef VARCHAR(255) NULL,
    CltTblbkDef VARCHAR(255) NULL,
    CltTblByCmpngOn VARCHAR(50) NULL,
    dtCmStff85125 VARCHAR(255) NULL,
    -- Counters of FindNextIdNumber (orders, order names, customers, addresses): the last number used.
    IdOrd VARCHAR(20) NOT NULL DEFAULT '0',
    idCstNm VARCHAR(20) NOT NULL DEFAULT '0',
    idCt VARCHAR(20) NOT NULL DEFAULT '0',
    idaddr VARCHAR(20) NOT NULL DEFAULT '0'
);
INSERT INTO dtCfCfgn35001 (id, IdLngge) VALUES (1, '1');

DELIMITER //
-- All rows of a table, in the order of one of its columns (table and column names as the callers pass them).
CREATE PROCEDURE spGetSQLTablesDetails(IN tblName VARCHAR(100), IN tblOrder VARCHAR(100))
BEGIN
    SET @q = CONCAT('SELECT * FROM `', REPLACE(tblName, '`', ''), '` ORDER BY `', REPLACE(tblOrder, '`', ''), '`');
    PREPARE s FROM @q;
    EXECUTE s;
    DEALLOCATE PREPARE s;
END //
DELIMITER ;
