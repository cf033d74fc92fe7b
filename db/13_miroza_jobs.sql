-- miroZa jobs: the live board, call queue records, rejected and missed calls, login time, routing history,
-- last numbers dialed, items out of sale, queue and skill-set users, coaching and order reports.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- miroZa: RefreshCalculatedVariablesAndStatus (frmCMS.AgentStatusGridRefresh.vb), RefreshCalculatedVariablesAndStatus_DS (frmCMS.AgentStatusDataSetRefresh.vb)
CREATE PROCEDURE spGetSQLAgentsttsSttn70101ForAcdr3VWR4()
BEGIN
    -- The stations on line with their agent and status (live board).
    SELECT * FROM dtLmSttn70101 WHERE sttus <> 'Off line' AND oln <> 0 ORDER BY slsmn;
END //

-- miroZa: RefreshCalculatedVariablesAndStatus (frmCMS.AgentStatusGridRefresh.vb), RefreshCalculatedVariablesAndStatus_DS (frmCMS.AgentStatusDataSetRefresh.vb)
CREATE PROCEDURE spGetSQLAgentsttsSttn70101ForAcdr3VWR4Cpny(IN pCpnyID INT)
BEGIN
    SELECT * FROM dtLmSttn70101 WHERE sttus <> 'Off line' AND oln <> 0 AND CpnyID = pCpnyID ORDER BY slsmn;
END //

