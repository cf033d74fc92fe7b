-- Contacts (frmContacts): the lookup lists of its Load, the customer record by phone (read, insert, update, delete,
-- bound by spGetStoredProcParams to the Tags dtctMstr10101@field), territory, customer type, category and priority
-- additions, and the address book.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: StartLoadSection (frmAcdGroupUsers.RemoveAgentsAndGroupEditing.vb)
CREATE PROCEDURE spGetagntgrpspdtAcAGrp55106Lst()
BEGIN
    SELECT * FROM dtAcAGrp55106 ORDER BY GrpNm;
END //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb)
CREATE PROCEDURE SpGetSQLSpdtCrCtry60202Lst()
BEGIN
    SELECT * FROM dtCrCtry60202 ORDER BY nm;
END //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb)
CREATE PROCEDURE SpGetSQLSpdtCrRgn060201Lst()
BEGIN
    SELECT * FROM dtCrRgn060201 ORDER BY nm;
END //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb)
CREATE PROCEDURE SpGetSQLSpdtCrSrgn60205Lst()
BEGIN
    SELECT * FROM dtCrSrgn60205 ORDER BY des;
END //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb)
CREATE PROCEDURE spGetCstmrGrpdtCtGrCt10107()
BEGIN
    SELECT * FROM dtCtGrCt10107 ORDER BY grpct;
END //

-- lannero: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb), frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrZne060200Lst()
BEGIN
    SELECT * FROM dtCrZne060200 ORDER BY dsc;
END //

-- lannero: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb), frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrTpCt60198Lst()
BEGIN
    SELECT * FROM dtCrTpCt60198 ORDER BY des;
END //

-- lannero: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb), frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrCtgr60199Lst()
BEGIN
    SELECT * FROM dtCrCtgr60199 ORDER BY des;
END //

