-- Customers of the order screen: the customer and address of a phone, saving them after an order,
-- phones, order names, birthdays, the find-contact dialog and holidays.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: FindClientDataFields (frmLanneRo.FindClientDataFields.vb)
CREATE PROCEDURE spGetSQLTablesOrderCustomerDetailsN2VW(IN pfph VARCHAR(30))
BEGIN
    -- The customer of a phone with the address it ordered to last (its IdAddr), every field prefixed f as the order
    -- screen reads them (FindClientDataFields).
    SELECT c.id, c.ph, c.LyltyID, c.Tkn,
           c.ph AS fph, c.nm AS fNm, c.CdIntCt AS fcdintct, c.eml AS feml, c.grp AS fgrp, c.nte AS fnte, c.sttus AS fsttus,
           c.tpct AS ftpct, c.txId AS ftxid, c.Cmpny AS fCmpny, c.CmpnyDpto AS fCmpnyDpto, c.Cntrto AS fCntrto,
           c.Crtetm AS fCrtetm, c.EspCm AS fEspCm, c.ExtNo AS fExtNo, c.Slsprsn AS fslsprsn, c.dzne AS fdzne,
           c.lstItmDs AS flstItmDs, c.LstTpOrd AS flstTpOrd, c.lsttrckid AS flstTrckId, c.lstdtCll AS flstdtCll,
           c.lstdtOrd AS flstdtOrd, c.lstrxNm AS flstrxNm, c.nxtdtCll AS fnxtdtCll,
           c.OffcePh AS fOffcePh, c.Rsdtlph AS fRsdtlph, c.bperPh AS fbperPh, c.celPh AS fCelph,
           c.UsrdfndFld1 AS fusrdfndfld1, c.UsrdfndFld2 AS fusrdfndfld2, c.UsrdfndFld3 AS fusrdfndfld3,
           c.UsrdfndFld4 AS fusrdfndfld4, c.UsrdfndFld5 AS fusrdfndfld5, c.UsrdfndFld6 AS fusrdfndfld6,
           IFNULL(a.IdAddr, c.IdAddr) AS fIdAddr, IFNULL(a.addr, c.addr) AS fAddr, IFNULL(a.addr2, c.Addr2) AS fAddr2,
           IFNULL(a.addr3, c.addr3) AS fAddr3, a.AddrBill AS fAddrBill, IFNULL(a.AddrNo, c.AddrNo) AS fAddrNo, a.nm AS fAddrnm,
           IFNULL(a.cty, c.cty) AS fCty, IFNULL(a.st, c.st) AS fSt, IFNULL(a.zpcd, c.zpcd) AS fzpcd
    FROM dtCtMstr10101 c
    LEFT JOIN dtCtAddr10105 a ON a.ph = c.ph AND a.IdAddr = c.IdAddr
    WHERE c.ph = pfph
    ORDER BY c.id;
END //

-- lannero: FindCustomerAddressInfoByPh (Modgrl.LogFilesAndLookups.vb), FindCustomerOthersInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: FindCustomerOthersInfo (Modgrl.CustomerAddressAndDriverLookup.vb)
CREATE PROCEDURE spGetSQLTablesOrderCustomerDetailsv2(IN pph VARCHAR(30))
BEGIN
    SELECT * FROM dtCtMstr10101 WHERE ph = pph ORDER BY id;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE spGetSQLTablesQueryExistPhonedtCtMstr10101(IN pph VARCHAR(30))
BEGIN
    SELECT ph, CdIntCt FROM dtCtMstr10101 WHERE ph = pph;
END //