-- miroZa: UpdateAnswerDurationCallStationMon (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLSttcAnsDurdtLmSttc70103(IN phstnm VARCHAR(80), IN pdt VARCHAR(8), IN pfld1 VARCHAR(30), IN pvalue1 BIGINT, IN pfld2 VARCHAR(30), IN pvalue2 BIGINT, IN ptmAnsSt VARCHAR(8), IN ptmAnsEn VARCHAR(8), IN ptmAnsDur VARCHAR(20), IN ptpAns INT)
BEGIN
    -- Two call counters of the day (their columns named by the caller) and the last answer time of the host.
    SET @q = CONCAT('UPDATE dtLmSttc70103 SET `', REPLACE(pfld1, '`', ''), '` = ?, `', REPLACE(pfld2, '`', ''),
                    '` = ?, tmAnsSt = ?, tmAnsEn = ?, tmAnsDur = ?, tpAns = ? WHERE hstnm = ? AND dt = ?');
    PREPARE s FROM @q;
    EXECUTE s USING pvalue1, pvalue2, ptmAnsSt, ptmAnsEn, ptmAnsDur, ptpAns, phstnm, pdt;
    DEALLOCATE PREPARE s;
END //

-- miroZa: CalculateLoginTimeDuration (frmCMS.CalculateLoginTimeDuration.vb)
CREATE PROCEDURE SpInsertAgntLgTmedtLmLgTm70125(IN pSlsmId VARCHAR(6), IN pslsmn VARCHAR(80), IN pdt DATETIME, IN ptm DATETIME, IN pcab VARCHAR(80), IN ptmini DATETIME, IN ptmfin DATETIME, IN ptmDur VARCHAR(255), IN phh VARCHAR(2), IN pmm VARCHAR(2), IN pss VARCHAR(2), IN ptmeDur VARCHAR(255), IN pehh VARCHAR(2), IN pemm VARCHAR(2), IN pess VARCHAR(2), IN ptmtDur VARCHAR(255), IN pthh VARCHAR(2), IN ptmm VARCHAR(2), IN ptss VARCHAR(2), IN phPrc DOUBLE, IN phePrc DOUBLE, IN phmto DOUBLE, IN phemto DOUBLE, IN pttMto DOUBLE)
BEGIN
    INSERT INTO dtLmLgTm70125 (SlsmId, slsmn, dt, tm, Cab, tmIni, tmFin, tmDur, hh, mm, ss, tmeDur, ehh, emm, ess, tmtDur, thh, tmm, tss,
                               hPrc, hePrc, hmto, hemto, ttMto)
    VALUES (pSlsmId, pslsmn, pdt, ptm, pcab, ptmini, ptmfin, ptmDur, phh, pmm, pss, ptmeDur, pehh, pemm, pess, ptmtDur, pthh, ptmm, ptss,
            phPrc, phePrc, phmto, phemto, pttMto);
END //

-- miroZa: SaveRecordedCallDurationRejected (frmCMS.SaveRejectedCallDuration.vb), SaveRecordedCallDurationRejectedMissedCall (frmCMS.MissedCallAndInboundRecording.vb)
CREATE PROCEDURE spInsertSQLTable70110CllRcdngR9v2(IN pph VARCHAR(30), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN ptmIni VARCHAR(8), IN ptmFin VARCHAR(8), IN ptmDur VARCHAR(50), IN pPthflenm VARCHAR(154), IN pInctmIni DATETIME, IN pInctmFin DATETIME, IN pInctmDur VARCHAR(50), IN pcllid VARCHAR(160), IN pidCstNm DOUBLE, IN pidSttn DOUBLE, IN pidCmpgn DOUBLE, IN pidsttus DOUBLE, IN pidUsrAcc DOUBLE, IN pidCllTp DOUBLE, IN pidIncSttus DOUBLE, IN pidDsptn DOUBLE)
BEGIN
    -- A rejected or missed call (no recording): the start and end times come as HH:mm:ss of the call day.
    INSERT INTO dtLmCRcd70110 (ph, slsmid, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, idCstNm, idSttn, idCmpgn,
                               idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn)
    VALUES (pph, pslsmId, pdt, ptm, TIMESTAMP(DATE(pdt), ptmIni), TIMESTAMP(DATE(pdt), ptmFin), ptmDur, pPthflenm, pInctmIni, pInctmFin, pInctmDur,
            pcllid, pidCstNm, pidSttn, pidCmpgn, pidsttus, pidUsrAcc, pidCllTp, pidIncSttus, pidDsptn);
END //

-- miroZa: SaveRecordedCallDurationRejected (frmCMS.SaveRejectedCallDuration.vb), SaveRecordedCallDurationRejectedMissedCall (frmCMS.MissedCallAndInboundRecording.vb)
CREATE PROCEDURE spInsertSQLTable70110CllRcdngR9v2Cpny(IN pph VARCHAR(30), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN ptmIni VARCHAR(8), IN ptmFin VARCHAR(8), IN ptmDur VARCHAR(50), IN pPthflenm VARCHAR(154), IN pInctmIni DATETIME, IN pInctmFin DATETIME, IN pInctmDur VARCHAR(50), IN pcllid VARCHAR(160), IN pidCstNm DOUBLE, IN pidSttn DOUBLE, IN pidCmpgn DOUBLE, IN pidsttus DOUBLE, IN pidUsrAcc DOUBLE, IN pidCllTp DOUBLE, IN pidIncSttus DOUBLE, IN pidDsptn DOUBLE, IN pCpnyID INT)
BEGIN
    INSERT INTO dtLmCRcd70110 (ph, slsmid, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, idCstNm, idSttn, idCmpgn,
                               idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn, CpnyID)
    VALUES (pph, pslsmId, pdt, ptm, TIMESTAMP(DATE(pdt), ptmIni), TIMESTAMP(DATE(pdt), ptmFin), ptmDur, pPthflenm, pInctmIni, pInctmFin, pInctmDur,
            pcllid, pidCstNm, pidSttn, pidCmpgn, pidsttus, pidUsrAcc, pidCllTp, pidIncSttus, pidDsptn, pCpnyID);
END //

-- miroZa: InsertRecordedCallQueue (frmCMS.InitVariablesAndCallerLookup.vb)
CREATE PROCEDURE spInsertSQLTable70112CllQueuer3(IN pph VARCHAR(30), IN pNm VARCHAR(80), IN pCllTp VARCHAR(60), IN pGrp VARCHAR(80), IN psttus VARCHAR(60), IN pCmpng VARCHAR(80), IN pusrAcc VARCHAR(80), IN pdt DATETIME, IN ptm DATETIME, IN pInctmIni DATETIME, IN pIncsttus VARCHAR(60), IN pcllid VARCHAR(160), IN pani VARCHAR(30), IN pQueueEnbld INT, IN pIntcll INT, IN psvcslvlcfg BIGINT)
BEGIN
    INSERT INTO dtLmCRQu70112 (ph, Nm, CllTp, Grp, sttus, Cmpng, usrAcc, dt, tm, InctmIni, Incsttus, cllid, ani, QueueEnbld, Intcll, svcslvlcfg)
    VALUES (pph, pNm, pCllTp, pGrp, psttus, pCmpng, pusrAcc, pdt, ptm, pInctmIni, pIncsttus, pcllid, pani, pQueueEnbld, pIntcll, psvcslvlcfg);
END //

-- miroZa: UpdateRecordedCallQueue (frmCMS.CallQueueHistoryAndHangup.vb)
CREATE PROCEDURE spUpdateSQLTable70112CllQueuer2(IN pph VARCHAR(30), IN pcllid VARCHAR(160), IN pslsmId VARCHAR(6), IN pslsmn VARCHAR(80), IN psttus VARCHAR(60), IN pusrAcc VARCHAR(80), IN pInctmFin DATETIME, IN pInctmDur VARCHAR(50), IN pIncsttus VARCHAR(60), IN phh VARCHAR(2), IN pmm VARCHAR(2), IN pss VARCHAR(2), IN pExtTrnsfrd VARCHAR(30), IN pQueueEnbld INT, IN plne VARCHAR(5), IN pcllQ INT, IN psvcslvl BIGINT)
BEGIN
    UPDATE dtLmCRQu70112 SET slsmId = pslsmId, slsmn = pslsmn, sttus = psttus, usrAcc = pusrAcc, InctmFin = pInctmFin, InctmDur = pInctmDur,
           Incsttus = pIncsttus, hh = phh, mm = pmm, ss = pss, ExtTrnsfrd = pExtTrnsfrd, QueueEnbld = pQueueEnbld, lne = plne, cllQ = pcllQ,
           svcslvl = psvcslvl
    WHERE cllid = pcllid AND ph = pph;
END //

-- miroZa: FindCallIdTimeStarted (frmCMS.CallQueueHistoryAndHangup.vb)
CREATE PROCEDURE spGetTable70112CllQueueTimeIniv2(IN pcllid VARCHAR(160), IN pgrp VARCHAR(80))
BEGIN
    SELECT InctmIni FROM dtLmCRQu70112 WHERE cllid = pcllid AND Grp = pgrp ORDER BY id;
END //

-- miroZa: FindCallIdTimeStarted (frmCMS.CallQueueHistoryAndHangup.vb)
CREATE PROCEDURE spGetTable70112CllQueueTimeIniv2Hstry(IN pcllid VARCHAR(160), IN pgrp VARCHAR(80))
BEGIN
    SELECT InctmIni FROM dtLmCRQu70114 WHERE cllid = pcllid AND Grp = pgrp ORDER BY id;
END //

-- miroZa: InsertCallRoutingHistory (frmCMS.CallQueueHistoryAndHangup.vb)
CREATE PROCEDURE SpInsertCllRtngHstry(IN ppph VARCHAR(30), IN ppnm VARCHAR(80), IN ppSttus VARCHAR(30), IN ppTrsfrTo VARCHAR(40), IN ppRotdTo VARCHAR(40), IN ppExtNmTo VARCHAR(80), IN ppInctmIni VARCHAR(8), IN ppCllSttus VARCHAR(30), IN ppdt DATETIME)
BEGIN
    INSERT INTO dtAcHrtn55130 (ph, nm, Sttus, TrsfrTo, RotdTo, ExtNmTo, InctmIni, CllSttus, dt)
    VALUES (ppph, ppnm, ppSttus, ppTrsfrTo, ppRotdTo, ppExtNmTo, ppInctmIni, ppCllSttus, ppdt);
END //

-- miroZa: AddCustomerSuggestions (Modgrl.ItemCodeAndBranchLookup.vb)
CREATE PROCEDURE SpInsertspContactOrderdtCtSgtn10106N(IN pph VARCHAR(30), IN pnm VARCHAR(60), IN pnte VARCHAR(254), IN pitmcd VARCHAR(20), IN psze VARCHAR(20), IN pSlsmId VARCHAR(6), IN pdt VARCHAR(8))
BEGIN
    INSERT INTO dtCtSgtn10106 (ph, nm, nte, itmcd, sze, SlsmId, dt) VALUES (pph, pnm, pnte, pitmcd, psze, pSlsmId, pdt);
END //

-- miroZa: FindIncomingCallerCustNo (frmCMS.InitVariablesAndCallerLookup.vb), FindIncomingCallerName (frmCMS.InitVariablesAndCallerLookup.vb)
CREATE PROCEDURE spGetSQLTablesOrderCustomerDetails(IN pph VARCHAR(30))
BEGIN
    SELECT * FROM dtCtMstr10101 WHERE ph = pph ORDER BY id;
END //

-- miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtrp20108(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd ORDER BY id;
END //

-- miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtrp20108Cpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID ORDER BY id;
END //

-- miroZa: SaveLastNumberDialed (frmCMS.LastNumberDialedAndClientData.vb)
CREATE PROCEDURE spGetLstNmbrDlddtDlLstD94001(IN pcab VARCHAR(80), IN pGrpSt VARCHAR(80), IN psttus VARCHAR(60), IN pSlsmId VARCHAR(6), IN pSt VARCHAR(60), IN pCmpng VARCHAR(80))
BEGIN
    SELECT * FROM dtDlLstD94001 WHERE cab = pcab AND GrpSt = pGrpSt AND sttus = psttus AND SlsmId = pSlsmId AND St = pSt AND Cmpng = pCmpng;
END //

-- miroZa: SaveLastNumberDialed (frmCMS.LastNumberDialedAndClientData.vb)
CREATE PROCEDURE spInsertSQLLstNmbrDlddtDlLstD94001(IN plstNo INT, IN pdt DATETIME, IN pttLst DOUBLE, IN pttClled DOUBLE, IN pttPdte DOUBLE, IN plstPgnTt INT, IN pcab VARCHAR(80), IN pGrpSt VARCHAR(80), IN psttus VARCHAR(60), IN pSlsmId VARCHAR(6), IN pSt VARCHAR(60), IN pCmpng VARCHAR(80))
BEGIN
    INSERT INTO dtDlLstD94001 (lstNo, dt, ttLst, ttClled, ttPdte, lstPgnTt, cab, GrpSt, sttus, SlsmId, St, Cmpng)
    VALUES (plstNo, pdt, pttLst, pttClled, pttPdte, plstPgnTt, pcab, pGrpSt, psttus, pSlsmId, pSt, pCmpng);
END //

-- miroZa: SaveLastNumberDialed (frmCMS.LastNumberDialedAndClientData.vb)
CREATE PROCEDURE spUpdateSQLLstNmbrDlddtDlLstD94001(IN plstNo INT, IN pdt DATETIME, IN pttLst DOUBLE, IN pttClled DOUBLE, IN pttPdte DOUBLE, IN plstPgnTt INT, IN pcab VARCHAR(80), IN pGrpSt VARCHAR(80), IN psttus VARCHAR(60), IN pSlsmId VARCHAR(6), IN pSt VARCHAR(60), IN pCmpng VARCHAR(80))
BEGIN
    UPDATE dtDlLstD94001 SET lstNo = plstNo, dt = pdt, ttLst = pttLst, ttClled = pttClled, ttPdte = pttPdte, lstPgnTt = plstPgnTt
    WHERE cab = pcab AND GrpSt = pGrpSt AND sttus = psttus AND SlsmId = pSlsmId AND St = pSt AND Cmpng = pCmpng;
END //

-- miroZa: DeleteProductNotifyedSelected (frmCMS.ProductNotifyAndComplainSearch.vb)
CREATE PROCEDURE SpDeletedtItmout20120(IN pitmcd VARCHAR(20), IN pstcd VARCHAR(20))
BEGIN
    DELETE FROM dtItmout20120 WHERE itmcd = pitmcd AND stcd = pstcd;
END //

-- miroZa: btnDeleteNotify_Click (frmCMS.ProductNotifyAndComplainSearch.vb)
CREATE PROCEDURE spUpdateSQLTabledtItmout20120r1(IN pitmcd VARCHAR(20), IN pstcd VARCHAR(20), IN pnte VARCHAR(180), IN pntfyd INT)
BEGIN
    UPDATE dtItmout20120 SET nte = pnte, ntfyd = pntfyd WHERE itmcd = pitmcd AND stcd = pstcd;
END //

-- miroZa: FindSalesmanIdFromID (frmAcdGroupUsers.vb), FindSalesmanUserTypeFromID (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLTablesAgntAgdtAgScty25100RecID(IN pId BIGINT)
BEGIN
    SELECT * FROM dtAgScty25100 WHERE id = pId;
END //

-- miroZa: UpdateAgentGroups (frmAcdGroupUsers.AddAgentsAndQueueUpdates.vb)
CREATE PROCEDURE spUpdateSQLAgQInfdtAgScty25100(IN pSlsmId VARCHAR(6), IN pGrpNm VARCHAR(80), IN pgrpext VARCHAR(20))
BEGIN
    UPDATE dtAgScty25100 SET GrpNm = pGrpNm, GrpExt = pgrpext, GrpTp = 0 WHERE SlsmId = pSlsmId;
END //

-- miroZa: FindUserGroupQueue (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLAgQlstdtAgQuLs25101(IN pSlsmId VARCHAR(6), IN pGrpNm VARCHAR(80))
BEGIN
    SELECT SlsmId, GrpNm FROM dtAgQuLs25101 WHERE SlsmId = pSlsmId AND GrpNm = pGrpNm;
END //

-- miroZa: DeleteUserQueue (frmAcdGroupUsers.AddAgentsAndQueueUpdates.vb)
CREATE PROCEDURE spDeleteSQLAgntQueuedtAgQuLs25101(IN pSlsmId VARCHAR(6), IN pGrpNm VARCHAR(80))
BEGIN
    DELETE FROM dtAgQuLs25101 WHERE SlsmId = pSlsmId AND GrpNm = pGrpNm;
END //

-- miroZa: DeleteUserQueueFromAllQueue (frmAcdGroupUsers.AddAgentsAndQueueUpdates.vb)
CREATE PROCEDURE spDeleteSQLAgntAllQueuedtAgQuLs25101(IN pSlsmId VARCHAR(6))
BEGIN
    DELETE FROM dtAgQuLs25101 WHERE SlsmId = pSlsmId;
END //

-- miroZa: FindUserSkillSetQueue (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLAgQlstdtAgSkLs25102(IN pSlsmId VARCHAR(6), IN pskst VARCHAR(20))
BEGIN
    SELECT SlsmId, GrpNm FROM dtAgSkLs25102 WHERE SlsmId = pSlsmId AND skst = pskst;
END //

-- miroZa: FindUserSkillSetQueue (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLAgQlstdtAgSkLs25102Cpny(IN pSlsmId VARCHAR(6), IN pskst VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT SlsmId, GrpNm FROM dtAgSkLs25102 WHERE SlsmId = pSlsmId AND skst = pskst AND CpnyID = pCpnyID;
END //

-- miroZa: StartAgentCoaching (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spInsertSQLAgentdtAgchng20101Chng(IN phstnm VARCHAR(80), IN pExtNo VARCHAR(20), IN pcut INT, IN penbld INT)
BEGIN
    -- A supervisor coaching (listen, whisper or barge in) of an agent host.
    INSERT INTO dtAgchng20101 (hstnm, ExtNo, cut, enbld) VALUES (phstnm, pExtNo, pcut, penbld);
END //

-- miroZa: RestartAgentFromCoaching (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spDeleteSQLAgentdtAgchng20101Chng(IN phstnm VARCHAR(80))
BEGIN
    DELETE FROM dtAgchng20101 WHERE hstnm = phstnm;
END //

DELIMITER ;
