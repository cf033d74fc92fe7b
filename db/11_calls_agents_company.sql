-- Calls, agents and company: DNIS and routing, dispositions, break and login time, call
-- recordings, the live board, skill sets, the campaign dialer, delivery zones, payment links and the company
-- settings.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: fnFillDNIS (frmLanneRo.DnisAndCallRouting.vb)
CREATE PROCEDURE spGetSQLLstdtAcDnis55115()
BEGIN
    SELECT * FROM dtAcDnis55115 ORDER BY id;
END //

-- lannero: DisplayDNIS (frmLanneRo.DnisAndCallRouting.vb)
CREATE PROCEDURE spGetSQLSpDnis55115(IN pRtnId VARCHAR(60))
BEGIN
    SELECT * FROM dtAcDnis55115 WHERE RtnId = pRtnId ORDER BY id;
END //

-- lannero: FillRoutingPathKey (frmLanneRo.DnisAndCallRouting.vb)
CREATE PROCEDURE spGetSQLSpAcRatv55102(IN pIdRtnKyPd VARCHAR(15))
BEGIN
    SELECT * FROM dtAcRatv55102 WHERE IdRtnKyPd = pIdRtnKyPd ORDER BY id;
END //

-- lannero: FindIDStatusUserAccion (frmLanneRo.DnisAndCallRouting.vb)
CREATE PROCEDURE spGetSQLSpdtCfstts35108src2(IN psttus VARCHAR(60))
BEGIN
    SELECT * FROM dtCfstts35108 WHERE sttus = psttus ORDER BY id;
END //

-- lannero: FindAgentGroupSipAccount (Modgrl.AgentAndCampaignLookups.vb); miroZa: fnDisplayGroupInfo (frmAcdGroupUsers.RemoveAgentsAndGroupEditing.vb)
CREATE PROCEDURE spGetagntgrpspdtAcAGrp55106(IN pGrpNm VARCHAR(80))
BEGIN
    SELECT * FROM dtAcAGrp55106 WHERE GrpNm = pGrpNm ORDER BY id;
END //

-- lannero: FindAgentBreakTimeValue (Modgrl.LogFilesAndLookups.vb); miroZa: FindAgentBreakTimeExistValue (Modgrl.HourlyCallStatistics.vb)
CREATE PROCEDURE spGetSQLTablesdtAgTmBk25120(IN pslsmid VARCHAR(6), IN pdt VARCHAR(8))
BEGIN
    SELECT * FROM dtAgTmBk25120 WHERE slsmid = pslsmid AND dt = pdt ORDER BY id;
END //

-- lannero: UpdateAgentBreakTimeValue (frmLanneRo.AsteriskQueueLogin.vb); miroZa: UpdateAgentBreakTimeValue (frmCMS.BreakTimeAndQueueLogin.vb)
CREATE PROCEDURE SpUpdatedAgntBrkTmedtAgTmBk25120(IN pslsmn VARCHAR(80), IN ptmlft BIGINT, IN pdt VARCHAR(8), IN pslsmid VARCHAR(6))
BEGIN
    UPDATE dtAgTmBk25120 SET slsmn = pslsmn, tmlft = ptmlft WHERE dt = pdt AND slsmid = pslsmid;
END //

-- lannero: CalculateLoginTimeDuration (frmLanneRo.CalculateLoginTimeDuration.vb); miroZa: CalculateLoginTimeDuration (frmCMS.CalculateLoginTimeDuration.vb)
CREATE PROCEDURE spGetSQLAgentdStfftCmStff85125()
BEGIN
    SELECT * FROM dtCmStff85125 ORDER BY id;
END //