-- lannero: SettingStatusClients (Modgrl.AnyTableFieldLookups.vb); miroZa: SettingStatusClients (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE SpUpdateCtMstrStatusinf(IN pPh VARCHAR(30), IN psttus VARCHAR(60))
BEGIN
    UPDATE dtCtMstr10101 SET sttus = psttus WHERE ph = pPh;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE SpInsertspContactOrderdtctMstr10101R5Nv6(IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pIdAddr VARCHAR(6), IN peml VARCHAR(120), IN pCrdtCrd VARCHAR(25), IN pCrdHlder VARCHAR(80), IN pCrdTp VARCHAR(60), IN plstdtOrd VARCHAR(8), IN plstItmDs VARCHAR(60), IN plstrxnm VARCHAR(60), IN plstTpOrd VARCHAR(20), IN ptxId VARCHAR(30), IN pdzne VARCHAR(60), IN plstdtCll VARCHAR(8), IN pUsrdfndFldMto1 DOUBLE, IN pAddrNo VARCHAR(6), IN ptpct VARCHAR(40), IN pCmpnyDpto VARCHAR(30), IN pExtNo VARCHAR(20), IN pCrtetm DATETIME, IN pLyltyID VARCHAR(30), IN pTkn VARCHAR(30), IN pCmpny VARCHAR(60))
BEGIN
    INSERT INTO dtCtMstr10101 (ph, nm, IdAddr, eml, CrdtCrd, CrdHlder, CrdTp, lstdtOrd, lstItmDs, lstrxNm, LstTpOrd, txId, dzne, lstdtCll,
                               UsrdfndFldMto1, AddrNo, tpct, CmpnyDpto, ExtNo, Crtetm, LyltyID, Tkn, Cmpny)
    VALUES (pph, pnm, pIdAddr, peml, pCrdtCrd, pCrdHlder, pCrdTp, plstdtOrd, plstItmDs, plstrxnm, plstTpOrd, ptxId, pdzne, plstdtCll,
            pUsrdfndFldMto1, pAddrNo, ptpct, pCmpnyDpto, pExtNo, pCrtetm, pLyltyID, pTkn, pCmpny);
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtctMstr10101R4Nv5(IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pIdAddr VARCHAR(6), IN peml VARCHAR(120), IN pCrdtCrd VARCHAR(25), IN pCrdHlder VARCHAR(80), IN pCrdTp VARCHAR(60), IN plstdtOrd VARCHAR(8), IN plstItmDs VARCHAR(60), IN plstrxnm VARCHAR(60), IN plstTpOrd VARCHAR(20), IN pusrdfndfld5 VARCHAR(50), IN pusrdfndfld6 VARCHAR(50), IN ptxId VARCHAR(30), IN pcdintct VARCHAR(6), IN pdzne VARCHAR(60), IN plstdtCll VARCHAR(8), IN pUsrdfndFldMto1 DOUBLE, IN pAddrNo VARCHAR(6), IN ptpct VARCHAR(40), IN pCmpnyDpto VARCHAR(30), IN pExtNo VARCHAR(20), IN pCrtetm DATETIME, IN pLyltyID VARCHAR(30), IN pTkn VARCHAR(30), IN pCmpny VARCHAR(60))
BEGIN
    -- The customer after an order, with the address it was sent to.
    UPDATE dtCtMstr10101 SET nm = pnm, IdAddr = pIdAddr, eml = peml, CrdtCrd = pCrdtCrd, CrdHlder = pCrdHlder, CrdTp = pCrdTp,
           lstdtOrd = plstdtOrd, lstItmDs = plstItmDs, lstrxNm = plstrxnm, LstTpOrd = plstTpOrd, UsrdfndFld5 = pusrdfndfld5,
           UsrdfndFld6 = pusrdfndfld6, txId = ptxId, dzne = pdzne, lstdtCll = plstdtCll, UsrdfndFldMto1 = pUsrdfndFldMto1,
           AddrNo = pAddrNo, tpct = ptpct, CmpnyDpto = pCmpnyDpto, ExtNo = pExtNo, Crtetm = pCrtetm, LyltyID = pLyltyID,
           Tkn = pTkn, Cmpny = pCmpny
    WHERE ph = pph;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtctMstr10101bR4Nv5(IN pph VARCHAR(30), IN pnm VARCHAR(80), IN peml VARCHAR(120), IN pCrdtCrd VARCHAR(25), IN pCrdHlder VARCHAR(80), IN pCrdTp VARCHAR(60), IN plstdtOrd VARCHAR(8), IN plstItmDs VARCHAR(60), IN plstrxnm VARCHAR(60), IN plstTpOrd VARCHAR(20), IN pusrdfndfld5 VARCHAR(50), IN pusrdfndfld6 VARCHAR(50), IN ptxId VARCHAR(30), IN pcdintct VARCHAR(6), IN pdzne VARCHAR(60), IN plstdtCll VARCHAR(8), IN pUsrdfndFldMto1 DOUBLE, IN pAddrNo VARCHAR(6), IN ptpct VARCHAR(40), IN pCmpnyDpto VARCHAR(30), IN pExtNo VARCHAR(20), IN pCrtetm DATETIME, IN pLyltyID VARCHAR(30), IN pTkn VARCHAR(30), IN pCmpny VARCHAR(60))
BEGIN
    -- The same without the address id.
    UPDATE dtCtMstr10101 SET nm = pnm, eml = peml, CrdtCrd = pCrdtCrd, CrdHlder = pCrdHlder, CrdTp = pCrdTp,
           lstdtOrd = plstdtOrd, lstItmDs = plstItmDs, lstrxNm = plstrxnm, LstTpOrd = plstTpOrd, UsrdfndFld5 = pusrdfndfld5,
           UsrdfndFld6 = pusrdfndfld6, txId = ptxId, dzne = pdzne, lstdtCll = plstdtCll, UsrdfndFldMto1 = pUsrdfndFldMto1,
           AddrNo = pAddrNo, tpct = ptpct, CmpnyDpto = pCmpnyDpto, ExtNo = pExtNo, Crtetm = pCrtetm, LyltyID = pLyltyID,
           Tkn = pTkn, Cmpny = pCmpny
    WHERE ph = pph;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb)
