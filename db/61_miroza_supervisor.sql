-- miroZa supervisor jobs: recorded and queue call lists and their history, supervised calls (quality
-- review), queue calls handed to an agent, the queue list of waiting calls, monitoring flags, break options and
-- the columns of the status board.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- Recorded calls moved out by the day close (history of dtLmCRcd70110).
CREATE TABLE dtLmCRcR70110 LIKE dtLmCRcd70110;

-- Queue calls a supervisor handed to an agent's extension (drag and drop on the status board).
CREATE TABLE dtLmCFwd70116 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    ExtNo VARCHAR(20) NULL,
    Grp VARCHAR(80) NULL,
    frwd INT NOT NULL DEFAULT 0,
    slsmId VARCHAR(6) NULL,
    dt DATETIME NULL
);

-- Calls a supervisor listened to, with the valuation and note of the review.
CREATE TABLE dtLmSpCl70118 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    slsmId VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    cab VARCHAR(80) NULL,
    hstnm VARCHAR(80) NULL,
    ExtNo VARCHAR(20) NULL,
    Grp VARCHAR(80) NULL,
    spvsrId VARCHAR(6) NULL,
    spvsrn VARCHAR(80) NULL,
    vltn VARCHAR(30) NULL,
    nte VARCHAR(255) NULL,
    dt DATETIME NULL
);

-- Monitoring of an agent's host by a supervisor (cmdConnect, cmdDisconnect, cmdTakeCall, cmdTakeCallCut): the
-- switch arrives as 'True'/'False' text, as SQL Server takes it for a bit.
ALTER TABLE dtLmInfo70102 MODIFY COLUMN MonOn VARCHAR(5) NULL;
ALTER TABLE dtLmInfo70102 ADD COLUMN IF NOT EXISTS trnfrExt VARCHAR(20) NULL;
ALTER TABLE dtLmInfo70102 ADD COLUMN IF NOT EXISTS trnfrCll INT NULL;
ALTER TABLE dtLmInfo70102 ADD COLUMN IF NOT EXISTS trnfrCllMnOn INT NULL;
ALTER TABLE dtLmInfo70102 ADD COLUMN IF NOT EXISTS MnPortLstn VARCHAR(10) NULL;
ALTER TABLE dtLmInfo70102 ADD COLUMN IF NOT EXISTS MnIpAddr VARCHAR(40) NULL;

-- Login time is paid at the staff schedule's rates (CalculateLoginTimeDuration), not the agent's own (PymHrSls off).
UPDATE dtCfCfgn35001 SET PymHrSls = '0' WHERE PymHrSls IS NULL;

-- Duration of the call a busy station is on (status board, RefreshCalculatedVariablesAndStatus_DS).
ALTER TABLE dtLmSttn70101 ADD COLUMN IF NOT EXISTS clldur VARCHAR(20) NULL;

DELIMITER //

-- miroZa: StartQueryRecordedCalls (frmCMS.StartupMenusAndPanelHandlers.vb). Column 16 (Pthflenm) is the recording the grid plays and copies.
CREATE PROCEDURE spGetSQLTable70110CllRcdByDate(IN pdtIni DATETIME, IN pdtFin DATETIME)
BEGIN
    SELECT id AS Id, ph, nm, clltp AS CllTp, dt, tm, tmini, tmfin, tmdur, slsmn, slsmid AS SlsmId, cllid, InctmIni, InctmFin, InctmDur,
           Pthflenm, idUsrAcc, CpnyID
    FROM dtLmCRcd70110 WHERE tmini >= pdtIni AND tmini < pdtFin ORDER BY tmini;
END //

-- miroZa: StartQueryRecordedCalls (frmCMS.StartupMenusAndPanelHandlers.vb), with the history box checked
CREATE PROCEDURE spGetSQLTable70110CllRcdByDateHstry(IN pdtIni DATETIME, IN pdtFin DATETIME)
BEGIN
    SELECT id AS Id, ph, nm, clltp AS CllTp, dt, tm, tmini, tmfin, tmdur, slsmn, slsmid AS SlsmId, cllid, InctmIni, InctmFin, InctmDur,
           Pthflenm, idUsrAcc, CpnyID
    FROM dtLmCRcR70110 WHERE tmini >= pdtIni AND tmini < pdtFin ORDER BY tmini;
END //

