-- Items uploaded from the POS when an order is saved (UploadProductsCloud, into the item table it names), and the
-- online copy of the customer addresses (UpdateCustomerInfoCloud).

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: UploadProductsCloud (Modgrl.UploadProductsCloud.vb)
CREATE PROCEDURE spInsertSQLTableDnyPrdsFromPixelPOS4v4(IN ptblName VARCHAR(30), IN pitmcd VARCHAR(20), IN pItmds VARCHAR(160), IN pusrdf1 VARCHAR(20), IN pPrc DOUBLE, IN pPrc2 DOUBLE, IN pPrc3 DOUBLE, IN pPrc4 DOUBLE, IN pPrc5 DOUBLE, IN pPrc6 DOUBLE, IN pPrc7 DOUBLE, IN pPrc8 DOUBLE, IN pPrc9 DOUBLE, IN pPrc10 DOUBLE, IN ptt DOUBLE, IN pcst DOUBLE, IN pUltcst DOUBLE, IN ptxPymnt TINYINT, IN ptxId VARCHAR(20), IN pusrdf2 VARCHAR(20), IN pOutSls TINYINT, IN pbclor VARCHAR(20), IN pfclor VARCHAR(20), IN pItmDsCht VARCHAR(80), IN pusdItmCt INT, IN pItmDsSh VARCHAR(20), IN prfCde VARCHAR(20), IN ponspcal TINYINT, IN pusrdf3 VARCHAR(20), IN pspclprc DOUBLE, IN pwght VARCHAR(20), IN plngh VARCHAR(20), IN puom VARCHAR(10), IN puob VARCHAR(10), IN pcdbrr VARCHAR(13), IN pcfgNo VARCHAR(20), IN pGrp VARCHAR(20), IN pKeyOpt VARCHAR(20), IN pidord INT, IN ptx1 INT, IN ptx2 INT, IN ptx3 INT, IN ptx4 INT, IN ptx5 INT, IN pQstn1 VARCHAR(20), IN pQstn2 VARCHAR(20), IN pQstn3 VARCHAR(20), IN pQstn4 VARCHAR(20), IN pQstn5 VARCHAR(20), IN pshincld TINYINT)
BEGIN
    -- An item uploaded from the POS into the item table named by ptblName.
    SET @q = CONCAT('INSERT INTO `', REPLACE(ptblName, '`', ''), '` (itmcd, Itmds, usrdf1, Prc, Prc2, Prc3, Prc4, Prc5, Prc6, Prc7, Prc8, Prc9, Prc10, tt, cst, Ultcst, txPymnt, txId, usrdf2, OutSls, bclor, fclor, ItmDsCht, usdItmCt, ItmDsSh, rfCde, onspcal, usrdf3, spclprc, wght, lngh, uom, uob, cdbrr, cfgNo, Grp, KeyOpt, idord, tx1, tx2, tx3, tx4, tx5, Qstn1, Qstn2, Qstn3, Qstn4, Qstn5, shincld) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)');
    PREPARE s FROM @q;
    EXECUTE s USING pitmcd, pItmds, pusrdf1, pPrc, pPrc2, pPrc3, pPrc4, pPrc5, pPrc6, pPrc7, pPrc8, pPrc9, pPrc10, ptt, pcst, pUltcst, ptxPymnt, ptxId, pusrdf2, pOutSls, pbclor, pfclor, pItmDsCht, pusdItmCt, pItmDsSh, prfCde, ponspcal, pusrdf3, pspclprc, pwght, plngh, puom, puob, pcdbrr, pcfgNo, pGrp, pKeyOpt, pidord, ptx1, ptx2, ptx3, ptx4, ptx5, pQstn1, pQstn2, pQstn3, pQstn4, pQstn5, pshincld;
    DEALLOCATE PREPARE s;
END //