CREATE PROCEDURE spGetSQLSContactpdtCtAddr10105Src2(IN pph VARCHAR(30), IN prxcd VARCHAR(20), IN paddr VARCHAR(180))
BEGIN
    SELECT * FROM dtCtAddr10105 WHERE ph = pph AND rxcd = prxcd AND addr = paddr ORDER BY IdAddr;
END //

-- lannero: FindCustomerAddressInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb), SelectCustomerAdress (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb); miroZa: FindCustomerAddressInfo (Modgrl.CustomerAddressAndDriverLookup.vb), FindCustomerAddressInfo2 (Modgrl.CustomerAddressAndDriverLookup.vb)
CREATE PROCEDURE spGetSQLSContactpdtCtAddr10105Src3(IN pidAddr VARCHAR(6))
BEGIN
    SELECT * FROM dtCtAddr10105 WHERE IdAddr = pidAddr ORDER BY id;
END //

-- lannero: FillCustomerIdAdress (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), SelectCustomerAdress (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spGetSQLSContactpdtCtAddr10105SrcPh(IN pph VARCHAR(80))
BEGIN
    SELECT * FROM dtCtAddr10105 WHERE ph = pph ORDER BY IdAddr;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtCtAddr10105Nv3(IN pIdAddr VARCHAR(6), IN pph VARCHAR(30), IN prxcd VARCHAR(20), IN paddr VARCHAR(180), IN paddr2 VARCHAR(180), IN paddr3 VARCHAR(250), IN pmpAddr VARCHAR(250), IN pzpcd VARCHAR(15), IN pcty VARCHAR(100), IN pst VARCHAR(60), IN plstdtOrd VARCHAR(8), IN pAddrNo VARCHAR(6), IN pzne VARCHAR(60))
BEGIN
    -- The address of a phone at a store and street (no address id yet).
    UPDATE dtCtAddr10105 SET IdAddr = pIdAddr, addr2 = paddr2, addr3 = paddr3, mpAddr = pmpAddr, zpcd = pzpcd, cty = pcty, st = pst,
           lstdtOrd = plstdtOrd, AddrNo = pAddrNo, zne = pzne
    WHERE ph = pph AND rxcd = prxcd AND addr = paddr;
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb)
CREATE PROCEDURE SpUpdatespContactOrderdtCtAddr101052Nv3(IN pIdAddr VARCHAR(6), IN prxcd VARCHAR(20), IN paddr VARCHAR(180), IN paddr2 VARCHAR(180), IN paddr3 VARCHAR(250), IN pmpAddr VARCHAR(250), IN pzpcd VARCHAR(15), IN pcty VARCHAR(100), IN pst VARCHAR(60), IN plstdtOrd VARCHAR(8), IN pAddrNo VARCHAR(6), IN pzne VARCHAR(60))
BEGIN
    -- The address by its id.
    UPDATE dtCtAddr10105 SET rxcd = prxcd, addr = paddr, addr2 = paddr2, addr3 = paddr3, mpAddr = pmpAddr, zpcd = pzpcd, cty = pcty,
           st = pst, lstdtOrd = plstdtOrd, AddrNo = pAddrNo, zne = pzne
    WHERE IdAddr = pIdAddr;
