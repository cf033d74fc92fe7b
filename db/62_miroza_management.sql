-- miroZa management jobs: products and branches out of sales, complaints, orders, the end of day close
-- (SpJ* moves of the working tables to their history tables), queue statistics and urgent notes.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- A product out of sales keeps its description, when it was taken out and by whom (SaveProductOutofSales, frmCMS.StartupMenusAndPanelHandlers.vb).
ALTER TABLE dtItmout20120 ADD COLUMN IF NOT EXISTS itmds VARCHAR(80) NULL;
ALTER TABLE dtItmout20120 ADD COLUMN IF NOT EXISTS dt DATETIME NULL;
ALTER TABLE dtItmout20120 ADD COLUMN IF NOT EXISTS slsmId VARCHAR(6) NULL;

-- History tables of the end of day: login times and skills of the calls (the recorded calls' dtLmCRcR70110 is in
-- 61_miroza_supervisor.sql).
CREATE TABLE IF NOT EXISTS dtLmLgBk70125 LIKE dtLmLgTm70125;
CREATE TABLE IF NOT EXISTS dtLmSkbk55118 LIKE dtLmSkll55118;

-- Urgent notes sent with transferred calls (frmCMS.CallStatesAndLineControl.vb, frmCMS.StartupMenusAndPanelHandlers.vb).
CREATE TABLE IF NOT EXISTS dtLmTrNt70117 (
    id INT NOT NULL AUTO_INCREMENT,
    ntky VARCHAR(80) NULL,
    ph VARCHAR(30) NULL,
    ExtTo VARCHAR(20) NULL,
    slsmIdTo VARCHAR(6) NULL,
    hstnmTo VARCHAR(80) NULL,
    ExtFrm VARCHAR(20) NULL,
    nte TEXT NULL,
    dt DATETIME NULL,
    PRIMARY KEY (id)
);

DELIMITER //

