-- Orders: header, lines and modifiers of an order, their report copies, POS alerts, the order history
-- read by EditOrderPizza and ShowLastOrderPizza, complaints and orders by date.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtOh20109 WHERE IdOrd = pIdOrd;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109Cpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtOh20109 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- miroZa: FindOrderInfoField (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109Hdr(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtOh20109 WHERE IdOrd = pIdOrd;
END //

-- lannero: FindOrderTrnsactTypeDataInfo (Modgrl.OrderDetailChecksAndDeletes.vb), fnValidateIfOrderExists (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109SttusSrc(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtOh20109 WHERE IdOrd = pIdOrd;
END //

-- lannero: FindOrderTrnsactTypeDataInfo (Modgrl.OrderDetailChecksAndDeletes.vb), fnValidateIfOrderExists (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109SttusSrcCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtOh20109 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: FindOrderTrnsactTypeReprtDataInfo (Modgrl.OrderDetailChecksAndDeletes.vb), fnValidateIfOrderReprtExists (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLdtShRtrp20108src(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtShRtrp20108 WHERE IdOrd = pIdOrd;
END //

-- lannero: FindOrderTrnsactTypeReprtDataInfo (Modgrl.OrderDetailChecksAndDeletes.vb), fnValidateIfOrderReprtExists (Modgrl.DeliveryZoneAndOrderChecks.vb)
CREATE PROCEDURE spGetSQLdtShRtrp20108srcCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtShRtrp20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: UpdateSalesOrderBluePayLinkInfo (frmLanneRo.PendingBluePayAndTcpPayment.vb)
CREATE PROCEDURE SpUpdatedtShRtrp20108ReportHdrTkn(IN pIdOrd VARCHAR(20), IN pTkn VARCHAR(30), IN pLyltyID VARCHAR(30))
BEGIN
    UPDATE dtShRtrp20108 SET Tkn = pTkn, LyltyID = pLyltyID WHERE IdOrd = pIdOrd;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOd20108(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOd20108Cpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: fnValidateIfOrderItemExists (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOd20108ItmSrc(IN pIdOrd VARCHAR(20), IN pItmcd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd AND Itmcd = pItmcd;
END //

-- lannero: fnValidateIfOrderItemExists (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOd20108ItmSrcCpny(IN pIdOrd VARCHAR(20), IN pItmcd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd AND Itmcd = pItmcd AND CpnyID = pCpnyID;
END //

-- lannero: fnDeleteOrderDetailsModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtOd20108Ordr(IN pIdOrd VARCHAR(20))
BEGIN
    DELETE FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd;
END //

-- lannero: fnDeleteOrderDetailsModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtOd20108OrdrCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    DELETE FROM dtSoRtOd20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: fnDeleteOrderDetailsSubModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtMd20116Ordr(IN pIdOrd VARCHAR(20))
BEGIN
    DELETE FROM dtSoRtMd20116 WHERE SOPNUMBR = pIdOrd;
END //

-- lannero: fnDeleteOrderDetailsSubModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtMd20116OrdrCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    DELETE FROM dtSoRtMd20116 WHERE SOPNUMBR = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: fnValidateIfOrderDetailsReprtExists (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtrp20108OrdrSrc(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd ORDER BY id;
END //

-- lannero: fnValidateIfOrderDetailsReprtExists (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtrp20108OrdrSrcCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: fnDeleteOrderDetailsReprtModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtrp20108Ordr(IN pIdOrd VARCHAR(20))
BEGIN
    DELETE FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd;
END //

-- lannero: fnDeleteOrderDetailsReprtModifying (Modgrl.OrderDetailChecksAndDeletes.vb)
CREATE PROCEDURE spDeleteSQLTablesQrydtSoRtrp20108OrdrCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    DELETE FROM dtSoRtrp20108 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb), oldShowLastOrderPizzaold (frmLanneRo.OldShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesOrderDetailMod3Params(IN pITEMNUMBR VARCHAR(20), IN pSOPNUMBR VARCHAR(20), IN pItmModId VARCHAR(10))
BEGIN
    SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = pITEMNUMBR AND SOPNUMBR = pSOPNUMBR AND ItmModId = pItmModId ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesOrderDetailMod3ParamsCpny(IN pITEMNUMBR VARCHAR(20), IN pSOPNUMBR VARCHAR(20), IN pItmModId VARCHAR(10), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = pITEMNUMBR AND SOPNUMBR = pSOPNUMBR AND ItmModId = pItmModId AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb), oldShowLastOrderPizzaold (frmLanneRo.OldShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesOrderDetailModMod3Params(IN pITEMNUMBR VARCHAR(100), IN pSOPNUMBR VARCHAR(100), IN pModModId VARCHAR(160))
BEGIN
    SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = pITEMNUMBR AND SOPNUMBR = pSOPNUMBR AND ModModId = pModModId ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesOrderDetailModMod3ParamsCpny(IN pITEMNUMBR VARCHAR(100), IN pSOPNUMBR VARCHAR(100), IN pModModId VARCHAR(160), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = pITEMNUMBR AND SOPNUMBR = pSOPNUMBR AND ModModId = pModModId AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(IN pIdOrd VARCHAR(20))
BEGIN
    -- An order header from the history (closed days).
    SELECT * FROM dtSoRhRh20199 WHERE IdOrd = pIdOrd;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5Cpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRhRh20199 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRhRo20198ViewHstry(IN pIdOrd VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRhRo20198 WHERE IdOrd = pIdOrd ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRhRo20198ViewHstryCpny(IN pIdOrd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRhRo20198 WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb), oldShowLastOrderPizzaold (frmLanneRo.OldShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtSoRtIf20115Src(IN pSOPNUMBR VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtIf20115 WHERE SOPNUMBR = pSOPNUMBR;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtSoRtIf20115SrcCpny(IN pSOPNUMBR VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtIf20115 WHERE SOPNUMBR = pSOPNUMBR AND CpnyID = pCpnyID;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb), ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb), oldShowLastOrderPizzaold (frmLanneRo.OldShowLastOrderPizza.vb); miroZa: ShowLastOrderPizza (frmCMS.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtSoRtPx20215Src(IN psopnmbr VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtPx20215 WHERE sopnmbr = psopnmbr;
END //

-- lannero: ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtSoRtPx20215SrcCpny(IN psopnmbr VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtPx20215 WHERE sopnmbr = psopnmbr AND CpnyID = pCpnyID;
END //

-- lannero: EditOrderPizza (frmLanneRo.EditOrderPizza.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtSoRtPx20215SrcCpnyCpny(IN psopnmbr VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtSoRtPx20215 WHERE sopnmbr = psopnmbr AND CpnyID = pCpnyID;
END //

-- lannero: GerneateOrderForwardOdbcPixel (frmLanneRo.ForwardOrderToPosAlert.vb)
CREATE PROCEDURE spGetSQLQueryOrderResponse20125Px(IN psopno VARCHAR(20))
BEGIN
    -- The order to forward to its store: the header with the caller's email and the store's number,
    -- code, name, licence and password codes, under the names of the forward table (dtSoRtPx20215).
    SELECT o.Ph AS ph, (SELECT c.eml FROM dtCtMstr10101 c WHERE c.ph = o.Ph ORDER BY c.id DESC LIMIT 1) AS eml,
           o.IdOrd AS sopnmbr, o.sttus, o.dt, w.locno AS lctnno, w.rxcd AS lctnid, w.rxnm AS lctnnm,
           w.liccde AS licensecde, w.pwdcde
    FROM dtSoRtOh20109 o
    LEFT JOIN dtIvWhse15111 w ON w.codeID = o.idLcton
    WHERE o.IdOrd = psopno;
END //

-- lannero: GerneateOrderForwardOdbcPixel (frmLanneRo.ForwardOrderToPosAlert.vb)
CREATE PROCEDURE SpSopAlrtPosExtInsertr3(IN pph VARCHAR(30), IN peml VARCHAR(40), IN psopnmbr VARCHAR(20), IN psttus VARCHAR(60), IN pdt VARCHAR(8), IN plctnid VARCHAR(60), IN plctnnm VARCHAR(60), IN plctnno INT, IN plicensecde VARCHAR(30), IN ppwdcde VARCHAR(30), IN pgrp VARCHAR(30), IN pordy INT, IN pokds INT)
BEGIN
    INSERT INTO dtSoRtPx20215 (ph, eml, sopnmbr, sttus, dt, lctnid, lctnnm, lctnno, licensecde, pwdcde, grp, ordy, okds)
    VALUES (pph, peml, psopnmbr, psttus, pdt, plctnid, plctnnm, plctnno, plicensecde, ppwdcde, pgrp, pordy, pokds);
END //

-- lannero: GerneateOrderForwardOdbcPixel (frmLanneRo.ForwardOrderToPosAlert.vb)
CREATE PROCEDURE SpSopAlrtPosExtInsertr3Cpny(IN pph VARCHAR(30), IN peml VARCHAR(40), IN psopnmbr VARCHAR(20), IN psttus VARCHAR(60), IN pdt VARCHAR(8), IN plctnid VARCHAR(60), IN plctnnm VARCHAR(60), IN plctnno INT, IN plicensecde VARCHAR(30), IN ppwdcde VARCHAR(30), IN pgrp VARCHAR(30), IN pCpnyID INT, IN pordy INT, IN pokds INT)
BEGIN
    INSERT INTO dtSoRtPx20215 (ph, eml, sopnmbr, sttus, dt, lctnid, lctnnm, lctnno, licensecde, pwdcde, grp, CpnyID, ordy, okds)
    VALUES (pph, peml, psopnmbr, psttus, pdt, plctnid, plctnnm, plctnno, plicensecde, ppwdcde, pgrp, pCpnyID, pordy, pokds);
END //

-- miroZa: FindBranchIntegrationStatusValues (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetSQLSpdtSoRtPx20215src1(IN plctnid VARCHAR(60), IN psopnmbr VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtPx20215 WHERE lctnid = plctnid AND sopnmbr = psopnmbr;
END //

-- miroZa: FindBranchIntegrationStatusValues (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetSQLSpdtSoRtPO20225src1(IN plctnid VARCHAR(60), IN psopnmbr VARCHAR(20))
BEGIN
    SELECT * FROM dtSoRtPO20225 WHERE lctnid = plctnid AND sopnmbr = psopnmbr;
END //

-- lannero: FindCustomerOrderToday (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: FindCustomerOrderToday (frmCMS.AnswerFromAcdQueueList.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamDte(IN ptblName VARCHAR(120), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(8), IN ptblValueWhere1 VARCHAR(8), IN ptblFieldWhere2 VARCHAR(128), IN ptblValueWhere2 VARCHAR(128), IN ptblorder VARCHAR(128))
BEGIN
    -- Rows of a table on a day (the date field, as yyyyMMdd) with a second field equal to a value.
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE DATE_FORMAT(`',
                    REPLACE(ptblFieldWhere1, '`', ''), '`, ''%Y%m%d'') = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? ORDER BY ',
                    REPLACE(ptblorder, '`', ''));
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2;
    DEALLOCATE PREPARE s;
END //

-- lannero: btnMenu29SendToBranchOLF_Click (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE SpInsertdtSoCmplOrd20511(IN pIdOrd VARCHAR(80), IN prxcd VARCHAR(80), IN pdsc VARCHAR(80), IN ptp VARCHAR(80), IN pdt VARCHAR(80), IN pslsmId VARCHAR(80))
BEGIN
    -- A complaint on an order.
    INSERT INTO dtSoCmplOrd20511 (IdOrd, rxcd, dsc, tp, dt, slsmId) VALUES (pIdOrd, prxcd, pdsc, ptp, pdt, pslsmId);
END //

-- lannero: cmdFilterCallsQV_Click (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLTablesQrydtSoRtOh20109ByDate(IN pdtini VARCHAR(8), IN pdtfin VARCHAR(8), IN prxcd VARCHAR(80), IN pslsmId VARCHAR(80))
BEGIN
    -- Orders between two days (yyyyMMdd) of the stores and agents that match (LIKE patterns).
    SELECT o.* FROM dtSoRtOh20109 o INNER JOIN dtIvWhse15111 w ON o.idLcton = w.codeID
    WHERE DATE_FORMAT(o.dt, '%Y%m%d') >= pdtini AND DATE_FORMAT(o.dt, '%Y%m%d') <= pdtfin AND w.rxcd LIKE prxcd AND o.slsmId LIKE pslsmId
    ORDER BY o.dt, o.tm;
END //

-- lannero: SaveOrderPizzaHeader (frmLanneRo.SOPizza.vb)
CREATE PROCEDURE SpInsertCSoRtOh20109R4Nv5(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pCrdHlder VARCHAR(140), IN pcrdTp VARCHAR(120), IN pExprtion VARCHAR(120), IN pcvv VARCHAR(20), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pIdDc VARCHAR(6), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE)
BEGIN
    INSERT INTO dtSoRtOh20109 (IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, CrdHlder, crdTp, Exprtion, cvv, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, IdDc, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm)
    VALUES (pIdOrd, psttus, pslsmId, pdt, ptm, pIdClt, pPh, pIdAddr, pCrdHlder, pcrdTp, pExprtion, pcvv, pGSt, pGtt, pGtx, pPymtTp, pCrdOrdCfrmNo, pidCstNm, pidLcton, pidDlzn, pidSoTp, pidtrxTp, pidSttn, phstnm, pRdyTm, pDlvryNte, pOrdrNte, pIdDc, pgeocode, pgeoStr, pgeoDstnce, pgeoDur, pTxId, ptxDcTp, ptxCpnyNm, pnwclt, pdtftrd, pcllph, pdtebtch, pSTPN, ppymmthdno, pGttSh, pGttCst, pGttBen, pGttPBen, pGttBenSlsm);
END //

-- lannero: SaveOrderPizzaHeader (frmLanneRo.SOPizza.vb)
CREATE PROCEDURE SpInsertCSoRtOh20109R4Nv5Cpny(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pCrdHlder VARCHAR(140), IN pcrdTp VARCHAR(120), IN pExprtion VARCHAR(120), IN pcvv VARCHAR(20), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pIdDc VARCHAR(6), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE, IN pCpnyID INT)
BEGIN
    INSERT INTO dtSoRtOh20109 (IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, CrdHlder, crdTp, Exprtion, cvv, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, IdDc, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm, CpnyID)
    VALUES (pIdOrd, psttus, pslsmId, pdt, ptm, pIdClt, pPh, pIdAddr, pCrdHlder, pcrdTp, pExprtion, pcvv, pGSt, pGtt, pGtx, pPymtTp, pCrdOrdCfrmNo, pidCstNm, pidLcton, pidDlzn, pidSoTp, pidtrxTp, pidSttn, phstnm, pRdyTm, pDlvryNte, pOrdrNte, pIdDc, pgeocode, pgeoStr, pgeoDstnce, pgeoDur, pTxId, ptxDcTp, ptxCpnyNm, pnwclt, pdtftrd, pcllph, pdtebtch, pSTPN, ppymmthdno, pGttSh, pGttCst, pGttBen, pGttPBen, pGttBenSlsm, pCpnyID);
END //

-- lannero: SaveOrderPizzaHeader (frmLanneRo.SOPizza.vb)
CREATE PROCEDURE SpUpdateCSoRtOh20109R4Nv5(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pCrdHlder VARCHAR(140), IN pcrdTp VARCHAR(120), IN pExprtion VARCHAR(120), IN pcvv VARCHAR(20), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pIdDc VARCHAR(6), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE)
BEGIN
    UPDATE dtSoRtOh20109 SET sttus = psttus, slsmId = pslsmId, dt = pdt, tm = ptm, IdClt = pIdClt, Ph = pPh, IdAddr = pIdAddr, CrdHlder = pCrdHlder, crdTp = pcrdTp, Exprtion = pExprtion, cvv = pcvv, GSt = pGSt, Gtt = pGtt, Gtx = pGtx, PymtTp = pPymtTp, CrdOrdCfrmNo = pCrdOrdCfrmNo, idCstNm = pidCstNm, idLcton = pidLcton, idDlzn = pidDlzn, idSoTp = pidSoTp, idtrxTp = pidtrxTp, idSttn = pidSttn, hstnm = phstnm, RdyTm = pRdyTm, DlvryNte = pDlvryNte, OrdrNte = pOrdrNte, IdDc = pIdDc, geocode = pgeocode, geoStr = pgeoStr, geoDstnce = pgeoDstnce, geoDur = pgeoDur, TxId = pTxId, txDcTp = ptxDcTp, txCpnyNm = ptxCpnyNm, nwclt = pnwclt, dtftrd = pdtftrd, cllph = pcllph, dtebtch = pdtebtch, STPN = pSTPN, pymmthdno = ppymmthdno, GttSh = pGttSh, GttCst = pGttCst, GttBen = pGttBen, GttPBen = pGttPBen, GttBenSlsm = pGttBenSlsm
    WHERE IdOrd = pIdOrd;
END //

-- lannero: SaveOrderPizzaHeader (frmLanneRo.SOPizza.vb)
CREATE PROCEDURE SpUpdateCSoRtOh20109R4Nv5Cpny(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pCrdHlder VARCHAR(140), IN pcrdTp VARCHAR(120), IN pExprtion VARCHAR(120), IN pcvv VARCHAR(20), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pIdDc VARCHAR(6), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE, IN pCpnyID INT)
BEGIN
    UPDATE dtSoRtOh20109 SET sttus = psttus, slsmId = pslsmId, dt = pdt, tm = ptm, IdClt = pIdClt, Ph = pPh, IdAddr = pIdAddr, CrdHlder = pCrdHlder, crdTp = pcrdTp, Exprtion = pExprtion, cvv = pcvv, GSt = pGSt, Gtt = pGtt, Gtx = pGtx, PymtTp = pPymtTp, CrdOrdCfrmNo = pCrdOrdCfrmNo, idCstNm = pidCstNm, idLcton = pidLcton, idDlzn = pidDlzn, idSoTp = pidSoTp, idtrxTp = pidtrxTp, idSttn = pidSttn, hstnm = phstnm, RdyTm = pRdyTm, DlvryNte = pDlvryNte, OrdrNte = pOrdrNte, IdDc = pIdDc, geocode = pgeocode, geoStr = pgeoStr, geoDstnce = pgeoDstnce, geoDur = pgeoDur, TxId = pTxId, txDcTp = ptxDcTp, txCpnyNm = ptxCpnyNm, nwclt = pnwclt, dtftrd = pdtftrd, cllph = pcllph, dtebtch = pdtebtch, STPN = pSTPN, pymmthdno = ppymmthdno, GttSh = pGttSh, GttCst = pGttCst, GttBen = pGttBen, GttPBen = pGttPBen, GttBenSlsm = pGttBenSlsm
    WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: SaveOrderHeaderReport (frmLanneRo.SaveOrderHeaderReport.vb)
CREATE PROCEDURE SpInsertdtShRtrp20108ReportHdrR4Nv5(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE)
BEGIN
    INSERT INTO dtShRtrp20108 (IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm)
    VALUES (pIdOrd, psttus, pslsmId, pdt, ptm, pIdClt, pPh, pIdAddr, pGSt, pGtt, pGtx, pPymtTp, pCrdOrdCfrmNo, pidCstNm, pidLcton, pidDlzn, pidSoTp, pidtrxTp, pidSttn, phstnm, pRdyTm, pDlvryNte, pOrdrNte, pgeocode, pgeoStr, pgeoDstnce, pgeoDur, pTxId, ptxDcTp, ptxCpnyNm, pnwclt, pdtftrd, pcllph, pdtebtch, pSTPN, ppymmthdno, pGttSh, pGttCst, pGttBen, pGttPBen, pGttBenSlsm);
END //

-- lannero: SaveOrderHeaderReport (frmLanneRo.SaveOrderHeaderReport.vb)
CREATE PROCEDURE SpInsertdtShRtrp20108ReportHdrR4Nv5Cpny(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE, IN pCpnyID INT)
BEGIN
    INSERT INTO dtShRtrp20108 (IdOrd, sttus, slsmId, dt, tm, IdClt, Ph, IdAddr, GSt, Gtt, Gtx, PymtTp, CrdOrdCfrmNo, idCstNm, idLcton, idDlzn, idSoTp, idtrxTp, idSttn, hstnm, RdyTm, DlvryNte, OrdrNte, geocode, geoStr, geoDstnce, geoDur, TxId, txDcTp, txCpnyNm, nwclt, dtftrd, cllph, dtebtch, STPN, pymmthdno, GttSh, GttCst, GttBen, GttPBen, GttBenSlsm, CpnyID)
    VALUES (pIdOrd, psttus, pslsmId, pdt, ptm, pIdClt, pPh, pIdAddr, pGSt, pGtt, pGtx, pPymtTp, pCrdOrdCfrmNo, pidCstNm, pidLcton, pidDlzn, pidSoTp, pidtrxTp, pidSttn, phstnm, pRdyTm, pDlvryNte, pOrdrNte, pgeocode, pgeoStr, pgeoDstnce, pgeoDur, pTxId, ptxDcTp, ptxCpnyNm, pnwclt, pdtftrd, pcllph, pdtebtch, pSTPN, ppymmthdno, pGttSh, pGttCst, pGttBen, pGttPBen, pGttBenSlsm, pCpnyID);
END //

-- lannero: SaveOrderHeaderReport (frmLanneRo.SaveOrderHeaderReport.vb)
CREATE PROCEDURE SpUpdatedtShRtrp20108ReportHdrR4Nv5(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE)
BEGIN
    UPDATE dtShRtrp20108 SET sttus = psttus, slsmId = pslsmId, dt = pdt, tm = ptm, IdClt = pIdClt, Ph = pPh, IdAddr = pIdAddr, GSt = pGSt, Gtt = pGtt, Gtx = pGtx, PymtTp = pPymtTp, CrdOrdCfrmNo = pCrdOrdCfrmNo, idCstNm = pidCstNm, idLcton = pidLcton, idDlzn = pidDlzn, idSoTp = pidSoTp, idtrxTp = pidtrxTp, idSttn = pidSttn, hstnm = phstnm, RdyTm = pRdyTm, DlvryNte = pDlvryNte, OrdrNte = pOrdrNte, geocode = pgeocode, geoStr = pgeoStr, geoDstnce = pgeoDstnce, geoDur = pgeoDur, TxId = pTxId, txDcTp = ptxDcTp, txCpnyNm = ptxCpnyNm, nwclt = pnwclt, dtftrd = pdtftrd, cllph = pcllph, dtebtch = pdtebtch, STPN = pSTPN, pymmthdno = ppymmthdno, GttSh = pGttSh, GttCst = pGttCst, GttBen = pGttBen, GttPBen = pGttPBen, GttBenSlsm = pGttBenSlsm
    WHERE IdOrd = pIdOrd;
END //

-- lannero: SaveOrderHeaderReport (frmLanneRo.SaveOrderHeaderReport.vb)
CREATE PROCEDURE SpUpdatedtShRtrp20108ReportHdrR4Nv5Cpny(IN pIdOrd VARCHAR(20), IN psttus VARCHAR(60), IN pslsmId VARCHAR(6), IN pdt DATETIME, IN ptm DATETIME, IN pIdClt DOUBLE, IN pPh VARCHAR(30), IN pIdAddr VARCHAR(6), IN pGSt DOUBLE, IN pGtt DOUBLE, IN pGtx DOUBLE, IN pPymtTp INT, IN pCrdOrdCfrmNo VARCHAR(30), IN pidCstNm DOUBLE, IN pidLcton DOUBLE, IN pidDlzn DOUBLE, IN pidSoTp DOUBLE, IN pidtrxTp DOUBLE, IN pidSttn DOUBLE, IN phstnm VARCHAR(80), IN pRdyTm INT, IN pDlvryNte VARCHAR(60), IN pOrdrNte VARCHAR(80), IN pgeocode VARCHAR(80), IN pgeoStr VARCHAR(80), IN pgeoDstnce DOUBLE, IN pgeoDur VARCHAR(30), IN pTxId VARCHAR(30), IN ptxDcTp VARCHAR(5), IN ptxCpnyNm VARCHAR(60), IN pnwclt TINYINT, IN pdtftrd DATETIME, IN pcllph VARCHAR(30), IN pdtebtch VARCHAR(8), IN pSTPN INT, IN ppymmthdno INT, IN pGttSh DOUBLE, IN pGttCst DOUBLE, IN pGttBen DOUBLE, IN pGttPBen DOUBLE, IN pGttBenSlsm DOUBLE, IN pCpnyID INT)
BEGIN
    UPDATE dtShRtrp20108 SET sttus = psttus, slsmId = pslsmId, dt = pdt, tm = ptm, IdClt = pIdClt, Ph = pPh, IdAddr = pIdAddr, GSt = pGSt, Gtt = pGtt, Gtx = pGtx, PymtTp = pPymtTp, CrdOrdCfrmNo = pCrdOrdCfrmNo, idCstNm = pidCstNm, idLcton = pidLcton, idDlzn = pidDlzn, idSoTp = pidSoTp, idtrxTp = pidtrxTp, idSttn = pidSttn, hstnm = phstnm, RdyTm = pRdyTm, DlvryNte = pDlvryNte, OrdrNte = pOrdrNte, geocode = pgeocode, geoStr = pgeoStr, geoDstnce = pgeoDstnce, geoDur = pgeoDur, TxId = pTxId, txDcTp = ptxDcTp, txCpnyNm = ptxCpnyNm, nwclt = pnwclt, dtftrd = pdtftrd, cllph = pcllph, dtebtch = pdtebtch, STPN = pSTPN, pymmthdno = ppymmthdno, GttSh = pGttSh, GttCst = pGttCst, GttBen = pGttBen, GttPBen = pGttPBen, GttBenSlsm = pGttBenSlsm
    WHERE IdOrd = pIdOrd AND CpnyID = pCpnyID;
END //

-- lannero: SaveOrderDataDetailsReport (frmLanneRo.SaveOrderDataDetailsReport.vb)
CREATE PROCEDURE SpInserDatadtSoRtrp20108NR3v4(IN pIdOrd VARCHAR(20), IN ptp VARCHAR(20), IN pdt DATETIME, IN ptm DATETIME, IN pQty DOUBLE, IN pszeId INT, IN pitmcd VARCHAR(20), IN pPrc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pcst DOUBLE, IN pNte VARCHAR(254), IN pOnmtoCod TINYINT, IN pOnmtoCrdt TINYINT, IN pOnmtoeChk TINYINT, IN pmtoChrgeBy DOUBLE, IN pmtoChrgeTp INT, IN pItmModid VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pprcappld INT, IN pcbitmid INT, IN ptpCpn INT, IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20), IN pKeyopt VARCHAR(60))
BEGIN
    INSERT INTO dtSoRtrp20108 (IdOrd, tp, dt, tm, Qty, szeId, itmcd, Prc, Tt, txMto, cst, Nte, OnmtoCod, OnmtoCrdt, OnmtoeChk, mtoChrgeBy, mtoChrgeTp, ItmModid, itmid, prntid, answid, answprc, frcdansw, prcappld, cbitmid, tpCpn, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, Keyopt)
    VALUES (pIdOrd, ptp, pdt, ptm, pQty, pszeId, pitmcd, pPrc, pTt, ptxMto, pcst, pNte, pOnmtoCod, pOnmtoCrdt, pOnmtoeChk, pmtoChrgeBy, pmtoChrgeTp, pItmModid, pitmid, pprntid, panswid, panswprc, pfrcdansw, pprcappld, pcbitmid, ptpCpn, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm, pKeyopt);
END //

-- lannero: SaveOrderDataDetailsReport (frmLanneRo.SaveOrderDataDetailsReport.vb)
CREATE PROCEDURE SpInserDatadtSoRtrp20108NR3v4Cpny(IN pIdOrd VARCHAR(20), IN ptp VARCHAR(20), IN pdt DATETIME, IN ptm DATETIME, IN pQty DOUBLE, IN pszeId INT, IN pitmcd VARCHAR(20), IN pPrc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pcst DOUBLE, IN pNte VARCHAR(254), IN pOnmtoCod TINYINT, IN pOnmtoCrdt TINYINT, IN pOnmtoeChk TINYINT, IN pmtoChrgeBy DOUBLE, IN pmtoChrgeTp INT, IN pItmModid VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pprcappld INT, IN pcbitmid INT, IN ptpCpn INT, IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20), IN pKeyopt VARCHAR(60), IN pCpnyID INT)
BEGIN
    INSERT INTO dtSoRtrp20108 (IdOrd, tp, dt, tm, Qty, szeId, itmcd, Prc, Tt, txMto, cst, Nte, OnmtoCod, OnmtoCrdt, OnmtoeChk, mtoChrgeBy, mtoChrgeTp, ItmModid, itmid, prntid, answid, answprc, frcdansw, prcappld, cbitmid, tpCpn, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, Keyopt, CpnyID)
    VALUES (pIdOrd, ptp, pdt, ptm, pQty, pszeId, pitmcd, pPrc, pTt, ptxMto, pcst, pNte, pOnmtoCod, pOnmtoCrdt, pOnmtoeChk, pmtoChrgeBy, pmtoChrgeTp, pItmModid, pitmid, pprntid, panswid, panswprc, pfrcdansw, pprcappld, pcbitmid, ptpCpn, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm, pKeyopt, pCpnyID);
END //

-- lannero: SaveOrderPizza (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE SpInsertdtSoRtOd20108(IN pIdOrd VARCHAR(20), IN ptp VARCHAR(20), IN pqty DOUBLE, IN pszeId INT, IN pItmcd VARCHAR(20), IN pprc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pcst DOUBLE, IN pNte VARCHAR(254), IN pItmModId VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pcbitmid INT, IN ptpCpn INT, IN pprcappld INT, IN pkeyopt VARCHAR(60), IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20))
BEGIN
    INSERT INTO dtSoRtOd20108 (IdOrd, tp, qty, szeId, Itmcd, prc, Tt, txMto, cst, Nte, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, tpCpn, prcappld, keyopt, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm)
    VALUES (pIdOrd, ptp, pqty, pszeId, pItmcd, pprc, pTt, ptxMto, pcst, pNte, pItmModId, pitmid, pprntid, panswid, panswprc, pfrcdansw, pcbitmid, ptpCpn, pprcappld, pkeyopt, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm);
END //

-- lannero: SaveOrderPizza (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE SpInsertdtSoRtOd20108Cpny(IN pIdOrd VARCHAR(20), IN ptp VARCHAR(20), IN pqty DOUBLE, IN pszeId INT, IN pItmcd VARCHAR(20), IN pprc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pcst DOUBLE, IN pNte VARCHAR(254), IN pItmModId VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pcbitmid INT, IN ptpCpn INT, IN pprcappld INT, IN pkeyopt VARCHAR(60), IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20), IN pCpnyID INT)
BEGIN
    INSERT INTO dtSoRtOd20108 (IdOrd, tp, qty, szeId, Itmcd, prc, Tt, txMto, cst, Nte, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, tpCpn, prcappld, keyopt, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, CpnyID)
    VALUES (pIdOrd, ptp, pqty, pszeId, pItmcd, pprc, pTt, ptxMto, pcst, pNte, pItmModId, pitmid, pprntid, panswid, panswprc, pfrcdansw, pcbitmid, ptpCpn, pprcappld, pkeyopt, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm, pCpnyID);
END //

-- lannero: SaveOrderPizza (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE SpInsertdtSoRtMd20116(IN pSOPNUMBR VARCHAR(20), IN pITEMNUMBR VARCHAR(20), IN pITEMID VARCHAR(20), IN pQTY DOUBLE, IN pMODCODE INT, IN pMODGRPID VARCHAR(20), IN pITEMMODNAME VARCHAR(60), IN pprc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pModModId VARCHAR(160), IN pItmModId VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pcbitmid INT, IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20))
BEGIN
    INSERT INTO dtSoRtMd20116 (SOPNUMBR, ITEMNUMBR, ITEMID, QTY, MODCODE, MODGRPID, ITEMMODNAME, prc, Tt, txMto, ModModId, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm)
    VALUES (pSOPNUMBR, pITEMNUMBR, pITEMID, pQTY, pMODCODE, pMODGRPID, pITEMMODNAME, pprc, pTt, ptxMto, pModModId, pItmModId, pitmid, pprntid, panswid, panswprc, pfrcdansw, pcbitmid, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm);
END //

-- lannero: SaveOrderPizza (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE SpInsertdtSoRtMd20116Cpny(IN pSOPNUMBR VARCHAR(20), IN pITEMNUMBR VARCHAR(20), IN pITEMID VARCHAR(20), IN pQTY DOUBLE, IN pMODCODE INT, IN pMODGRPID VARCHAR(20), IN pITEMMODNAME VARCHAR(60), IN pprc DOUBLE, IN pTt DOUBLE, IN ptxMto DOUBLE, IN pModModId VARCHAR(160), IN pItmModId VARCHAR(30), IN pitmid INT, IN pprntid INT, IN panswid INT, IN panswprc INT, IN pfrcdansw INT, IN pcbitmid INT, IN pcbitmtp INT, IN pcbGrpid VARCHAR(20), IN pCboGrpObj BIGINT, IN pcboMlInf1 VARCHAR(20), IN pcbgrpitm VARCHAR(20), IN pCpnyID INT)
BEGIN
    INSERT INTO dtSoRtMd20116 (SOPNUMBR, ITEMNUMBR, ITEMID, QTY, MODCODE, MODGRPID, ITEMMODNAME, prc, Tt, txMto, ModModId, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm, CpnyID)
    VALUES (pSOPNUMBR, pITEMNUMBR, pITEMID, pQTY, pMODCODE, pMODGRPID, pITEMMODNAME, pprc, pTt, ptxMto, pModModId, pItmModId, pitmid, pprntid, panswid, panswprc, pfrcdansw, pcbitmid, pcbitmtp, pcbGrpid, pCboGrpObj, pcboMlInf1, pcbgrpitm, pCpnyID);
END //

DELIMITER ;