END //

-- lannero: UpdateCustomerPhoneInfo (frmLanneRo.CustomerPhoneInfo.vb)
CREATE PROCEDURE spGetSQLCstmerCodintCntacInf(IN pph VARCHAR(30))
BEGIN
    SELECT ph, CdIntCt FROM dtCtMstr10101 WHERE ph = pph;
END //

-- lannero: FillGridCustomerPhones (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), GetCustomerPhoneInfo (frmLanneRo.CustomerPhoneInfo.vb)
CREATE PROCEDURE spGetSQLCstmerCodintCntacInfv2(IN pph VARCHAR(30))
BEGIN
    SELECT ph, CdIntCt, Rsdtlph, OffcePh, bperPh AS BperPh, celPh AS Celph FROM dtCtMstr10101 WHERE ph = pph;
END //

-- lannero: UpdateCustomerPhoneInfo (frmLanneRo.CustomerPhoneInfo.vb)
CREATE PROCEDURE SpUpdateCtMstrCntctPhinf(IN ppPh VARCHAR(30), IN ppRsdtlph VARCHAR(20), IN ppOffcePh VARCHAR(20), IN ppBperPh VARCHAR(20), IN ppCelph VARCHAR(20), IN ppFxNo VARCHAR(20))
BEGIN
    UPDATE dtCtMstr10101 SET Rsdtlph = ppRsdtlph, OffcePh = ppOffcePh, bperPh = ppBperPh, celPh = ppCelph, fxno = ppFxNo WHERE ph = ppPh;
END //

-- lannero: FindCustomerHappyBird (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), UpdateCustomerDoB (frmLanneRo.CustomerBirthdayAndLookup.vb)
CREATE PROCEDURE spGetSQLTablesQueryHappyBirddtCtDobG10111R2(IN pph VARCHAR(20), IN pnm VARCHAR(80), IN pmm INT, IN pdd INT)
BEGIN
    SELECT * FROM dtCtDobG10111 WHERE ph = pph AND nm = pnm AND mm = pmm AND dd = pdd;
END //

