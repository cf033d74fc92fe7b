-- miroZa telephony: the start's queue list and station, the urgent notes of transferred calls, and what
-- the call, missed-call, overflow and recording paths of frmCMS read and write beyond 13_miroza_jobs.sql.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- The queue list of MainForm_Load (frmCMS.MainFormLoad.vb) must hold a queue: Load selects its first entry.
INSERT INTO dtAcaMnu55101 (MnuNm, ExtNo, CpnyID) VALUES ('Main Queue', '500', 1);

-- What the agent did with a queue call (UpdateCallQueueDuration, frmCMS.CallStatesAndLineControl.vb): extension, agent group and the
-- ringing period at the agent.
ALTER TABLE dtLmCRQu70112 ADD COLUMN IF NOT EXISTS usrExt VARCHAR(20) NULL, ADD COLUMN IF NOT EXISTS AgntGrp VARCHAR(80) NULL,
    ADD COLUMN IF NOT EXISTS QuTmIni DATETIME NULL, ADD COLUMN IF NOT EXISTS QuTmFin DATETIME NULL, ADD COLUMN IF NOT EXISTS QuDur VARCHAR(20) NULL;

DELIMITER //

-- miroZa: StartLoadSection (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLdtCfcabn35115srcHstnm(IN phstnm VARCHAR(80))
BEGIN
    -- The station this host works as.
    SELECT * FROM dtCfcabn35115 WHERE hstnm = phstnm ORDER BY id;
END //

-- miroZa: UpdateCallQueueDuration (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLTable70112CllQueueDur(IN pph VARCHAR(30), IN pusrExt VARCHAR(20), IN pSlsmId VARCHAR(6), IN psttus VARCHAR(60), IN pusrAcc VARCHAR(80), IN pAgntGrp VARCHAR(80), IN plne VARCHAR(5), IN pcllQ INT, IN pQuTmIni DATETIME, IN pQuTmFin DATETIME, IN pQuDur VARCHAR(20), IN pcllid VARCHAR(160))
BEGIN
    UPDATE dtLmCRQu70112 SET ph = pph, usrExt = pusrExt, slsmId = pSlsmId, sttus = psttus, usrAcc = pusrAcc, AgntGrp = pAgntGrp, lne = plne,
           cllQ = pcllQ, QuTmIni = pQuTmIni, QuTmFin = pQuTmFin, QuDur = pQuDur
    WHERE cllid = pcllid;
END //

-- miroZa: UpdateInsertCallTransferNote (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateInsertSQLdtLmTrNt70117(IN pntky VARCHAR(80), IN pph VARCHAR(30), IN pExtTo VARCHAR(20), IN pslsmIdTo VARCHAR(6), IN phstnmTo VARCHAR(80), IN pExtFrm VARCHAR(20), IN pnte TEXT, IN pdt DATETIME)
BEGIN
    -- The urgent note sent with a transferred call; a note with the same key is replaced.
    DELETE FROM dtLmTrNt70117 WHERE ntky = pntky;
    INSERT INTO dtLmTrNt70117 (ntky, ph, ExtTo, slsmIdTo, hstnmTo, ExtFrm, nte, dt) VALUES (pntky, pph, pExtTo, pslsmIdTo, phstnmTo, pExtFrm, pnte, pdt);
END //

-- miroZa: FindIfExistCallTransferedNoteInfo (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spGetSQLdtLmTrNt70117(IN pph VARCHAR(30), IN phstnm VARCHAR(80), IN pslsmId VARCHAR(6), IN pExt VARCHAR(20))
BEGIN
    -- The notes left for this station (host, agent or extension) with a call from the phone, the latest last.
    SELECT * FROM dtLmTrNt70117 WHERE ph = pph AND (hstnmTo = phstnm OR slsmIdTo = pslsmId OR ExtTo = pExt) ORDER BY dt, id;
END //

DELIMITER ;