-- lannero: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb), frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: btnSaveNew_Click (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtAcSkll55116Lst()
BEGIN
    SELECT * FROM dtAcSkll55116 ORDER BY Id;
END //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb)
CREATE PROCEDURE spGetSQLSpdtCrCty060203Lst()
BEGIN
    SELECT * FROM dtCrCty060203 ORDER BY nm;
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrZne060200Src(IN pSrcValue VARCHAR(60))
BEGIN
    SELECT * FROM dtCrZne060200 WHERE dsc = pSrcValue;
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrTpCt60198Src(IN pSrcValue VARCHAR(60))
BEGIN
    SELECT * FROM dtCrTpCt60198 WHERE des = pSrcValue;
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtCrCtgr60199Src(IN pSrcValue VARCHAR(60))
BEGIN
    SELECT * FROM dtCrCtgr60199 WHERE des = pSrcValue;
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpGetSQLSpdtAcSkll55116Src(IN pSrcValue VARCHAR(60))
BEGIN
    SELECT * FROM dtAcSkll55116 WHERE Dsc = pSrcValue;
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpInsertspaccntsrvdtCrZne060200(IN pcd VARCHAR(10), IN pdsc VARCHAR(80))
BEGIN
    INSERT INTO dtCrZne060200 (cd, dsc) VALUES (pcd, pdsc);
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpInsertspaccntsrvdtCrTpCt60198(IN pcd VARCHAR(10), IN pdes VARCHAR(80))
BEGIN
    INSERT INTO dtCrTpCt60198 (cd, des) VALUES (pcd, pdes);
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpInsertspaccntsrvdtCrCtgr60199(IN pcd VARCHAR(10), IN pdes VARCHAR(80))
BEGIN
    INSERT INTO dtCrCtgr60199 (cd, des) VALUES (pcd, pdes);
END //

-- lannero: AddNewValueField (frmContacts.AddNewValueAndQuery.vb); miroZa: AddNewValueField (frmContacts.AddNewValueAndQuery.vb)
CREATE PROCEDURE SpInsertspaccntsrvdtAcSkll55116(IN pcd VARCHAR(8), IN pdsc VARCHAR(80), IN pAcdGrpId VARCHAR(20))
BEGIN
    INSERT INTO dtAcSkll55116 (cd, Dsc, AcdGrpId) VALUES (pcd, pdsc, pAcdGrpId);
END //

-- lannero: UpdateCustomerInfo (frmLanneRo.UpdateCustomerInfo.vb), UpdateCustomerInfoCloud (frmLanneRo.UpdateCustomerInfoCloud.vb), cmdSaveAddress_Click (frmContacts.AddressBookLabelsAndSave.vb)
CREATE PROCEDURE SpInsertspContactOrderdtCtAddr10105NR3(IN pIdAddr VARCHAR(6), IN pph VARCHAR(30), IN pOthrPh VARCHAR(30), IN paddr VARCHAR(180), IN paddr2 VARCHAR(180), IN paddr3 VARCHAR(180), IN pmpAddr VARCHAR(250), IN pzpcd VARCHAR(15), IN pcty VARCHAR(100), IN pst VARCHAR(60), IN plstdtOrd VARCHAR(8), IN prxcd VARCHAR(20), IN pzne VARCHAR(40), IN pAddrNo VARCHAR(6))
BEGIN
    INSERT INTO dtCtAddr10105 (IdAddr, ph, OthrPh, addr, addr2, addr3, mpAddr, zpcd, cty, st, lstdtOrd, rxcd, zne, AddrNo)
    VALUES (pIdAddr, pph, pOthrPh, paddr, paddr2, paddr3, pmpAddr, pzpcd, pcty, pst, plstdtOrd, prxcd, pzne, pAddrNo);
END //

-- lannero: btnDeleteAddressBook_Click (frmContacts.AddressBookLabelsAndSave.vb)
CREATE PROCEDURE SpDeleteSQLContactdtCtAddr10105(IN pIdAddr VARCHAR(6), IN pph VARCHAR(30))
BEGIN
    DELETE FROM dtCtAddr10105 WHERE IdAddr = pIdAddr AND ph = pph;
END //

-- lannero: DisplayContactInfRemote (frmContacts.AddressBookLabelsAndSave.vb), FindCustomerInfo (Modgrl.CustomerAndSalesmanLookups.vb), FindCustomerOrderSalesTypeInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb), frmContacts_Load (frmContacts.LoadAndRecordModes.vb), tstbSave_Click (frmContacts.AddressBookLabelsAndSave.vb), txtCustomerPhone_Validating (frmContacts.AddressBookLabelsAndSave.vb); miroZa: FindCustomerInfo (Modgrl.TableFieldAndCustomerLookup.vb)
CREATE PROCEDURE spGetSQLSContactpdtctMstr10101(IN pph VARCHAR(30))
BEGIN
    SELECT * FROM dtCtMstr10101 WHERE ph = pph ORDER BY id;
END //