-- lannero: CalculateLoginTimeDuration (frmLanneRo.CalculateLoginTimeDuration.vb)
CREATE PROCEDURE SpInsertAgntLgTmedtLmLgTm70125v2(IN pSlsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN ptmini DATETIME, IN ptmfin DATETIME, IN ptmDur VARCHAR(255), IN phh VARCHAR(2), IN pmm VARCHAR(2), IN pss VARCHAR(2), IN ptmeDur VARCHAR(255), IN pehh VARCHAR(2), IN pemm VARCHAR(2), IN pess VARCHAR(2), IN ptmtDur VARCHAR(255), IN pthh VARCHAR(2), IN ptmm VARCHAR(2), IN ptss VARCHAR(2), IN phPrc DOUBLE, IN phePrc DOUBLE, IN phmto DOUBLE, IN phemto DOUBLE, IN pttMto DOUBLE, IN pidSttn DOUBLE, IN plgds VARCHAR(30), IN phstnm VARCHAR(80), IN pCpnyID INT)
BEGIN
    INSERT INTO dtLmLgTm70125 (SlsmId, dt, tm, tmIni, tmFin, tmDur, hh, mm, ss, tmeDur, ehh, emm, ess, tmtDur, thh, tmm, tss,
                               hPrc, hePrc, hmto, hemto, ttMto, idSttn, lgds, hstnm, CpnyID)
    VALUES (pSlsmId, pdt, ptm, ptmini, ptmfin, ptmDur, phh, pmm, pss, ptmeDur, pehh, pemm, pess, ptmtDur, pthh, ptmm, ptss,
            phPrc, phePrc, phmto, phemto, pttMto, pidSttn, plgds, phstnm, pCpnyID);
END //