-- lannero: UploadProductsCloud (Modgrl.UploadProductsCloud.vb)
CREATE PROCEDURE SpUpdatedSQLTablesPrdsStatusFromPixelPOSv5(IN ptblName VARCHAR(30), IN pitmcd VARCHAR(20), IN pItmds VARCHAR(160), IN pshincld TINYINT, IN pusrdf1 VARCHAR(20), IN pGrp VARCHAR(20), IN pKeyOpt VARCHAR(20), IN pPrc DOUBLE, IN pPrc2 DOUBLE, IN pPrc3 DOUBLE, IN pPrc4 DOUBLE, IN pPrc5 DOUBLE, IN pPrc6 DOUBLE, IN pPrc7 DOUBLE, IN pPrc8 DOUBLE, IN pPrc9 DOUBLE, IN pPrc10 DOUBLE, IN ptt DOUBLE, IN pItmDsCht VARCHAR(80), IN pusdItmCt INT, IN pItmDsSh VARCHAR(20), IN prfCde VARCHAR(20), IN pidord INT, IN pQstn1 VARCHAR(20), IN pQstn2 VARCHAR(20), IN pQstn3 VARCHAR(20), IN pQstn4 VARCHAR(20), IN pQstn5 VARCHAR(20))
BEGIN
    SET @q = CONCAT('UPDATE `', REPLACE(ptblName, '`', ''), '` SET Itmds = ?, shincld = ?, usrdf1 = ?, Grp = ?, KeyOpt = ?, Prc = ?, Prc2 = ?, Prc3 = ?, Prc4 = ?, Prc5 = ?, Prc6 = ?, Prc7 = ?, Prc8 = ?, Prc9 = ?, Prc10 = ?, tt = ?, ItmDsCht = ?, usdItmCt = ?, ItmDsSh = ?, rfCde = ?, idord = ?, Qstn1 = ?, Qstn2 = ?, Qstn3 = ?, Qstn4 = ?, Qstn5 = ? WHERE itmcd = ?');
    PREPARE s FROM @q;
    EXECUTE s USING pItmds, pshincld, pusrdf1, pGrp, pKeyOpt, pPrc, pPrc2, pPrc3, pPrc4, pPrc5, pPrc6, pPrc7, pPrc8, pPrc9, pPrc10, ptt, pItmDsCht, pusdItmCt, pItmDsSh, prfCde, pidord, pQstn1, pQstn2, pQstn3, pQstn4, pQstn5, pitmcd;
    DEALLOCATE PREPARE s;
END //

-- lannero: UploadProductsCloud (Modgrl.UploadProductsCloud.vb)
CREATE PROCEDURE spInsertSQLTableDnyPrdsFromPixelPOS4v4Cpny(IN ptblName VARCHAR(30), IN pitmcd VARCHAR(20), IN pItmds VARCHAR(160), IN pusrdf1 VARCHAR(20), IN pPrc DOUBLE, IN pPrc2 DOUBLE, IN pPrc3 DOUBLE, IN pPrc4 DOUBLE, IN pPrc5 DOUBLE, IN pPrc6 DOUBLE, IN pPrc7 DOUBLE, IN pPrc8 DOUBLE, IN pPrc9 DOUBLE, IN pPrc10 DOUBLE, IN ptt DOUBLE, IN pcst DOUBLE, IN pUltcst DOUBLE, IN ptxPymnt TINYINT, IN ptxId VARCHAR(20), IN pusrdf2 VARCHAR(20), IN pOutSls TINYINT, IN pbclor VARCHAR(20), IN pfclor VARCHAR(20), IN pItmDsCht VARCHAR(80), IN pusdItmCt INT, IN pItmDsSh VARCHAR(20), IN prfCde VARCHAR(20), IN ponspcal TINYINT, IN pusrdf3 VARCHAR(20), IN pspclprc DOUBLE, IN pwght VARCHAR(20), IN plngh VARCHAR(20), IN puom VARCHAR(10), IN puob VARCHAR(10), IN pcdbrr VARCHAR(13), IN pcfgNo VARCHAR(20), IN pGrp VARCHAR(20), IN pKeyOpt VARCHAR(20), IN pidord INT, IN ptx1 INT, IN ptx2 INT, IN ptx3 INT, IN ptx4 INT, IN ptx5 INT, IN pQstn1 VARCHAR(20), IN pQstn2 VARCHAR(20), IN pQstn3 VARCHAR(20), IN pQstn4 VARCHAR(20), IN pQstn5 VARCHAR(20), IN pshincld TINYINT, IN pCpnyID INT)
BEGIN
    -- An item uploaded from the POS into the item table named by ptblName.
    SET @q = CONCAT('INSERT INTO `', REPLACE(ptblName, '`', ''), '` (itmcd, Itmds, usrdf1, Prc, Prc2, Prc3, Prc4, Prc5, Prc6, Prc7, Prc8, Prc9, Prc10, tt, cst, Ultcst, txPymnt, txId, usrdf2, OutSls, bclor, fclor, ItmDsCht, usdItmCt, ItmDsSh, rfCde, onspcal, usrdf3, spclprc, wght, lngh, uom, uob, cdbrr, cfgNo, Grp, KeyOpt, idord, tx1, tx2, tx3, tx4, tx5, Qstn1, Qstn2, Qstn3, Qstn4, Qstn5, shincld, CpnyID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)');
    PREPARE s FROM @q;
    EXECUTE s USING pitmcd, pItmds, pusrdf1, pPrc, pPrc2, pPrc3, pPrc4, pPrc5, pPrc6, pPrc7, pPrc8, pPrc9, pPrc10, ptt, pcst, pUltcst, ptxPymnt, ptxId, pusrdf2, pOutSls, pbclor, pfclor, pItmDsCht, pusdItmCt, pItmDsSh, prfCde, ponspcal, pusrdf3, pspclprc, pwght, plngh, puom, puob, pcdbrr, pcfgNo, pGrp, pKeyOpt, pidord, ptx1, ptx2, ptx3, ptx4, ptx5, pQstn1, pQstn2, pQstn3, pQstn4, pQstn5, pshincld, pCpnyID;
    DEALLOCATE PREPARE s;