-- lannero: tstbSave_Click (frmContacts.AddressBookLabelsAndSave.vb)
CREATE PROCEDURE SpInsertSQLContactdtctMstr10101(IN paccntNo VARCHAR(255), IN pAcdGrpExt VARCHAR(255), IN pAcdGrpNm VARCHAR(255), IN paddr VARCHAR(255), IN pAddr2 VARCHAR(255), IN paddr3 VARCHAR(255), IN panvsry DATETIME, IN pBce DOUBLE, IN pBcePdte DOUBLE, IN pbperPh VARCHAR(255), IN pCdIntCt VARCHAR(255), IN pcelPh VARCHAR(255), IN pChldrn TINYINT, IN pCmpny VARCHAR(255), IN pCmpnyAsstnt VARCHAR(255), IN pCmpnyBss VARCHAR(255), IN pCmpnyDpto VARCHAR(255), IN pCmpnyPstn VARCHAR(255), IN pCntct1 VARCHAR(255), IN pCntct2 VARCHAR(255), IN pCntct3 VARCHAR(255), IN pCntctFinTm DATETIME, IN pCntctIniTm DATETIME, IN pCntrto VARCHAR(255), IN pCntry VARCHAR(255), IN pctgry VARCHAR(255), IN pcty VARCHAR(255), IN pDctoPdte DOUBLE, IN pDctoVcdo DOUBLE, IN pDob DATETIME, IN peml VARCHAR(255), IN peml2 VARCHAR(255), IN pExtNo VARCHAR(255), IN pFmneNm VARCHAR(255), IN pFthr VARCHAR(255), IN pfxno VARCHAR(255), IN pfxno2 VARCHAR(255), IN pgrp VARCHAR(255), IN pHeigth VARCHAR(255), IN pLmtCr DOUBLE, IN plstdtOrd VARCHAR(255), IN pLstTpOrd VARCHAR(255), IN pMlneNm VARCHAR(255), IN pMntlyPmnt DOUBLE, IN pMrrd TINYINT, IN pMthr VARCHAR(255), IN pmto030 DOUBLE, IN pmto3160 DOUBLE, IN pmto6190 DOUBLE, IN pmto91120 DOUBLE, IN pmtoM120 DOUBLE, IN pMtoPgdo DOUBLE, IN pmtott DOUBLE, IN pMtoVcdo DOUBLE, IN pnm VARCHAR(255), IN pOcptn VARCHAR(255), IN pOffcePh VARCHAR(255), IN pOnCntct1 TINYINT, IN pOnCntct2 TINYINT, IN pOnCntct3 TINYINT, IN pOnCntctTm TINYINT, IN pOthrPh1 VARCHAR(255), IN pOthrPh2 VARCHAR(255), IN pph VARCHAR(255), IN pPhto VARCHAR(255), IN pPrfssn VARCHAR(255), IN pPrsnlId VARCHAR(255), IN pprtyid VARCHAR(255), IN pQfmne VARCHAR(255), IN pQmlne VARCHAR(255), IN pRgn VARCHAR(255), IN pRltdPrsn VARCHAR(255), IN pRprsttv VARCHAR(255), IN pRsdtlph VARCHAR(255), IN pScrtyId VARCHAR(255), IN pSex VARCHAR(255), IN pSlsprsn VARCHAR(255), IN pSlsRgn VARCHAR(255), IN pslttn VARCHAR(255), IN pst VARCHAR(255), IN ptpct VARCHAR(255), IN pTtle VARCHAR(255), IN pUsrdfndFld1 VARCHAR(255), IN pUsrdfndFld2 VARCHAR(255), IN pUsrdfndFld3 VARCHAR(255), IN pUsrdfndFld4 VARCHAR(255), IN pUsrdfndFld5 VARCHAR(255), IN pUsrdfndFld6 VARCHAR(255), IN pUsrdfndFldMto1 DOUBLE, IN pUsrdfndFldMto2 DOUBLE, IN pUsrdfndFldMto3 DOUBLE, IN pUsrdfndFldMto4 DOUBLE, IN pUsrdfndFldMto5 DOUBLE, IN pUsrdfndFldMto6 DOUBLE, IN pWeigth VARCHAR(255), IN pwfeHbndNm VARCHAR(255), IN pYrPmnt DOUBLE, IN pzne VARCHAR(255), IN pzpcd VARCHAR(255))
BEGIN
    -- One parameter per field of frmContacts (Tags dtctMstr10101@field), bound through spGetStoredProcParams.
    INSERT INTO dtCtMstr10101 (accntNo, AcdGrpExt, AcdGrpNm, addr, Addr2, addr3, anvsry, Bce, BcePdte, bperPh, CdIntCt, celPh, Chldrn, Cmpny, CmpnyAsstnt, CmpnyBss, CmpnyDpto, CmpnyPstn, Cntct1, Cntct2, Cntct3, CntctFinTm, CntctIniTm, Cntrto, Cntry, ctgry, cty, DctoPdte, DctoVcdo, Dob, eml, eml2, ExtNo, FmneNm, Fthr, fxno, fxno2, grp, Heigth, LmtCr, lstdtOrd, LstTpOrd, MlneNm, MntlyPmnt, Mrrd, Mthr, mto030, mto3160, mto6190, mto91120, mtoM120, MtoPgdo, mtott, MtoVcdo, nm, Ocptn, OffcePh, OnCntct1, OnCntct2, OnCntct3, OnCntctTm, OthrPh1, OthrPh2, ph, Phto, Prfssn, PrsnlId, prtyid, Qfmne, Qmlne, Rgn, RltdPrsn, Rprsttv, Rsdtlph, ScrtyId, Sex, Slsprsn, SlsRgn, slttn, st, tpct, Ttle, UsrdfndFld1, UsrdfndFld2, UsrdfndFld3, UsrdfndFld4, UsrdfndFld5, UsrdfndFld6, UsrdfndFldMto1, UsrdfndFldMto2, UsrdfndFldMto3, UsrdfndFldMto4, UsrdfndFldMto5, UsrdfndFldMto6, Weigth, wfeHbndNm, YrPmnt, zne, zpcd, Crtetm)
    VALUES (paccntNo, pAcdGrpExt, pAcdGrpNm, paddr, pAddr2, paddr3, panvsry, pBce, pBcePdte, pbperPh, pCdIntCt, pcelPh, pChldrn, pCmpny, pCmpnyAsstnt, pCmpnyBss, pCmpnyDpto, pCmpnyPstn, pCntct1, pCntct2, pCntct3, pCntctFinTm, pCntctIniTm, pCntrto, pCntry, pctgry, pcty, pDctoPdte, pDctoVcdo, pDob, peml, peml2, pExtNo, pFmneNm, pFthr, pfxno, pfxno2, pgrp, pHeigth, pLmtCr, plstdtOrd, pLstTpOrd, pMlneNm, pMntlyPmnt, pMrrd, pMthr, pmto030, pmto3160, pmto6190, pmto91120, pmtoM120, pMtoPgdo, pmtott, pMtoVcdo, pnm, pOcptn, pOffcePh, pOnCntct1, pOnCntct2, pOnCntct3, pOnCntctTm, pOthrPh1, pOthrPh2, pph, pPhto, pPrfssn, pPrsnlId, pprtyid, pQfmne, pQmlne, pRgn, pRltdPrsn, pRprsttv, pRsdtlph, pScrtyId, pSex, pSlsprsn, pSlsRgn, pslttn, pst, ptpct, pTtle, pUsrdfndFld1, pUsrdfndFld2, pUsrdfndFld3, pUsrdfndFld4, pUsrdfndFld5, pUsrdfndFld6, pUsrdfndFldMto1, pUsrdfndFldMto2, pUsrdfndFldMto3, pUsrdfndFldMto4, pUsrdfndFldMto5, pUsrdfndFldMto6, pWeigth, pwfeHbndNm, pYrPmnt, pzne, pzpcd, NOW());