-- lannero: UpdateLoginDurationCallStationMon (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: UpdateLoginDurationCallStationMon (frmCMS.LoginDurationHolidaysCallAlert.vb)
CREATE PROCEDURE SpUpdatedLgnDurCStLm(IN pphstnm VARCHAR(80), IN ppdt VARCHAR(8), IN pptmLgSt VARCHAR(8), IN pptmLgEn VARCHAR(8), IN pptmLgDur VARCHAR(8), IN ppttlg INT, IN ppttlgDur VARCHAR(8), IN ppprmlgDur VARCHAR(8))
BEGIN
    UPDATE dtLmSttc70103 SET tmLgSt = pptmLgSt, tmLgEn = pptmLgEn, tmLgDur = pptmLgDur, ttlg = ppttlg, ttlgDur = ppttlgDur, prmLgDur = ppprmlgDur
    WHERE hstnm = pphstnm AND dt = ppdt;
END //

-- lannero: SaveRecordedCallDuration (frmLanneRo.RecordedCallDuration.vb); miroZa: SaveRecordedCallDuration (frmCMS.SaveRecordedCallDuration.vb)
CREATE PROCEDURE spInsertSQLTable70110CllRcdngR9(IN pph VARCHAR(30), IN pslsmid VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN ptmini DATETIME, IN ptmfin DATETIME, IN ptmdur VARCHAR(20), IN pPthflenm VARCHAR(254), IN pInctmIni DATETIME, IN pInctmFin DATETIME, IN pInctmDur VARCHAR(20), IN pcllid VARCHAR(160), IN pidCstNm DOUBLE, IN pidSttn DOUBLE, IN pidCmpgn DOUBLE, IN pidsttus DOUBLE, IN pidUsrAcc DOUBLE, IN pidCllTp DOUBLE, IN pidIncSttus DOUBLE, IN pidDsptn DOUBLE)
BEGIN
    INSERT INTO dtLmCRcd70110 (ph, slsmid, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, idCstNm, idSttn, idCmpgn,
                               idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn)
    VALUES (pph, pslsmid, pdt, ptm, ptmini, ptmfin, ptmdur, pPthflenm, pInctmIni, pInctmFin, pInctmDur, pcllid, pidCstNm, pidSttn, pidCmpgn,
            pidsttus, pidUsrAcc, pidCllTp, pidIncSttus, pidDsptn);
END //

-- lannero: SaveRecordedCallDuration (frmLanneRo.RecordedCallDuration.vb); miroZa: SaveRecordedCallDuration (frmCMS.SaveRecordedCallDuration.vb)
CREATE PROCEDURE spInsertSQLTable70110CllRcdngR9Cpny(IN pph VARCHAR(30), IN pslsmid VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN ptmini DATETIME, IN ptmfin DATETIME, IN ptmdur VARCHAR(20), IN pPthflenm VARCHAR(254), IN pInctmIni DATETIME, IN pInctmFin DATETIME, IN pInctmDur VARCHAR(20), IN pcllid VARCHAR(160), IN pidCstNm DOUBLE, IN pidSttn DOUBLE, IN pidCmpgn DOUBLE, IN pidsttus DOUBLE, IN pidUsrAcc DOUBLE, IN pidCllTp DOUBLE, IN pidIncSttus DOUBLE, IN pidDsptn DOUBLE, IN pCpnyID INT)
BEGIN
    INSERT INTO dtLmCRcd70110 (ph, slsmid, dt, tm, tmini, tmfin, tmdur, Pthflenm, InctmIni, InctmFin, InctmDur, cllid, idCstNm, idSttn, idCmpgn,
                               idsttus, idUsrAcc, idCllTp, idIncSttus, idDsptn, CpnyID)
    VALUES (pph, pslsmid, pdt, ptm, ptmini, ptmfin, ptmdur, pPthflenm, pInctmIni, pInctmFin, pInctmDur, pcllid, pidCstNm, pidSttn, pidCmpgn,
            pidsttus, pidUsrAcc, pidCllTp, pidIncSttus, pidDsptn, pCpnyID);
END //

-- lannero: RefreshCalculatedVariablesAndStatus (frmLanneRo.AgentGridAndRecordedCalls.vb)
CREATE PROCEDURE spGetSQLAgentsttsSttn70101ForAcdr3VWR2()
BEGIN
    -- The stations on line with their agent and status (live board).
    SELECT * FROM dtLmSttn70101 WHERE sttus <> 'Off line' AND oln <> 0 ORDER BY slsmn;
END //

-- lannero: FindSkillSetByCallID (Modgrl.CustomerAndSalesmanLookups.vb); miroZa: FindSkillSetByCallID (Modgrl.SkillSetAndUniqueIdLookup.vb), UpdateAcceptedSkillSetByCallID (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetCallIDdtLmSkll55118ExistsCpny(IN pCllId VARCHAR(160), IN pdt VARCHAR(8))
BEGIN
    SELECT * FROM dtLmSkll55118 WHERE CllId = pCllId AND dt = pdt ORDER BY id;
END //

-- lannero: cmdStartDialer (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: cmdStartDialer (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spGetSQLNextClientToDialCmpgn(IN pcmpng VARCHAR(80), IN plstdtcll VARCHAR(8))
BEGIN
    -- The campaign customers not called yet today.
    SELECT * FROM dtCtMstr10101 WHERE Cmpng = pcmpng AND (lstdtCll IS NULL OR lstdtCll <> plstdtcll) ORDER BY ph;
END //

-- lannero: cmdStartDialer (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spUpdateSQLClientLastCallCmpgn(IN plstdtcll VARCHAR(8), IN pph VARCHAR(30))
BEGIN
    UPDATE dtCtMstr10101 SET lstdtCll = plstdtcll WHERE ph = pph;
END //

-- lannero: FindLocationFromDeliveryZone (frmLanneRo.CustomerLookupsAndWebMembers.vb), GetDeliveryZoneUniqueCodeID (Modgrl.LogFilesAndLookups.vb), GetNewDeliveryZoneID (frmLanneRo.OrderCartAndProductButtons.vb), UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLSpdtIvDlzn15112srcdzn(IN pdzne VARCHAR(80))
BEGIN
    SELECT * FROM dtIvDlzn15112 WHERE dzne = pdzne ORDER BY id;
END //

-- lannero: FindLocationFromDeliveryZone (frmLanneRo.CustomerLookupsAndWebMembers.vb), GetDeliveryZoneUniqueCodeID (Modgrl.LogFilesAndLookups.vb), GetNewDeliveryZoneID (frmLanneRo.OrderCartAndProductButtons.vb), UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLSpdtIvDlzn15112srcdznCpny(IN pdzne VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtIvDlzn15112 WHERE dzne = pdzne AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: FindDeliveryZoneByID (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtIvDlzn15112srcCodeID(IN pCodeID INT)
BEGIN
    SELECT * FROM dtIvDlzn15112 WHERE CodeID = pCodeID ORDER BY id;
END //

-- lannero: FindDeliveryZoneByID (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtIvDlzn15112srcCodeIDCpny(IN pCodeID INT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtIvDlzn15112 WHERE CodeID = pCodeID AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE SpUpdateSQLTablesDnyIvDlzn15112FromFrmR6v3(IN pdzne VARCHAR(60), IN prxcd VARCHAR(20), IN prdyTm INT, IN pdzneID VARCHAR(20), IN ptmStr DATETIME, IN ptmEnd DATETIME, IN pEnbldTm TINYINT, IN pcty VARCHAR(60), IN pgeocode VARCHAR(80), IN pCodeID INT, IN pCpnyID INT)
BEGIN
    UPDATE dtIvDlzn15112 SET rdyTm = prdyTm, dzneID = pdzneID, tmStrt = ptmStr, tmEnd = ptmEnd, EnbldTm = pEnbldTm, cty = pcty,
           geocode = pgeocode, CodeID = pCodeID
    WHERE dzne = pdzne AND rxcd = prxcd AND CpnyID = pCpnyID;
END //

-- lannero: UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE SpInsertSQLTablesDnyIvDlzn15112FromFrmR6v1(IN pdzne VARCHAR(60), IN prxcd VARCHAR(20), IN prdyTm INT, IN pdzneID VARCHAR(20), IN ptmStr DATETIME, IN ptmEnd DATETIME, IN pEnbldTm TINYINT, IN pcty VARCHAR(60), IN pgeocode VARCHAR(80), IN pCodeID INT, IN pCpnyID INT)
BEGIN
    INSERT INTO dtIvDlzn15112 (dzne, rxcd, rdyTm, dzneID, tmStrt, tmEnd, EnbldTm, cty, geocode, CodeID, CpnyID)
    VALUES (pdzne, prxcd, prdyTm, pdzneID, ptmStr, ptmEnd, pEnbldTm, pcty, pgeocode, pCodeID, pCpnyID);
END //

-- lannero: UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spUpdateSQLTable15112DlznTableParamsR2Nv3(IN ptblName VARCHAR(30), IN prxcd VARCHAR(20), IN pdzne VARCHAR(60), IN pdzneID VARCHAR(20), IN pCodeID INT, IN pgeocode VARCHAR(80))
BEGIN
    -- The zone of a store in the zone table named by ptblName.
    SET @q = CONCAT('UPDATE `', REPLACE(ptblName, '`', ''), '` SET dzneID = ?, CodeID = ?, geocode = ? WHERE rxcd = ? AND dzne = ?');
    PREPARE s FROM @q;
    EXECUTE s USING pdzneID, pCodeID, pgeocode, prxcd, pdzne;
    DEALLOCATE PREPARE s;
END //

-- lannero: UpdateDeliveryZoneParams (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spInsertSQLTable15112DlznTableParamsR3Nv2(IN ptblName VARCHAR(30), IN prxcd VARCHAR(20), IN pdzne VARCHAR(60), IN pdzneID VARCHAR(20), IN pCodeID INT, IN pgeocode VARCHAR(80))
BEGIN
    SET @q = CONCAT('INSERT INTO `', REPLACE(ptblName, '`', ''), '` (rxcd, dzne, dzneID, CodeID, geocode) VALUES (?, ?, ?, ?, ?)');
    PREPARE s FROM @q;
    EXECUTE s USING prxcd, pdzne, pdzneID, pCodeID, pgeocode;
    DEALLOCATE PREPARE s;
END //

-- lannero: FindBluePayLinkPaymentAccount (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoBlup20130SrcAcct(IN pIdOrd VARCHAR(80), IN pINVOICE_ID VARCHAR(80))
BEGIN
    SELECT * FROM dtSoBlup20130 WHERE IdOrd = pIdOrd AND INVOICE_ID = pINVOICE_ID;
END //

-- lannero: DisplayTokenNumberBluePayByPhoneAndName (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoBlup20130SrcPhNm(IN pph VARCHAR(80), IN pnm VARCHAR(80))
BEGIN
    SELECT * FROM dtSoBlup20130 WHERE ph = pph AND nm = pnm ORDER BY dt;
END //

-- lannero: CheckIfThereArePendingTransactionFindingBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb), GetPendingTransactionFindingBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoBlup20130OrdrSrcLst()
BEGIN
    -- Payment links still waiting for their payment.
    SELECT * FROM dtSoBlup20130 WHERE rdy = 0 ORDER BY dt;
END //

-- lannero: CheckIfThereArePendingTransactionFindingBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb), GetPendingTransactionFindingBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoBlup20130OrdrSrcLstCpny(IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoBlup20130 WHERE rdy = 0 AND CpnyID = pCpnyID ORDER BY dt;
END //

-- lannero: InsertOrderBluePayLinkInfo (frmLanneRo.BluePayPaymentLink.vb)
CREATE PROCEDURE SpInsertImportdtSoBlup20130v4(IN pCustom_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN pINVOICE_ID VARCHAR(30), IN pAMOUNT DOUBLE, IN pTIP DOUBLE, IN pMmbrID INT, IN pEml VARCHAR(120), IN prdy TINYINT, IN pdt DATETIME, IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pPAYMENT_ACCOUNT VARCHAR(30))
BEGIN
    INSERT INTO dtSoBlup20130 (Custom_ID, IdOrd, INVOICE_ID, AMOUNT, TIP, MmbrID, Eml, rdy, dt, ph, nm, PAYMENT_ACCOUNT)
    VALUES (pCustom_ID, pIdOrd, pINVOICE_ID, pAMOUNT, pTIP, pMmbrID, pEml, prdy, pdt, pph, pnm, pPAYMENT_ACCOUNT);
END //

-- lannero: InsertOrderBluePayLinkInfo (frmLanneRo.BluePayPaymentLink.vb)
CREATE PROCEDURE SpInsertImportdtSoBlup20130v4Cpny(IN pCustom_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN pINVOICE_ID VARCHAR(30), IN pAMOUNT DOUBLE, IN pTIP DOUBLE, IN pMmbrID INT, IN pEml VARCHAR(120), IN prdy TINYINT, IN pdt DATETIME, IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pPAYMENT_ACCOUNT VARCHAR(30), IN pCpnyID INT)
BEGIN
    INSERT INTO dtSoBlup20130 (Custom_ID, IdOrd, INVOICE_ID, AMOUNT, TIP, MmbrID, Eml, rdy, dt, ph, nm, PAYMENT_ACCOUNT, CpnyID)
    VALUES (pCustom_ID, pIdOrd, pINVOICE_ID, pAMOUNT, pTIP, pMmbrID, pEml, prdy, pdt, pph, pnm, pPAYMENT_ACCOUNT, pCpnyID);
END //

-- lannero: UpdateOrderBluePayLinkInfo (frmLanneRo.BluePayPaymentLink.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130Srcv2(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pPAYMENT_ACCOUNT VARCHAR(30), IN pResult VARCHAR(30))
BEGIN
    -- The payment that came back for a payment link.
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, PAYMENT_ACCOUNT = pPAYMENT_ACCOUNT, Result = pResult, rdy = 1
    WHERE Custom_ID = pCustom_ID;
END //

-- lannero: UpdateOrderBluePayLinkInfo (frmLanneRo.BluePayPaymentLink.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130Srcv2Cpny(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pPAYMENT_ACCOUNT VARCHAR(30), IN pResult VARCHAR(30), IN pCpnyID INT)
BEGIN
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, PAYMENT_ACCOUNT = pPAYMENT_ACCOUNT, Result = pResult, rdy = 1
    WHERE Custom_ID = pCustom_ID AND CpnyID = pCpnyID;
END //

-- lannero: UpdateTransactionNumberOrderBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130v2(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN prdy TINYINT)
BEGIN
    -- The saved order tied to its payment link.
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, IdOrd = pIdOrd, rdy = prdy WHERE Custom_ID = pCustom_ID;
END //

-- lannero: UpdateTransactionNumberOrderBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130v3(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN prdy TINYINT, IN pPAYMENT_ACCOUNT VARCHAR(30))
BEGIN
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, IdOrd = pIdOrd, rdy = prdy, PAYMENT_ACCOUNT = pPAYMENT_ACCOUNT WHERE Custom_ID = pCustom_ID;
END //

-- lannero: UpdateTransactionNumberOrderBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130v2Cpny(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN prdy TINYINT, IN pCpnyID INT)
BEGIN
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, IdOrd = pIdOrd, rdy = prdy WHERE Custom_ID = pCustom_ID AND CpnyID = pCpnyID;
END //

-- lannero: UpdateTransactionNumberOrderBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE SpUpdateImportdtSoBlup20130v3Cpny(IN pCustom_ID VARCHAR(30), IN pINVOICE_ID VARCHAR(30), IN pIdOrd VARCHAR(20), IN prdy TINYINT, IN pPAYMENT_ACCOUNT VARCHAR(30), IN pCpnyID INT)
BEGIN
    UPDATE dtSoBlup20130 SET INVOICE_ID = pINVOICE_ID, IdOrd = pIdOrd, rdy = prdy, PAYMENT_ACCOUNT = pPAYMENT_ACCOUNT WHERE Custom_ID = pCustom_ID AND CpnyID = pCpnyID;
END //

-- lannero: InsertUpdateCompanyInfo (frmLanneRo.CompanyProfileUpdate.vb), ProccessCompanyUpdate (frmLanneRo.CompanyProfileUpdate.vb), ValidateIfCompanyExist (frmLanneRo.CompanyProfileUpdate.vb)
CREATE PROCEDURE spGetSQLCpnydtLCfgQu70215Info(IN pcpnyID INT)
BEGIN
    SELECT * FROM dtLCfgQu70215 WHERE CpnyID = pcpnyID;
END //

-- lannero: InsertUpdateCompanyInfo (frmLanneRo.CompanyProfileUpdate.vb)
CREATE PROCEDURE spInsertSQLCpnydtLCfgQu70215Infov3(IN pcpnyID INT, IN pCpnyNm VARCHAR(60), IN pani VARCHAR(30), IN paniPhTo VARCHAR(30), IN pPOStP INT, IN pScrptId VARCHAR(20), IN pPrdID VARCHAR(10), IN pSttnNo INT, IN pmnuGrp VARCHAR(60), IN pIdOrd VARCHAR(6), IN pIdOrdTmp VARCHAR(6), IN pDsnNm VARCHAR(20), IN pDsnUsr VARCHAR(40), IN pDsnPwd VARCHAR(20), IN pWlcmMsg VARCHAR(30), IN pEnbldGrpNo TINYINT, IN pEnbldAzScaleCld TINYINT, IN pEnbldAzScaleLoc TINYINT, IN pEnbldTxExcptn TINYINT, IN pTxExcptnTp VARCHAR(20), IN pdfltPrc INT, IN pCmpgn VARCHAR(80), IN pStrtpPrg INT, IN pEnbldCndAsItm TINYINT, IN pdocID VARCHAR(3), IN pIdAppmnt BIGINT, IN pMxLenAddr1 INT, IN pMxLenAddr2 INT, IN pMxLenAddr3 INT, IN pMxLenSt INT, IN pMxLenCty INT, IN pMxLenZpcd INT, IN pMxLenDlvryNte INT, IN pMxLenOrdrNte INT, IN pMxLenTxId INT, IN pGgApiKey TEXT, IN pdtebtch VARCHAR(8), IN ptmbtchClse VARCHAR(8), IN pEnbldAutoClsebtch TINYINT, IN pEnbldAutoEoD TINYINT)
BEGIN
    INSERT INTO dtLCfgQu70215 (CpnyID, CpnyNm, ani, aniPhTo, POStP, ScrptId, PrdID, SttnNo, mnuGrp, IdOrd, IdOrdTmp, DsnNm, DsnUsr, DsnPwd, WlcmMsg,
                               EnbldGrpNo, EnbldAzScaleCld, EnbldAzScaleLoc, EnbldTxExcptn, TxExcptnTp, DfltPrc, Cmpgn, StrtpPrg, EnbldCndAsItm, DocID,
                               IdAppmnt, MxLenAddr1, MxLenAddr2, MxLenAddr3, MxLenSt, MxLenCty, MxLenZpCd, MxLenDlvryNte, MxLenOrdrNte, MxLenTxId,
                               GgApiKey, dtebtch, TmBtchClse, EnbldAutoClseBtch, EnbldAutoEOD)
    VALUES (pcpnyID, pCpnyNm, pani, paniPhTo, pPOStP, pScrptId, pPrdID, pSttnNo, pmnuGrp, pIdOrd, pIdOrdTmp, pDsnNm, pDsnUsr, pDsnPwd, pWlcmMsg,
            pEnbldGrpNo, pEnbldAzScaleCld, pEnbldAzScaleLoc, pEnbldTxExcptn, pTxExcptnTp, pdfltPrc, pCmpgn, pStrtpPrg, pEnbldCndAsItm, pdocID,
            pIdAppmnt, pMxLenAddr1, pMxLenAddr2, pMxLenAddr3, pMxLenSt, pMxLenCty, pMxLenZpcd, pMxLenDlvryNte, pMxLenOrdrNte, pMxLenTxId,
            pGgApiKey, pdtebtch, ptmbtchClse, pEnbldAutoClsebtch, pEnbldAutoEoD);
END //

-- lannero: InsertUpdateCompanyInfo (frmLanneRo.CompanyProfileUpdate.vb)
CREATE PROCEDURE spUpdateSQLCpnydtLCfgQu70215Infov3(IN pcpnyID INT, IN pCpnyNm VARCHAR(60), IN pani VARCHAR(30), IN paniPhTo VARCHAR(30), IN pPOStP INT, IN pScrptId VARCHAR(20), IN pPrdID VARCHAR(10), IN pSttnNo INT, IN pmnuGrp VARCHAR(60), IN pIdOrd VARCHAR(6), IN pIdOrdTmp VARCHAR(6), IN pDsnNm VARCHAR(20), IN pDsnUsr VARCHAR(40), IN pDsnPwd VARCHAR(20), IN pWlcmMsg VARCHAR(30), IN pEnbldGrpNo TINYINT, IN pEnbldAzScaleCld TINYINT, IN pEnbldAzScaleLoc TINYINT, IN pEnbldTxExcptn TINYINT, IN pTxExcptnTp VARCHAR(20), IN pdfltPrc INT, IN pCmpgn VARCHAR(80), IN pStrtpPrg INT, IN pEnbldCndAsItm TINYINT, IN pdocID VARCHAR(3), IN pIdAppmnt BIGINT, IN pMxLenAddr1 INT, IN pMxLenAddr2 INT, IN pMxLenAddr3 INT, IN pMxLenSt INT, IN pMxLenCty INT, IN pMxLenZpcd INT, IN pMxLenDlvryNte INT, IN pMxLenOrdrNte INT, IN pMxLenTxId INT, IN pGgApiKey TEXT, IN pdtebtch VARCHAR(8), IN ptmbtchClse VARCHAR(8), IN pEnbldAutoClsebtch TINYINT, IN pEnbldAutoEoD TINYINT)
BEGIN
    UPDATE dtLCfgQu70215 SET CpnyNm = pCpnyNm, ani = pani, aniPhTo = paniPhTo, POStP = pPOStP, ScrptId = pScrptId, PrdID = pPrdID, SttnNo = pSttnNo,
           mnuGrp = pmnuGrp, IdOrd = pIdOrd, IdOrdTmp = pIdOrdTmp, DsnNm = pDsnNm, DsnUsr = pDsnUsr, DsnPwd = pDsnPwd, WlcmMsg = pWlcmMsg,
           EnbldGrpNo = pEnbldGrpNo, EnbldAzScaleCld = pEnbldAzScaleCld, EnbldAzScaleLoc = pEnbldAzScaleLoc, EnbldTxExcptn = pEnbldTxExcptn,
           TxExcptnTp = pTxExcptnTp, DfltPrc = pdfltPrc, Cmpgn = pCmpgn, StrtpPrg = pStrtpPrg, EnbldCndAsItm = pEnbldCndAsItm, DocID = pdocID,
           IdAppmnt = pIdAppmnt, MxLenAddr1 = pMxLenAddr1, MxLenAddr2 = pMxLenAddr2, MxLenAddr3 = pMxLenAddr3, MxLenSt = pMxLenSt,
           MxLenCty = pMxLenCty, MxLenZpCd = pMxLenZpcd, MxLenDlvryNte = pMxLenDlvryNte, MxLenOrdrNte = pMxLenOrdrNte, MxLenTxId = pMxLenTxId,
           GgApiKey = pGgApiKey, dtebtch = pdtebtch, TmBtchClse = ptmbtchClse, EnbldAutoClseBtch = pEnbldAutoClsebtch, EnbldAutoEOD = pEnbldAutoEoD
    WHERE CpnyID = pcpnyID;
END //

DELIMITER ;
