-- Telephony (L2-L11): the lists of the Recorded Calls and Queue Activities tabs. miroZa's call lists
-- (StartQueryRecordedCalls, StartQueryRecordedCallQueue in frmCMS.37.vb) call the same procedures, so they
-- are made only when no other file made them first.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: cmdFilterCalls_Click (frmLanneRo.25.vb); miroZa: StartQueryRecordedCalls (frmCMS.37.vb)
CREATE PROCEDURE IF NOT EXISTS spGetSQLTable70110CllRcdByDate(IN ptmini DATETIME, IN ptmfin DATETIME)
BEGIN
    -- The calls recorded from ptmini up to (not including) ptmfin.
    SELECT * FROM dtLmCRcd70110 WHERE tmini >= ptmini AND tmini < ptmfin ORDER BY tmini;
END //

-- lannero: cmdFilterCallsQ_Click (frmLanneRo.25.vb); miroZa: StartQueryRecordedCallQueue (frmCMS.37.vb)
CREATE PROCEDURE IF NOT EXISTS spGetSQLTable70112CllQueueByDate(IN pInctmIni DATETIME, IN pInctmFin DATETIME)
BEGIN
    -- The calls queued from pInctmIni up to (not including) pInctmFin.
    SELECT * FROM dtLmCRQu70112 WHERE InctmIni >= pInctmIni AND InctmIni < pInctmFin ORDER BY InctmIni;
END //

DELIMITER ;