END //

-- lannero: tstbSave_Click (frmContacts.AddressBookLabelsAndSave.vb)
CREATE PROCEDURE SpUpdateSQLContactdtctMstr10101(IN paccntNo VARCHAR(255), IN pAcdGrpExt VARCHAR(255), IN pAcdGrpNm VARCHAR(255), IN paddr VARCHAR(255), IN pAddr2 VARCHAR(255), IN paddr3 VARCHAR(255), IN panvsry DATETIME, IN pBce DOUBLE, IN pBcePdte DOUBLE, IN pbperPh VARCHAR(255), IN pCdIntCt VARCHAR(255), IN pcelPh VARCHAR(255), IN pChldrn TINYINT, IN pCmpny VARCHAR(255), IN pCmpnyAsstnt VARCHAR(255), IN pCmpnyBss VARCHAR(255), IN pCmpnyDpto VARCHAR(255), IN pCmpnyPstn VARCHAR(255), IN pCntct1 VARCHAR(255), IN pCntct2 VARCHAR(255), IN pCntct3 VARCHAR(255), IN pCntctFinTm DATETIME, IN pCntctIniTm DATETIME, IN pCntrto VARCHAR(255), IN pCntry VARCHAR(255), IN pctgry VARCHAR(255), IN pcty VARCHAR(255), IN pDctoPdte DOUBLE, IN pDctoVcdo DOUBLE, IN pDob DATETIME, IN peml VARCHAR(255), IN peml2 VARCHAR(255), IN pExtNo VARCHAR(255), IN pFmneNm VARCHAR(255), IN pFthr VARCHAR(255), IN pfxno VARCHAR(255), IN pfxno2 VARCHAR(255), IN pgrp VARCHAR(255), IN pHeigth VARCHAR(255), IN pLmtCr DOUBLE, IN plstdtOrd VARCHAR(255), IN pLstTpOrd VARCHAR(255), IN pMlneNm VARCHAR(255), IN pMntlyPmnt DOUBLE, IN pMrrd TINYINT, IN pMthr VARCHAR(255), IN pmto030 DOUBLE, IN pmto3160 DOUBLE, IN pmto6190 DOUBLE, IN pmto91120 DOUBLE, IN pmtoM120 DOUBLE, IN pMtoPgdo DOUBLE, IN pmtott DOUBLE, IN pMtoVcdo DOUBLE, IN pnm VARCHAR(255), IN pOcptn VARCHAR(255), IN pOffcePh VARCHAR(255), IN pOnCntct1 TINYINT, IN pOnCntct2 TINYINT, IN pOnCntct3 TINYINT, IN pOnCntctTm TINYINT, IN pOthrPh1 VARCHAR(255), IN pOthrPh2 VARCHAR(255), IN pph VARCHAR(255), IN pPhto VARCHAR(255), IN pPrfssn VARCHAR(255), IN pPrsnlId VARCHAR(255), IN pprtyid VARCHAR(255), IN pQfmne VARCHAR(255), IN pQmlne VARCHAR(255), IN pRgn VARCHAR(255), IN pRltdPrsn VARCHAR(255), IN pRprsttv VARCHAR(255), IN pRsdtlph VARCHAR(255), IN pScrtyId VARCHAR(255), IN pSex VARCHAR(255), IN pSlsprsn VARCHAR(255), IN pSlsRgn VARCHAR(255), IN pslttn VARCHAR(255), IN pst VARCHAR(255), IN ptpct VARCHAR(255), IN pTtle VARCHAR(255), IN pUsrdfndFld1 VARCHAR(255), IN pUsrdfndFld2 VARCHAR(255), IN pUsrdfndFld3 VARCHAR(255), IN pUsrdfndFld4 VARCHAR(255), IN pUsrdfndFld5 VARCHAR(255), IN pUsrdfndFld6 VARCHAR(255), IN pUsrdfndFldMto1 DOUBLE, IN pUsrdfndFldMto2 DOUBLE, IN pUsrdfndFldMto3 DOUBLE, IN pUsrdfndFldMto4 DOUBLE, IN pUsrdfndFldMto5 DOUBLE, IN pUsrdfndFldMto6 DOUBLE, IN pWeigth VARCHAR(255), IN pwfeHbndNm VARCHAR(255), IN pYrPmnt DOUBLE, IN pzne VARCHAR(255), IN pzpcd VARCHAR(255))
BEGIN
    UPDATE dtCtMstr10101 SET accntNo = paccntNo,
           AcdGrpExt = pAcdGrpExt,
           AcdGrpNm = pAcdGrpNm,
           addr = paddr,
           Addr2 = pAddr2,
           addr3 = paddr3,
           anvsry = panvsry,
           Bce = pBce,
           BcePdte = pBcePdte,
           bperPh = pbperPh,
           CdIntCt = pCdIntCt,
           celPh = pcelPh,
           Chldrn = pChldrn,
           Cmpny = pCmpny,
           CmpnyAsstnt = pCmpnyAsstnt,
           CmpnyBss = pCmpnyBss,
           CmpnyDpto = pCmpnyDpto,
           CmpnyPstn = pCmpnyPstn,
           Cntct1 = pCntct1,
           Cntct2 = pCntct2,
           Cntct3 = pCntct3,
           CntctFinTm = pCntctFinTm,
           CntctIniTm = pCntctIniTm,
           Cntrto = pCntrto,
           Cntry = pCntry,
           ctgry = pctgry,
           cty = pcty,
           DctoPdte = pDctoPdte,
           DctoVcdo = pDctoVcdo,
           Dob = pDob,
           eml = peml,
           eml2 = peml2,
           ExtNo = pExtNo,
           FmneNm = pFmneNm,
           Fthr = pFthr,
           fxno = pfxno,
           fxno2 = pfxno2,
           grp = pgrp,
           Heigth = pHeigth,
           LmtCr = pLmtCr,
           lstdtOrd = plstdtOrd,
           LstTpOrd = pLstTpOrd,
           MlneNm = pMlneNm,
           MntlyPmnt = pMntlyPmnt,
           Mrrd = pMrrd,
           Mthr = pMthr,
           mto030 = pmto030,
           mto3160 = pmto3160,
           mto6190 = pmto6190,
           mto91120 = pmto91120,
           mtoM120 = pmtoM120,
           MtoPgdo = pMtoPgdo,
           mtott = pmtott,
           MtoVcdo = pMtoVcdo,
           nm = pnm,
           Ocptn = pOcptn,
           OffcePh = pOffcePh,
           OnCntct1 = pOnCntct1,
           OnCntct2 = pOnCntct2,
           OnCntct3 = pOnCntct3,
           OnCntctTm = pOnCntctTm,
           OthrPh1 = pOthrPh1,
           OthrPh2 = pOthrPh2,
           Phto = pPhto,
           Prfssn = pPrfssn,
           PrsnlId = pPrsnlId,
           prtyid = pprtyid,
           Qfmne = pQfmne,
           Qmlne = pQmlne,
           Rgn = pRgn,
           RltdPrsn = pRltdPrsn,
           Rprsttv = pRprsttv,
           Rsdtlph = pRsdtlph,
           ScrtyId = pScrtyId,
           Sex = pSex,
           Slsprsn = pSlsprsn,
           SlsRgn = pSlsRgn,
           slttn = pslttn,
           st = pst,
           tpct = ptpct,
           Ttle = pTtle,
           UsrdfndFld1 = pUsrdfndFld1,
           UsrdfndFld2 = pUsrdfndFld2,
           UsrdfndFld3 = pUsrdfndFld3,
           UsrdfndFld4 = pUsrdfndFld4,
           UsrdfndFld5 = pUsrdfndFld5,
           UsrdfndFld6 = pUsrdfndFld6,
           UsrdfndFldMto1 = pUsrdfndFldMto1,
           UsrdfndFldMto2 = pUsrdfndFldMto2,
           UsrdfndFldMto3 = pUsrdfndFldMto3,
           UsrdfndFldMto4 = pUsrdfndFldMto4,
           UsrdfndFldMto5 = pUsrdfndFldMto5,
           UsrdfndFldMto6 = pUsrdfndFldMto6,
           Weigth = pWeigth,
           wfeHbndNm = pwfeHbndNm,
           YrPmnt = pYrPmnt,
           zne = pzne,
           zpcd = pzpcd
    WHERE ph = pph;
END //

-- lannero: tstbDelete_Click (frmContacts.AddressBookLabelsAndSave.vb)
CREATE PROCEDURE SpDeleteSQLContactdtctMstr10101(IN pph VARCHAR(30))
BEGIN
    DELETE FROM dtCtMstr10101 WHERE ph = pph;
END //

DELIMITER ;