-- lannero: FindIDCallOrderName (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), SaveCustomerOrderNameParams (Modgrl.SaveCustomerOrderNameParams.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtCtMstr10119Src2(IN pph VARCHAR(30), IN pnm VARCHAR(60))
BEGIN
    SELECT *, id AS idCstNm FROM dtCtMstr10119 WHERE ph = pph AND nm = pnm ORDER BY id;
END //

-- lannero: FindCustomerNameInfo (Modgrl.CustomerAndSalesmanLookups.vb), FindCustomerNameInfoFields (frmLanneRo.CustomerLookupsAndWebMembers.vb), FindCustomerNameInfov2 (Modgrl.CustomerAndSalesmanLookups.vb); miroZa: FindCustomerNameInfoFields (Modgrl.TableFieldAndCustomerLookup.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtCtMstr10119SrcID(IN pfid INT)
BEGIN
    SELECT *, id AS idCstNm FROM dtCtMstr10119 WHERE id = pfid;
END //

-- lannero: FindCustomerNameInfo (Modgrl.CustomerAndSalesmanLookups.vb), FindCustomerNameInfoFields (frmLanneRo.CustomerLookupsAndWebMembers.vb), FindCustomerNameInfov2 (Modgrl.CustomerAndSalesmanLookups.vb); miroZa: FindCustomerNameInfo (Modgrl.TableFieldAndCustomerLookup.vb), FindCustomerNameInfoFields (Modgrl.TableFieldAndCustomerLookup.vb)
CREATE PROCEDURE spGetSQLTablesQuerydtCtMstr10119SrcIDV2(IN pfCodeID INT)
BEGIN
    SELECT *, id AS idCstNm FROM dtCtMstr10119 WHERE id = pfCodeID;
END //

-- lannero: SaveCustomerOrderNameParams (Modgrl.SaveCustomerOrderNameParams.vb)
CREATE PROCEDURE SpInsertspContactOrderdtCtMstr10119Nv4(IN pcdintct VARCHAR(60), IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pcodeID INT, IN pExtNo VARCHAR(20), IN pDpto VARCHAR(30))
BEGIN
    INSERT INTO dtCtMstr10119 (CdIntCt, ph, nm, codeID, ExtNo, Dpto) VALUES (pcdintct, pph, pnm, pcodeID, pExtNo, pDpto);
END //

-- lannero: SaveCustomerOrderNameParams (Modgrl.SaveCustomerOrderNameParams.vb)
CREATE PROCEDURE SpInsertspContactOrderdtCtMstr10119Nv5(IN pcdintct VARCHAR(60), IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pcodeID INT, IN pcelph VARCHAR(20), IN pntfSMS BIGINT, IN pExtNo VARCHAR(20), IN pDpto VARCHAR(30))
BEGIN
    INSERT INTO dtCtMstr10119 (CdIntCt, ph, nm, codeID, celph, ntfSMS, ExtNo, Dpto) VALUES (pcdintct, pph, pnm, pcodeID, pcelph, pntfSMS, pExtNo, pDpto);
END //

-- lannero: SaveCustomerOrderNameParams (Modgrl.SaveCustomerOrderNameParams.vb)
CREATE PROCEDURE SpUpdateSpContactOrderdtCtMstr10119Nv4(IN pcdintct VARCHAR(60), IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pcodeID INT, IN pExtNo VARCHAR(20), IN pDpto VARCHAR(30))
BEGIN
    UPDATE dtCtMstr10119 SET CdIntCt = pcdintct, codeID = pcodeID, ExtNo = pExtNo, Dpto = pDpto WHERE ph = pph AND nm = pnm;
END //

-- lannero: SaveCustomerOrderNameParams (Modgrl.SaveCustomerOrderNameParams.vb)
CREATE PROCEDURE SpUpdateSpContactOrderdtCtMstr10119Nv5(IN pcdintct VARCHAR(60), IN pph VARCHAR(30), IN pnm VARCHAR(80), IN pcodeID INT, IN pcelph VARCHAR(20), IN pntfSMS BIGINT, IN pExtNo VARCHAR(20), IN pDpto VARCHAR(30))
BEGIN
    UPDATE dtCtMstr10119 SET CdIntCt = pcdintct, codeID = pcodeID, celph = pcelph, ntfSMS = pntfSMS, ExtNo = pExtNo, Dpto = pDpto WHERE ph = pph AND nm = pnm;
END //

-- lannero: btnFind_Click (dlgFindContact.vb)
CREATE PROCEDURE spGetSQLSContactpdtctMstr10101SrcNm(IN pnm VARCHAR(80), IN pph VARCHAR(80))
BEGIN
    SELECT ph, nm, addr, cty FROM dtCtMstr10101 WHERE nm LIKE pnm OR ph LIKE pph ORDER BY nm;
END //

-- lannero: FindHollyDaysDate (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: FindHollyDaysDate (frmCMS.LoginDurationHolidaysCallAlert.vb)
CREATE PROCEDURE spGetSQLHllydaysdtCrHlDt60234(IN pdd VARCHAR(2), IN pmm VARCHAR(2), IN pPrptl TINYINT)
BEGIN
    SELECT yy, mm, dd, Prptl, dt FROM dtCrHlDt60234 WHERE dd = pdd AND mm = pmm AND Prptl = pPrptl;
END //

-- lannero: FindHollyDaysDate (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: FindHollyDaysDate (frmCMS.LoginDurationHolidaysCallAlert.vb)
CREATE PROCEDURE spGetSQLHllydays2yydtCrHlDt60234(IN pdd VARCHAR(2), IN pmm VARCHAR(2), IN pyy VARCHAR(4))
BEGIN
    SELECT yy, mm, dd, Prptl, dt FROM dtCrHlDt60234 WHERE dd = pdd AND mm = pmm AND yy = pyy;
END //

DELIMITER ;