-- miroZa: SaveProductOutofSales (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spInsertSQLTabledtItmout20120(IN pitmcd VARCHAR(20), IN pitmds VARCHAR(80), IN pstcd VARCHAR(20), IN pnte VARCHAR(180), IN pntfyd INT, IN pdt DATETIME, IN pslsmId VARCHAR(6))
BEGIN
    INSERT INTO dtItmout20120 (itmcd, itmds, stcd, nte, ntfyd, dt, slsmId) VALUES (pitmcd, pitmds, pstcd, pnte, pntfyd, pdt, pslsmId);
END //

-- miroZa: StartQueryProductsOutofSales (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLTabledtItmout20120Lst(IN pstcd VARCHAR(20))
BEGIN
    -- The products out of sales of the locations that match (a LIKE pattern).
    SELECT itmcd, itmds, stcd, nte, ntfyd, dt, slsmId, id FROM dtItmout20120 WHERE stcd LIKE pstcd ORDER BY itmcd;
END //

-- miroZa: btnLocationOutofSales_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spUpdateSQLdtIvWhse15111OutSls(IN poutsls INT, IN prxcd VARCHAR(20))
BEGIN
    UPDATE dtIvWhse15111 SET outsls = poutsls WHERE rxcd = prxcd;
END //

-- miroZa: btnSaveRd_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spUpdateSQLdtIvWhse15111RdyTm(IN prdyTm INT, IN prxcd VARCHAR(20))
BEGIN
    UPDATE dtIvWhse15111 SET rdyTm = prdyTm WHERE rxcd = prxcd;
END //

-- miroZa: btnSave_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spInsertSQLSpdtSoCmpl20510(IN pdsc VARCHAR(120))
BEGIN
    INSERT INTO dtSoCmpl20510 (dsc) VALUES (pdsc);
END //

-- miroZa: btnDeleteComplain_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spDeleteSQLSpdtSoCmpl20510(IN pid INT)
BEGIN
    DELETE FROM dtSoCmpl20510 WHERE id = pid;
END //

-- miroZa: btnRefreshComplain_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLdtSoCmplOrd20511Lst(IN prxcd VARCHAR(20))
BEGIN
    -- The complaints saved on orders of the locations that match (a LIKE pattern).
    SELECT * FROM dtSoCmplOrd20511 WHERE rxcd LIKE prxcd ORDER BY dt;
END //

-- miroZa: cmdFilterCallsQO_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRhRh20199ByDate(IN pdtini VARCHAR(8), IN pdtfin VARCHAR(8), IN prxcd VARCHAR(80), IN pslsmId VARCHAR(80))
BEGIN
    -- The closed orders (history) between two days (yyyyMMdd) of the stores and agents that match (LIKE patterns).
    SELECT o.* FROM dtSoRhRh20199 o INNER JOIN dtIvWhse15111 w ON o.idLcton = w.codeID
    WHERE DATE_FORMAT(o.dt, '%Y%m%d') >= pdtini AND DATE_FORMAT(o.dt, '%Y%m%d') <= pdtfin AND w.rxcd LIKE prxcd AND o.slsmId LIKE pslsmId
    ORDER BY o.dt, o.tm;
END //

-- miroZa: cmdChangeStatus_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spUpdateSQLdtSoRtOh20109Sttus(IN psttus VARCHAR(60), IN pOrdrId VARCHAR(40), IN pIdOrd VARCHAR(20))
BEGIN
    UPDATE dtSoRtOh20109 SET sttus = psttus, OrdrId = pOrdrId WHERE IdOrd = pIdOrd;
END //

-- miroZa: btnCloseCallUrgentNote_Click (frmCMS.StartupMenusAndPanelHandlers.vb)
CREATE PROCEDURE spDeleteSQLdtLmTrNt70117(IN pntky VARCHAR(80))
BEGIN
    DELETE FROM dtLmTrNt70117 WHERE ntky = pntky;
END //

-- miroZa: QueueStatisticRows (frmCMS.StartupMenusAndPanelHandlers.vb), for FillQueueStatistic (frmCMS.FillQueueStatistic.vb)
CREATE PROCEDURE spGetSQLQueueStatisticdtLmCRQu70112(IN pdtini DATETIME, IN pdtfin DATETIME, IN pGrp VARCHAR(80))
BEGIN
    -- The queue calls that came in from pdtini up to (not including) pdtfin, of the queues that match (a LIKE pattern).
    SELECT sttus, usrAcc, CllTp, svcslvl, svcslvlcfg, hh, mm, ss FROM dtLmCRQu70112
    WHERE InctmIni >= pdtini AND InctmIni < pdtfin AND Grp LIKE pGrp;
END //

-- End of day. Every procedure takes the first and the last day of the close (yyyyMMdd); a row belongs to the close
-- when its day (dt) is one of them. The rows listed by an SpJQryTo... procedure are moved one by one (by id) by its
-- SpJInsert... twin; SpJCopyTo.../SpJClse... move a whole range at once.

-- miroZa: StartEndofDayQueueRecords_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJQryToClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    SELECT id AS ID, ph, Nm AS nm FROM dtLmCRQu70112
    WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY ORDER BY id;
END //

-- miroZa: StartEndofDayQueueRecords_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJInsertClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(IN pID INT)
BEGIN
    -- A copy in the history; the working row goes when the working tables are emptied (SpJClseMvHstrcFrmdtSoRtOh20109TodtSoRhRh20199).
    INSERT INTO dtLmCRQu70114 (ph, Nm, CllTp, Grp, sttus, Cmpng, usrAcc, dt, tm, InctmIni, InctmFin, InctmDur, Incsttus, cllid, ani, QueueEnbld, Intcll, svcslvlcfg, svcslvl, slsmId, slsmn, hh, mm, ss, ExtTrnsfrd, lne, cllQ, CpnyID)
    SELECT ph, Nm, CllTp, Grp, sttus, Cmpng, usrAcc, dt, tm, InctmIni, InctmFin, InctmDur, Incsttus, cllid, ani, QueueEnbld, Intcll, svcslvlcfg, svcslvl, slsmId, slsmn, hh, mm, ss, ExtTrnsfrd, lne, cllQ, CpnyID
    FROM dtLmCRQu70112 WHERE id = pID;
    SELECT LAST_INSERT_ID();
END //

-- miroZa: StartEndofDayQueueRecords (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJCopyToClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    INSERT INTO dtLmCRQu70114 (ph, Nm, CllTp, Grp, sttus, Cmpng, usrAcc, dt, tm, InctmIni, InctmFin, InctmDur, Incsttus, cllid, ani, QueueEnbld, Intcll, svcslvlcfg, svcslvl, slsmId, slsmn, hh, mm, ss, ExtTrnsfrd, lne, cllQ, CpnyID)
    SELECT ph, Nm, CllTp, Grp, sttus, Cmpng, usrAcc, dt, tm, InctmIni, InctmFin, InctmDur, Incsttus, cllid, ani, QueueEnbld, Intcll, svcslvlcfg, svcslvl, slsmId, slsmn, hh, mm, ss, ExtTrnsfrd, lne, cllQ, CpnyID
    FROM dtLmCRQu70112 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
END //

-- miroZa: StartEndofDayQueueRecords (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    -- The range copied by SpJCopyToClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114 leaves the working table; the count is returned.
    DELETE FROM dtLmCRQu70112 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SELECT ROW_COUNT();
END //

-- miroZa: StartEndofDayOrderHeader_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJQryToClseMvHstrcFrmdtShRtrp20108TodtSoRhRh20199(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    SELECT id AS ID, Ph AS ph, nm FROM dtShRtrp20108
    WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY ORDER BY id;
END //

-- miroZa: StartEndofDayOrderHeader_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJInsertClseMvHstrcFrmdtShRtrp20108TodtSoRhRh20199(IN pID INT)
BEGIN
    INSERT INTO dtSoRhRh20199 (IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, CrdHlder, crdTp, Exprtion, cvv, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, IdDc, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm, nm, OrdrId, Tkn, LyltyID, CpnyID)
    SELECT IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, CrdHlder, crdTp, Exprtion, cvv, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, IdDc, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm, nm, OrdrId, Tkn, LyltyID, CpnyID
    FROM dtShRtrp20108 WHERE id = pID;
    SELECT LAST_INSERT_ID();
END //

-- miroZa: StartEndofDayOrderDetails_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJQryToClseMvHstrcFrmdtSoRtrp20108TodtSoRhRo20198(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    SELECT id AS ID, Itmcd AS itmcd, Nte AS nte FROM dtSoRtrp20108
    WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY ORDER BY id;
END //

-- miroZa: StartEndofDayOrderDetails_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJInsertClseMvHstrcFrmdtSoRtrp20108TodtSoRhRo20198(IN pID INT)
BEGIN
    INSERT INTO dtSoRhRo20198 (IdOrd, tp, dt, tm, ph, nm, qty, szeId, Itmcd, prc, Tt, txMto, cst, Nte, OnmtoCod, OnmtoCrdt, OnmtoeChk, mtoChrgeBy, mtoChrgeTp, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, tpCpn, prcappld, keyopt, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, hstnm, CpnyID)
    SELECT IdOrd, tp, dt, tm, ph, nm, qty, szeId, Itmcd, prc, Tt, txMto, cst, Nte, OnmtoCod, OnmtoCrdt, OnmtoeChk, mtoChrgeBy, mtoChrgeTp, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, tpCpn, prcappld, keyopt, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, hstnm, CpnyID
    FROM dtSoRtrp20108 WHERE id = pID;
    SELECT LAST_INSERT_ID();
END //

-- miroZa: StartEndofDayDeleteTableRecords_Trx (frmCMS.EndOfDayQueueAndOrders.vb)
CREATE PROCEDURE SpJClseMvHstrcFrmdtSoRtOh20109TodtSoRhRh20199(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    -- Once the queue calls, sales headers and details are in their history, the working tables of the close are
    -- emptied; the count of rows deleted is returned.
    DECLARE vintDeleted INT DEFAULT 0;
    DELETE FROM dtLmCRQu70112 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SET vintDeleted = vintDeleted + ROW_COUNT();
    DELETE FROM dtShRtrp20108 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SET vintDeleted = vintDeleted + ROW_COUNT();
    DELETE FROM dtSoRtrp20108 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SET vintDeleted = vintDeleted + ROW_COUNT();
    DELETE FROM dtSoRtOh20109 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SET vintDeleted = vintDeleted + ROW_COUNT();
    SELECT vintDeleted;
END //

-- miroZa: StartEndofDayLoginTime_Trx (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJQryToClseLgTmHstrcFrmdtLmLgTm70125TodtLmLgBk70125(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    SELECT id AS ID, SlsmId AS slsmid FROM dtLmLgTm70125
    WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY ORDER BY id;
END //

-- miroZa: StartEndofDayLoginTime_Trx (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJInsertClseLgTmHstrcFrmdtLmLgTm70125TodtLmLgBk70125(IN pID INT)
BEGIN
    -- The login time moves to the history; the count of working rows removed is returned.
    INSERT INTO dtLmLgBk70125 (SlsmId, slsmn, Cab, dt, tm, tmIni, tmFin, tmDur, hh, mm, ss, tmeDur, ehh, emm, ess, tmtDur, thh, tmm, tss, hPrc, hePrc, hmto, hemto, ttMto, idSttn, lgds, hstnm, CpnyID)
    SELECT SlsmId, slsmn, Cab, dt, tm, tmIni, tmFin, tmDur, hh, mm, ss, tmeDur, ehh, emm, ess, tmtDur, thh, tmm, tss, hPrc, hePrc, hmto, hemto, ttMto, idSttn, lgds, hstnm, CpnyID
    FROM dtLmLgTm70125 WHERE id = pID;
    DELETE FROM dtLmLgTm70125 WHERE id = pID;
    SELECT ROW_COUNT();
END //

-- miroZa: StartEndofDaySkillTables_Trx (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJQryToClseLgTmHstrcFrmdtLmSkll55118TodtLmSkbk55118(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    SELECT id AS ID, CllId AS cllID FROM dtLmSkll55118 WHERE dt >= pSdteIni AND dt <= pSdteFin ORDER BY id;
END //

-- miroZa: StartEndofDaySkillTables_Trx (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJInsertClseLgTmHstrcFrmdtLmSkll55118TodtLmSkbk55118(IN pID INT)
BEGIN
    INSERT INTO dtLmSkbk55118 (CllId, dt, skst, CpnyID) SELECT CllId, dt, skst, CpnyID FROM dtLmSkll55118 WHERE id = pID;
    DELETE FROM dtLmSkll55118 WHERE id = pID;
    SELECT ROW_COUNT();
END //

-- miroZa: StartEndofDayCallRecords (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJCopyToClseMvHstrcFrmdtLmCRcd70110TodtLmCRcR70110(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    INSERT INTO dtLmCRcR70110 (ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, clltp, idCstNm, idSttn, idCmpgn, idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn, CpnyID)
    SELECT ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, clltp, idCstNm, idSttn, idCmpgn, idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn, CpnyID
    FROM dtLmCRcd70110 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
END //

-- miroZa: StartEndofDayCallRecords (frmCMS.EndOfDayLoginSkillsCalls.vb)
CREATE PROCEDURE SpJClseMvHstrcFrmdtLmCRcd70110TodtLmCRcR70110(IN pSdteIni VARCHAR(8), IN pSdteFin VARCHAR(8))
BEGIN
    DELETE FROM dtLmCRcd70110 WHERE dt >= STR_TO_DATE(pSdteIni, '%Y%m%d') AND dt < STR_TO_DATE(pSdteFin, '%Y%m%d') + INTERVAL 1 DAY;
    SELECT ROW_COUNT();
END //

DELIMITER ;