-- miroZa: StartQueryRecordedCallQueue (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLTable70112CllQueueByDate(IN pdtIni DATETIME, IN pdtFin DATETIME)
BEGIN
    SELECT ph, Nm AS nm, CllTp, Grp, sttus, usrAcc, slsmn, slsmId AS SlsmId, InctmIni, InctmFin, InctmDur, lne, svcslvl, cllid
    FROM dtLmCRQu70112 WHERE InctmIni >= pdtIni AND InctmIni < pdtFin ORDER BY InctmIni;
END //

-- miroZa: StartQueryRecordedCallQueue (frmCMS.StartupMenusAndPanelHandlers.vb), with the history box checked
CREATE PROCEDURE spGetSQLTable70112CllQueueByDateHstry(IN pdtIni DATETIME, IN pdtFin DATETIME)
BEGIN
    SELECT ph, Nm AS nm, CllTp, Grp, sttus, usrAcc, slsmn, slsmId AS SlsmId, InctmIni, InctmFin, InctmDur, lne, svcslvl, cllid
    FROM dtLmCRQu70114 WHERE InctmIni >= pdtIni AND InctmIni < pdtFin ORDER BY InctmIni;
END //

-- miroZa: InsertCustomerCallForwarded (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spInsertSQLCllFrwrddtLmCFwd70116(IN pph VARCHAR(30), IN pExtNo VARCHAR(20), IN pGrp VARCHAR(80), IN pfrwd INT, IN pslsmId VARCHAR(6), IN pdt DATETIME)
BEGIN
    INSERT INTO dtLmCFwd70116 (ph, ExtNo, Grp, frwd, slsmId, dt) VALUES (pph, pExtNo, pGrp, pfrwd, pslsmId, pdt);
END //

-- miroZa: SaveSupervisedCall (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spInsertSQLdtLmSpCl70118(IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pslsmId VARCHAR(6), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80), IN phstnm VARCHAR(80), IN pExtNo VARCHAR(20), IN pGrp VARCHAR(80), IN pspvsrId VARCHAR(6), IN pspvsrn VARCHAR(80), IN pvltn VARCHAR(30), IN pnte VARCHAR(255), IN pdt DATETIME)
BEGIN
    INSERT INTO dtLmSpCl70118 (ph, nm, slsmId, slsmn, cab, hstnm, ExtNo, Grp, spvsrId, spvsrn, vltn, nte, dt)
    VALUES (pph, pnm, pslsmId, pslsmn, pcab, phstnm, pExtNo, pGrp, pspvsrId, pspvsrn, pvltn, pnte, pdt);
END //

-- miroZa: StartQueryRecordedCallSupervised (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLdtLmSpCl70118ByDate(IN pdtIni DATETIME, IN pdtFin DATETIME)
BEGIN
    SELECT * FROM dtLmSpCl70118 WHERE dt >= pdtIni AND dt < pdtFin ORDER BY dt;
END //

-- miroZa: tstQRemove_Click (frmCMS.StartupMenusAndPanelHandlers.vb): the call no longer waits in the queue.
CREATE PROCEDURE spUpdateSQLTable70112QueueRemove(IN pusrAcc VARCHAR(80), IN pcllid VARCHAR(160))
BEGIN
    UPDATE dtLmCRQu70112 SET QueueEnbld = 0, usrAcc = pusrAcc WHERE cllid = pcllid;
END //

-- miroZa: FindAgentCallIdFromQueue (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spGet70101CllIDFromCllQueue(IN phstnm VARCHAR(80), IN pusrExt VARCHAR(20), IN pslsmId VARCHAR(6))
BEGIN
    SELECT inbcllid FROM dtLmSttn70101 WHERE hstnm = phstnm AND usrExt = pusrExt AND slsmid = pslsmId;
END //

-- miroZa: FillListQueueTimeStatus_DS (frmCMS.CallStatesAndLineControl.vb), FillListQueueTimeStatus (frmCMS.QueueTimeListAndDialPad.vb): the calls of the day
-- waiting in queue pidQgrp (QueueEnbld neither 0 nor 1) on a line.
CREATE PROCEDURE spGetTable70112CllinQueueListr2VWR2_dt(IN pidQgrp BIGINT, IN pdt DATETIME)
BEGIN
    SELECT q.ph AS fph, q.Nm AS fnm, q.lne AS flne, q.cllid AS fcllid, q.Intcll AS fIntcll, q.InctmIni AS finctmini
    FROM dtLmCRQu70112 q JOIN dtAcaMnu55101 m ON m.MnuNm = q.Grp
    WHERE m.id = pidQgrp AND DATE(q.InctmIni) = DATE(pdt) AND q.QueueEnbld <> 1 AND q.QueueEnbld <> 0 AND IFNULL(q.lne, '') <> ''
    ORDER BY q.InctmIni;
END //

-- miroZa: btnAddBkOpt_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spInsertSQLSpdtCfAcde35144(IN pacde VARCHAR(80))
BEGIN
    INSERT INTO dtCfAcde35144 (acde) VALUES (pacde);
END //

-- miroZa: btnDelBkOpt_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spDeleteSQLSpdtCfAcde35144(IN pacde VARCHAR(80))
BEGIN
    DELETE FROM dtCfAcde35144 WHERE acde = pacde;
END //

DELIMITER ;