END //

-- lannero: UploadProductsCloud (Modgrl.UploadProductsCloud.vb)
CREATE PROCEDURE SpUpdatedSQLTablesPrdsStatusFromPixelPOSv5Cpny(IN ptblName VARCHAR(30), IN pitmcd VARCHAR(20), IN pItmds VARCHAR(160), IN pshincld TINYINT, IN pusrdf1 VARCHAR(20), IN pGrp VARCHAR(20), IN pKeyOpt VARCHAR(20), IN pPrc DOUBLE, IN pPrc2 DOUBLE, IN pPrc3 DOUBLE, IN pPrc4 DOUBLE, IN pPrc5 DOUBLE, IN pPrc6 DOUBLE, IN pPrc7 DOUBLE, IN pPrc8 DOUBLE, IN pPrc9 DOUBLE, IN pPrc10 DOUBLE, IN ptt DOUBLE, IN pItmDsCht VARCHAR(80), IN pusdItmCt INT, IN pItmDsSh VARCHAR(20), IN prfCde VARCHAR(20), IN pidord INT, IN pQstn1 VARCHAR(20), IN pQstn2 VARCHAR(20), IN pQstn3 VARCHAR(20), IN pQstn4 VARCHAR(20), IN pQstn5 VARCHAR(20), IN pCpnyID INT)
BEGIN
    SET @q = CONCAT('UPDATE `', REPLACE(ptblName, '`', ''), '` SET Itmds = ?, shincld = ?, usrdf1 = ?, Grp = ?, KeyOpt = ?, Prc = ?, Prc2 = ?, Prc3 = ?, Prc4 = ?, Prc5 = ?, Prc6 = ?, Prc7 = ?, Prc8 = ?, Prc9 = ?, Prc10 = ?, tt = ?, ItmDsCht = ?, usdItmCt = ?, ItmDsSh = ?, rfCde = ?, idord = ?, Qstn1 = ?, Qstn2 = ?, Qstn3 = ?, Qstn4 = ?, Qstn5 = ? WHERE itmcd = ? AND CpnyID = ?');
    PREPARE s FROM @q;
    EXECUTE s USING pItmds, pshincld, pusrdf1, pGrp, pKeyOpt, pPrc, pPrc2, pPrc3, pPrc4, pPrc5, pPrc6, pPrc7, pPrc8, pPrc9, pPrc10, ptt, pItmDsCht, pusdItmCt, pItmDsSh, prfCde, pidord, pQstn1, pQstn2, pQstn3, pQstn4, pQstn5, pitmcd, pCpnyID;
    DEALLOCATE PREPARE s;
END //

-- lannero: UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtCtAddr10105Nv2(IN pIdAddr VARCHAR(6), IN pph VARCHAR(30), IN prxcd VARCHAR(20), IN paddr VARCHAR(180), IN paddr2 VARCHAR(180), IN paddr3 VARCHAR(250), IN pmpAddr VARCHAR(250), IN pzpcd VARCHAR(15), IN pcty VARCHAR(100), IN pst VARCHAR(60), IN plstdtOrd VARCHAR(8), IN pAddrNo VARCHAR(6))
BEGIN
    -- The online copy of an address (UpdateCustomerInfoCloud), by phone, store and street.
    UPDATE dtCtAddr10105 SET IdAddr = pIdAddr, addr2 = paddr2, addr3 = paddr3, mpAddr = pmpAddr, zpcd = pzpcd, cty = pcty, st = pst,
           lstdtOrd = plstdtOrd, AddrNo = pAddrNo
    WHERE ph = pph AND rxcd = prxcd AND addr = paddr;
END //

-- lannero: UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtCtAddr101052Nv2(IN pIdAddr VARCHAR(6), IN paddr VARCHAR(180), IN paddr2 VARCHAR(180), IN paddr3 VARCHAR(250), IN pmpAddr VARCHAR(250), IN pzpcd VARCHAR(15), IN pcty VARCHAR(100), IN pst VARCHAR(60), IN plstdtOrd VARCHAR(8), IN pAddrNo VARCHAR(6))
BEGIN
    UPDATE dtCtAddr10105 SET addr = paddr, addr2 = paddr2, addr3 = paddr3, mpAddr = pmpAddr, zpcd = pzpcd, cty = pcty, st = pst,
           lstdtOrd = plstdtOrd, AddrNo = pAddrNo
    WHERE IdAddr = pIdAddr;
END //

DELIMITER ;
