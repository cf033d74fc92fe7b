-- lannero start: licence rows, station monitoring, the lists and tables loaded at start (StartLoadSection)
-- and the menu shown first. Parameters are named p + the caller's field, in the caller's order.
-- Not here: spGetSQLTablesDetailFields3ParamShInclddtRtLMnu75101dtRtLMnu75101Cpny (frmLanneRo.DisplayProductMenuOptionsNewPOS.vb): the name
-- is longer than the 64 characters MariaDB allows.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- The agent who logs in at the start (frmLoginModule, VerificaUsuarioDialer: user agent, password agent, level 1)
-- and the dialer campaign that the shipped EvviTix.ini names ([PIXELPOINT] DialerCampaign).
INSERT INTO dtAgScty25100 (SlsmId, SlsmN, Nm, usr, pass, tp, Levl) VALUES ('AG1', 'Main Agent', 'Main Agent', 'agent', 'agent', 'AGENT', 1);
INSERT INTO dtcfCmpg35100 (Cmpng) VALUES ('Main Campaign');

DELIMITER //

-- lannero: FindAutoMacAddressValidationKey (Modgrl.vb), FrmActivationKey_Load (FrmActivationKey.vb), SetActivationKey (Modgrl.vb), VerifyAuthorizationKey (Modgrl.vb), VerifyMacAddress (Modgrl.vb)
CREATE PROCEDURE spGetActKeyInfodtSgstky98010(IN pMAddr VARCHAR(150))
BEGIN
    SELECT * FROM dtSgstky98010 WHERE MAddr = pMAddr ORDER BY id;
END //

-- lannero: UpdateHostMacAddress (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE SpUpdateHstnmdtSgstky98010(IN pMAddr VARCHAR(150), IN pHstnm VARCHAR(80), IN pLstdt DATETIME)
BEGIN
    UPDATE dtSgstky98010 SET Hstnm = pHstnm, Lstdt = pLstdt WHERE MAddr = pMAddr;
END //

-- lannero: SetActivationKey (Modgrl.vb)
CREATE PROCEDURE SpUpdatedKyActInfdtSgstky98010(IN pMAddr VARCHAR(150), IN pMAddrCvrtd VARCHAR(50), IN prndKey VARCHAR(150), IN pIntKey VARCHAR(150))
BEGIN
    UPDATE dtSgstky98010 SET MAddrCvrtd = pMAddrCvrtd, rndKey = prndKey, IntKey = pIntKey WHERE MAddr = pMAddr;
END //

-- lannero: SetActivationKey (Modgrl.vb)
CREATE PROCEDURE SpInsertKyActInfdtSgstky98010v2(IN pMAddr VARCHAR(150), IN pMAddrCvrtd VARCHAR(50), IN prndKey VARCHAR(150), IN pIntKey VARCHAR(150), IN pLstdt DATETIME, IN pHstnm VARCHAR(80), IN ptp INT, IN pLcsdTo VARCHAR(80), IN pcty VARCHAR(60), IN pCpnyNm VARCHAR(80), IN pisAuto TINYINT)
BEGIN
    INSERT INTO dtSgstky98010 (MAddr, MAddrCvrtd, rndKey, IntKey, Lstdt, Hstnm, tp, LcsdTo, cty, CpnyNm, isAuto)
    VALUES (pMAddr, pMAddrCvrtd, prndKey, pIntKey, pLstdt, pHstnm, ptp, pLcsdTo, pcty, pCpnyNm, pisAuto);
END //

-- lannero: btnActivate_Click (FrmActivationKey.vb)
CREATE PROCEDURE SpUpdateIdKyActInfdtSgstky98010(IN pMAddr VARCHAR(150), IN pIdkey VARCHAR(150))
BEGIN
    UPDATE dtSgstky98010 SET Idkey = pIdkey WHERE MAddr = pMAddr;
END //

-- lannero: FindIdFieldValueVariantAnyTable (Modgrl.AnyTableFieldLookups.vb), FindIdFieldValueVariantAnyTableIfExist (Modgrl.AnyTableFieldLookups.vb); miroZa: FindIdFieldValueVariantAnyTable (Modgrl.TableFieldAndCustomerLookup.vb), FindIdFieldValueVariantAnyTableIfExist (Modgrl.TableFieldAndCustomerLookup.vb), GenerateTableStructure (Modgrl.GenerateTableStructure.vb)
CREATE PROCEDURE spGetSQLTablesDetailParam(IN ptblName VARCHAR(100), IN ptblField VARCHAR(100), IN ptblValue VARCHAR(100), IN ptblOrder VARCHAR(100))
BEGIN
    SET @q = CONCAT('SELECT * FROM `', REPLACE(ptblName, '`', ''), '` WHERE `', REPLACE(ptblField, '`', ''), '` = ? ORDER BY `', REPLACE(ptblOrder, '`', ''), '`');
    SET @v = ptblValue;
    PREPARE s FROM @q;
    EXECUTE s USING @v;
    DEALLOCATE PREPARE s;
END //

-- lannero: FindNextIdNumber (Modgrl.LogFilesAndLookups.vb); miroZa: ChangeIdFieldValueVariantAnyTableCfg (Modgrl.SalesmanAndTableFieldChange.vb), FindNextIdNumber (Modgrl.vb)
CREATE PROCEDURE spUpdateSQLTablesWith0fldParams(IN ptblName VARCHAR(100), IN ptblFieldset1 VARCHAR(100), IN ptblValueset1 VARCHAR(200))
BEGIN
    SET @q = CONCAT('UPDATE `', REPLACE(ptblName, '`', ''), '` SET `', REPLACE(ptblFieldset1, '`', ''), '` = ?');
    SET @v = ptblValueset1;
    PREPARE s FROM @q;
    EXECUTE s USING @v;
    DEALLOCATE PREPARE s;
END //

-- lannero: DeleteCtrlDataTableSp (ClassDataControles.DeleteCtrlDataTable.vb), DisplayDataTableSp (ClassDataControles.DisplayDataTable.vb), FindIfExistFieldDataTableSp (ClassDataControles.FindIfExistField.vb), GetIfUpdateOrInsertDataTableSp (ClassDataControles.UpdateOrInsertCheck.vb), Getparamssigns (ClassDataControles.UpdateOrInsertCheck.vb), UpdateAnyTableCtrlDataTableSp (ClassDataControles.UpdateAnyTableCtrl.vb), UpdateInsertDataTableSp (ClassDataControles.UpdateInsertDataTableSp.vb)
CREATE PROCEDURE spGetStoredProcParams(IN pspnm VARCHAR(254))
BEGIN
    -- Column 0: the parameter name (p + field, so dropping its first character gives the field of the form's Tag);
    -- column 1: the type name the callers know.
    SELECT PARAMETER_NAME AS prmnm,
           CASE DATA_TYPE WHEN 'double' THEN 'float' WHEN 'tinyint' THEN 'bit' WHEN 'longtext' THEN 'text' ELSE DATA_TYPE END AS prmtp
    FROM information_schema.PARAMETERS
    WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = pspnm AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0
    ORDER BY ORDINAL_POSITION;
END //

-- lannero: SetearStationHostName (frmLanneRo.StationKeepAlive.vb); miroZa: SetearStationHostName (frmCMS.StationKeepAliveAndTones.vb)
CREATE PROCEDURE spGetSQLSttnHstnmdtLmSttn70101(IN phstnm VARCHAR(80))
BEGIN
    SELECT * FROM dtLmSttn70101 WHERE hstnm = phstnm;
END //

-- lannero: SetearStationHostName (frmLanneRo.StationKeepAlive.vb); miroZa: SetearStationHostName (frmCMS.StationKeepAliveAndTones.vb)
CREATE PROCEDURE spInsertSQLSttnHstnmdtLmSttn70101R2(IN phstnm VARCHAR(80), IN pslsmId VARCHAR(6), IN pdt VARCHAR(8), IN ptM VARCHAR(8), IN pIpAddr VARCHAR(40), IN pMnPort VARCHAR(10), IN pMnIpAddr VARCHAR(40), IN pusrExt VARCHAR(20), IN pusrtp VARCHAR(60), IN pidSttn BIGINT, IN pidCmpgn BIGINT, IN pidQgrp BIGINT)
BEGIN
    INSERT INTO dtLmSttn70101 (hstnm, slsmid, dt, tM, IpAddr, MnPort, MnIpAddr, usrExt, usrtp, idSttn, idCmpgn, idQgrp)
    VALUES (phstnm, pslsmId, pdt, ptM, pIpAddr, pMnPort, pMnIpAddr, pusrExt, pusrtp, pidSttn, pidCmpgn, pidQgrp);
END //

-- lannero: SetearStationHostName (frmLanneRo.StationKeepAlive.vb); miroZa: SetearStationHostName (frmCMS.StationKeepAliveAndTones.vb)
CREATE PROCEDURE spUpdateSQLSttnHstnmdtLmSttn70101R2(IN phstnm VARCHAR(80), IN pslsmId VARCHAR(6), IN pdt VARCHAR(8), IN ptM VARCHAR(8), IN pIpAddr VARCHAR(40), IN pMnPort VARCHAR(10), IN pMnIpAddr VARCHAR(40), IN pusrExt VARCHAR(20), IN pusrtp VARCHAR(60), IN pidSttn BIGINT, IN pidCmpgn BIGINT, IN pidQgrp BIGINT)
BEGIN
    UPDATE dtLmSttn70101 SET slsmid = pslsmId, dt = pdt, tM = ptM, IpAddr = pIpAddr, MnPort = pMnPort, MnIpAddr = pMnIpAddr,
           usrExt = pusrExt, usrtp = pusrtp, idSttn = pidSttn, idCmpgn = pidCmpgn, idQgrp = pidQgrp
    WHERE hstnm = phstnm;
END //

-- lannero: SetOffOnLineCallStationMon (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: SetOffOnLineCallStationMon (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLSttnOlndtLmSttn70101(IN phstnm VARCHAR(80), IN poln INT, IN psttus VARCHAR(60), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    UPDATE dtLmSttn70101 SET oln = poln, sttus = psttus, slsmn = pslsmn, cab = pcab WHERE hstnm = phstnm;
END //

-- lannero: UpdateStatusCallStationMon2 (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: UpdateStatusCallStationMon2 (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLSttnSttusdtLmSttn70101(IN phstnm VARCHAR(80), IN psttus VARCHAR(60), IN ptM VARCHAR(8))
BEGIN
    UPDATE dtLmSttn70101 SET sttus = psttus, tM = ptM WHERE hstnm = phstnm;
END //

-- lannero: UpdateStatusCallStationMon (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: UpdateStatusCallStationMon (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLSttnSttusCllrdtLmSttn70101(IN phstnm VARCHAR(80), IN psttus VARCHAR(60), IN pph VARCHAR(30), IN pnm VARCHAR(80), IN ptM VARCHAR(8))
BEGIN
    UPDATE dtLmSttn70101 SET sttus = psttus, ph = pph, nm = pnm, tM = ptM WHERE hstnm = phstnm;
END //

-- lannero: FindCallStationMonStatisticRow (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: FindCallStationMonStatisticRow (frmCMS.CallStatesAndLineControl.vb), UpdateLoginDurationCallStationMon (frmCMS.LoginDurationHolidaysCallAlert.vb)
CREATE PROCEDURE spGetlogdurcllsttonMondtLmSttc70103(IN phstnm VARCHAR(80), IN pdt VARCHAR(8))
BEGIN
    SELECT * FROM dtLmSttc70103 WHERE hstnm = phstnm AND dt = pdt;
END //

-- lannero: SetOffOnLineCallStationMonStatistic (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: SetOffOnLineCallStationMonStatistic (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spInsertSQLSttcHstnmdtLmSttc70103(IN phstnm VARCHAR(80), IN pdt VARCHAR(8), IN ptmLgSt VARCHAR(8), IN psttus VARCHAR(60), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    INSERT INTO dtLmSttc70103 (hstnm, dt, tmLgSt, sttus, slsmn, cab, ttlg) VALUES (phstnm, pdt, ptmLgSt, psttus, pslsmn, pcab, 0);
END //

-- lannero: SetOffOnLineCallStationMonStatistic (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: SetOffOnLineCallStationMonStatistic (frmCMS.CallStatesAndLineControl.vb)
CREATE PROCEDURE spUpdateSQLSttcSttusdtLmSttc70103(IN phstnm VARCHAR(80), IN pdt VARCHAR(8), IN psttus VARCHAR(60), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    UPDATE dtLmSttc70103 SET sttus = psttus, slsmn = pslsmn, cab = pcab WHERE hstnm = phstnm AND dt = pdt;
END //

-- lannero: UpdateMonitoringSipExtInfo (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spUpdateSQLLgnVopHstNmAgnt(IN phstnm VARCHAR(80), IN pslsmid VARCHAR(6), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    UPDATE dtLgnVopHstNm SET slsmid = pslsmid, slsmn = pslsmn, cab = pcab WHERE hstnm = phstnm;
END //

-- lannero: fnDeleteReportDataOrderDtlByHostNameGrl (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spDeleteSQLRprtOrdrDtlByHstnm(IN phstnm VARCHAR(80))
BEGIN
    DELETE FROM dtRprtOrdrDtl WHERE hstnm = phstnm;
END //

-- lannero: fnDeleteReportDataCallRcrdByHstnmGrl (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spDeleteSQLRprtCllRcrdByHstnm(IN phstnm VARCHAR(80))
BEGIN
    DELETE FROM dtRprtCllRcrd WHERE hstnm = phstnm;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106lst()
BEGIN
    SELECT * FROM dtRtModL75106 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtModf75105Lst()
BEGIN
    SELECT * FROM dtRtModf75105 ORDER BY MdId, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtItMd75107srclst()
BEGIN
    SELECT * FROM dtRtItMd75107 ORDER BY itmcd, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtRtCbPr95101srcLst()
BEGIN
    SELECT * FROM dtRtCbPr95101 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbdf95102srcLst()
BEGIN
    SELECT * FROM dtRtCbdf95102 ORDER BY cbogrp, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbMn95103srcLst()
BEGIN
    SELECT * FROM dtRtCbMn95103 ORDER BY cbogrp, Itmcd;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetCntSQLSpdtRtCbsd95104srcLst()
BEGIN
    SELECT * FROM dtRtCbsd95104 ORDER BY cbosq, sdeqty;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtMdMi75110srcLst()
BEGIN
    SELECT * FROM dtRtMdMi75110 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtRtCbPr95101srcInf1Lst()
BEGIN
    SELECT * FROM dtRtCbPr95101 ORDER BY itmcd, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtRtCbPr95101srcInf2Lst()
BEGIN
    SELECT * FROM dtRtCbPr95101 ORDER BY cbogrp, cboseq, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtRtCbPr95101srcInf2LstR2(IN pdte DATETIME)
BEGIN
    SELECT * FROM dtRtCbPr95101
    WHERE (dtini IS NULL OR dtini <= pdte) AND (dtfin IS NULL OR dtfin >= pdte)
    ORDER BY cbogrp, cboseq, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtMiCb95101srcList()
BEGIN
    SELECT * FROM dtRtMiCb95101 ORDER BY itmcd, cboseq, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtModC75116srcLst()
BEGIN
    SELECT * FROM dtRtModC75116 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLAgntdtAgScty25100Lst()
BEGIN
    SELECT * FROM dtAgScty25100 ORDER BY SlsmN;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetcmpgnlstdtcfCmpg35100()
BEGIN
    SELECT * FROM dtcfCmpg35100 ORDER BY Cmpng;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtRmnu75102srclst()
BEGIN
    SELECT * FROM dtRtRmnu75102 ORDER BY grp, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtRtMSze75104srclst()
BEGIN
    SELECT * FROM dtRtMSze75104 ORDER BY KeyOpt, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtQstn75209OptnsLst()
BEGIN
    SELECT * FROM dtRtQstn75209 ORDER BY QstnId, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtFcCh75208Lst()
BEGIN
    SELECT * FROM dtRtFcCh75208 ORDER BY itmcd, QstnId, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtItCh75207Lst()
BEGIN
    SELECT * FROM dtRtItCh75207 ORDER BY itmcd, QstnId, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtRtLMnu75101lstv2()
BEGIN
    SELECT * FROM dtRtLMnu75101 ORDER BY grp, KeyOpt, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb5805Lst()
BEGIN
    SELECT * FROM dtRtPxCb75805 ORDER BY PrdCboID, seq, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb75804Lst()
BEGIN
    SELECT * FROM dtRtPxCb75804 ORDER BY PrdCboID, seq, id;
END //

-- lannero: FillGeneralDataTablesLocalCustomProdField (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spGetSQLdtRtLitm75101Lst()
BEGIN
    SELECT * FROM dtRtLitm75101 ORDER BY itmcd, id;
END //

-- lannero: FillStores (frmContacts.AddressBookLabelsAndSave.vb), StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtIvWhse15111Lst3()
BEGIN
    SELECT * FROM dtIvWhse15111 ORDER BY rxcd;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtIvDlzn15112LstR3v3()
BEGIN
    SELECT * FROM dtIvDlzn15112 ORDER BY dzne;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfCrTp35060Lst()
BEGIN
    SELECT * FROM dtCfCrTp35060 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfMpPx35061Lst()
BEGIN
    SELECT * FROM dtCfMpPx35061 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfpxGr35006Lst()
BEGIN
    SELECT * FROM dtCfpxGr35006 ORDER BY itmcd;
END //

-- lannero: FillMultiplesCombosSqlSpLocal (frmLanneRo.SoftphoneAndOrderScreenSetup.vb): the navigator's addresses shown to the agents
CREATE PROCEDURE spGetSQLSpdtAgUrls25108Lst()
BEGIN
    SELECT * FROM dtAgUrls25108 WHERE vwslsm = -1 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetCSQLTablesdtSpSrvr92101Lst()
BEGIN
    SELECT * FROM dtSpSrvr92101 ORDER BY AccNm;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLdtCfcabn35115lst()
BEGIN
    SELECT * FROM dtCfcabn35115 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetCLognInfVopByHostNmLst()
BEGIN
    SELECT * FROM dtLgnVopHstNm ORDER BY hstnm;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetagntgrpspdtAcaMnu55101Lst()
BEGIN
    SELECT * FROM dtAcaMnu55101 ORDER BY MnuNm;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfstts35108srcLst()
BEGIN
    SELECT * FROM dtCfstts35108 ORDER BY prfle, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLlstdtLQstts70115Lst()
BEGIN
    SELECT * FROM dtLQstts70115 ORDER BY cmpng, id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfCfGr35002Lst()
BEGIN
    SELECT * FROM dtCfCfGr35002 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfCfGr35004Lst()
BEGIN
    SELECT * FROM dtCfCfGr35004 ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE SpGetSQLDialplninfdtSpDpln92001Lst()
BEGIN
    SELECT * FROM dtSpDpln92001 ORDER BY AccNm, id;
END //

-- lannero: FillDeliveryOrderType (frmLanneRo.MenuPagesAndCompanyMenu.vb), StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLSpdtCfSdlv35150Lst()
BEGIN
    SELECT * FROM dtCfSdlv35150 ORDER BY id;
END //

-- lannero: FillDeliveryOrderType (frmLanneRo.MenuPagesAndCompanyMenu.vb)
CREATE PROCEDURE spGetSQLSpdtCfSdlv35150LstCpny(IN pCpnyID INT)
BEGIN
    SELECT * FROM dtCfSdlv35150 WHERE CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetdtSotpPx20015SrcLst()
BEGIN
    SELECT * FROM dtSotpPx20015 ORDER BY CodeId;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb)
CREATE PROCEDURE spGetSQLTabledtLCfgQu70215srcLstCpgn(IN pCmpgn VARCHAR(80))
BEGIN
    SELECT * FROM dtLCfgQu70215 WHERE Cmpgn = pCmpgn ORDER BY CpnyID;
END //

-- lannero: StartLoadSection (frmLanneRo.StartLoadSection.vb); miroZa: MainForm_Load (frmCMS.MainFormLoad.vb)
CREATE PROCEDURE spGetSQLSpdtCfAcde35144Lst()
BEGIN
    SELECT * FROM dtCfAcde35144 ORDER BY id;
END //

-- lannero: GetStationUniqueID (Modgrl.LogFilesAndLookups.vb); miroZa: GetStationUniqueID (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetSQLSpdtCfcabn35115(IN pdsc VARCHAR(80))
BEGIN
    SELECT * FROM dtCfcabn35115 WHERE dsc = pdsc ORDER BY id;
END //

-- lannero: FindCampaignCustomerTableName (Modgrl.AgentAndCampaignLookups.vb), GetCampaignUniqueID (Modgrl.LogFilesAndLookups.vb); miroZa: GetCampaignUniqueID (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetcmpgninfdtcfCmpg35100(IN pCmpng VARCHAR(80))
BEGIN
    SELECT * FROM dtcfCmpg35100 WHERE Cmpng = pCmpng ORDER BY id;
END //

-- lannero: SetCampaingFields (frmLanneRo.CampaignSettingsLoad.vb)
CREATE PROCEDURE spGetSQLCmpgnflddtcfCmpg35100(IN pCmpng VARCHAR(40))
BEGIN
    SELECT * FROM dtcfCmpg35100 WHERE Cmpng = pCmpng ORDER BY id;
END //

-- lannero: FindCompanyInfoByCpnyID (frmLanneRo.CompanyInfoAndCompanyPicker.vb), FindProductIDByCpnyID (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLTabledtLCfgQu70215src3(IN pCpnyID INT)
BEGIN
    SELECT * FROM dtLCfgQu70215 WHERE CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: FindAgentDataInfo (Modgrl.AnyTableFieldLookups.vb), FindAgentName (Modgrl.AgentAndCampaignLookups.vb), FindSalesmanData (Modgrl.CustomerAndSalesmanLookups.vb), FindSalesmanPrices (Modgrl.AnyTableFieldLookups.vb); miroZa: FindAgentName (Modgrl.ItemCodeAndBranchLookup.vb), FindSalesmanData (Modgrl.SalesmanAndTableFieldChange.vb), FindSalesmanPrices (Modgrl.SalesmanAndTableFieldChange.vb)
CREATE PROCEDURE spGetSQLTablesAgntAgSctyFldsdtAgScty25100(IN pslsmid VARCHAR(6))
BEGIN
    SELECT * FROM dtAgScty25100 WHERE SlsmId = pslsmid ORDER BY id;
END //

-- lannero: ShowTodayCallBackPending (frmLanneRo.CallbacksAndBreakTime.vb)
CREATE PROCEDURE spGetCllbcksdtCrAtty60100TdyLst(IN pdtcall VARCHAR(8))
BEGIN
    SELECT * FROM dtCrAtty60100 WHERE dt = pdtcall ORDER BY tmcall;
END //

-- lannero: GenerateStatusList (frmLanneRo.StatusListAndQueueStatusIds.vb)
CREATE PROCEDURE spGetSQLlstdtCfstts35108(IN pprfle VARCHAR(60))
BEGIN
    SELECT * FROM dtCfstts35108 WHERE prfle = pprfle ORDER BY id;
END //

-- lannero: GenerateStatusQueueList (frmLanneRo.QueueStatusListAndCoaching.vb), ReadFiscalDocumentType (frmLanneRo.QueueStatusListAndCoaching.vb), ReadLogQStatusValue_DT (frmLanneRo.StatusListAndQueueStatusIds.vb)
CREATE PROCEDURE spGetSQLlstdtLQstts70115(IN pcmpng VARCHAR(80))
BEGIN
    SELECT * FROM dtLQstts70115 WHERE cmpng = pcmpng ORDER BY id;
END //

-- lannero: EditDialPlan (frmSipServerSettings.EditDialPlanAndFieldKeys.vb), EditDialPlan (frmSipSettingslte.LoadModesAndDialPlanOleDb.vb), FindDialPlanInboundExtensionLen (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), vfullDialString (frmLanneRo.SoftphoneAndOrderScreenSetup.vb); miroZa: CheckDialPlanInboundExtension (frmCMS.DialPlanAndCallerCleanup.vb), FindDialPlanInboundExtensionLen (frmCMS.DialPlanAndCallerCleanup.vb), SetDialPlanParameters (frmCMS.DialPlanAndCallerCleanup.vb)
CREATE PROCEDURE spGetSQLdtSpDpln92001(IN pAccNm VARCHAR(60))
BEGIN
    SELECT * FROM dtSpDpln92001 WHERE AccNm = pAccNm ORDER BY id;
END //

-- lannero: SetConfigurationSipServerSettings (frmLanneRo.SipServerAccountSetup.vb), frmSipServerSettings_Load (frmSipServerSettings.LoadAndRecordModes.vb), frmSipSettingslte_Load (frmSipSettingslte.LoadModesAndDialPlanOleDb.vb), tstbSave_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb), twSipAccount_AfterSelect (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE spGetCSQLTablesdtSpSrvr92101(IN pAccNm VARCHAR(60))
BEGIN
    SELECT * FROM dtSpSrvr92101 WHERE AccNm = pAccNm ORDER BY id;
END //

-- lannero: FindSkillSetMenuDefault (frmLanneRo.StationKeepAlive.vb); miroZa: FindSkillSetMenuDefault (frmCMS.StationKeepAliveAndTones.vb)
CREATE PROCEDURE spGetSQLACDMnu55101(IN pMnuNm VARCHAR(60))
BEGIN
    SELECT * FROM dtAcaMnu55101 WHERE MnuNm = pMnuNm ORDER BY id;
END //

-- lannero: DisplayMenuSizeGrl (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spGetSQLSpdtRtMSze75104lst()
BEGIN
    SELECT * FROM dtRtMSze75104 ORDER BY KeyOpt, id;
END //

-- lannero: DisplayMenus (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spGetSQLSpdtRtRmnu75102lst()
BEGIN
    SELECT * FROM dtRtRmnu75102 ORDER BY grp, id;
END //

-- lannero: RefillDataTableSettingsKeyOpt (frmLanneRo.MenuPagesAndCompanyMenu.vb)
CREATE PROCEDURE spGetSQLSpdtRtOpGr75103lst()
BEGIN
    SELECT * FROM dtRtOpGr75103 ORDER BY grp, IdMnu, id;
END //

-- lannero: FindGeneralMenuIdOptions (frmLanneRo.GeneralMenuOptionLookup.vb)
CREATE PROCEDURE spGetSQLSpdtRtOpGr75103src3(IN pIdMnu INT, IN pgrp VARCHAR(60))
BEGIN
    SELECT * FROM dtRtOpGr75103 WHERE IdMnu = pIdMnu AND grp = pgrp ORDER BY id;
END //

-- lannero: FindGeneralMenuIdOptions (frmLanneRo.GeneralMenuOptionLookup.vb)
CREATE PROCEDURE spGetSQLSpdtRtOpGr75103src3Cpny(IN pIdMnu INT, IN pgrp VARCHAR(60), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtOpGr75103 WHERE IdMnu = pIdMnu AND grp = pgrp AND CpnyID = pcpnyID ORDER BY id;
END //

-- lannero: FindGeneralMenuIdOptionsv2 (frmLanneRo.GeneralMenuOptionLookup.vb)
CREATE PROCEDURE spGetSQLSpdtRtOpGr75103src4(IN pKeyOpt VARCHAR(60), IN pgrp VARCHAR(60))
BEGIN
    SELECT * FROM dtRtOpGr75103 WHERE KeyOpt = pKeyOpt AND grp = pgrp ORDER BY id;
END //

-- lannero: FindGeneralMenuIdOptionsv2 (frmLanneRo.GeneralMenuOptionLookup.vb)
CREATE PROCEDURE spGetSQLSpdtRtOpGr75103src4Cpny(IN pKeyOpt VARCHAR(60), IN pgrp VARCHAR(60), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtOpGr75103 WHERE KeyOpt = pKeyOpt AND grp = pgrp AND CpnyID = pcpnyID ORDER BY id;
END //

-- lannero: FindModifierMenuIdOptions (frmLanneRo.ComboToolbarHistory.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcExt3(IN pIdMnu INT)
BEGIN
    SELECT * FROM dtRtModL75106 WHERE IdMnu = pIdMnu ORDER BY id;
END //

-- lannero: fFindModifierCodeID (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcShNm(IN pmdshnm VARCHAR(80))
BEGIN
    SELECT * FROM dtRtModL75106 WHERE mdshnm = pmdshnm ORDER BY id;
END //

-- lannero: fFindModifierCodeID (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcShNmCpny(IN pmdshnm VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtModL75106 WHERE mdshnm = pmdshnm AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: CheckIfItemHasPixelFeatureCodeHH (frmLanneRo.FeatureCodeForcedChoices.vb), FindIfProductIDExist (Modgrl.LogFilesAndLookups.vb), FindItemHasPixelFeatureCodeHH (frmLanneRo.FeatureCodeForcedChoices.vb), FindItemNameInfo (Modgrl.LogFilesAndLookups.vb), FindItemOrderRow (frmLanneRo.OrderCartAndProductButtons.vb), FindItemsRefCode (frmLanneRo.CustomerLookupsAndWebMembers.vb), UploadProductsCloud (Modgrl.UploadProductsCloud.vb); miroZa: FindItemsRefCode (Modgrl.ItemCodeAndBranchLookup.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101srcInf2(IN pitmcd VARCHAR(80))
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE itmcd = pitmcd ORDER BY itmcd;
END //

-- lannero: CheckIfItemHasPixelFeatureCodeHH (frmLanneRo.FeatureCodeForcedChoices.vb), FindIfProductIDExist (Modgrl.LogFilesAndLookups.vb), FindItemHasPixelFeatureCodeHH (frmLanneRo.FeatureCodeForcedChoices.vb), FindItemOrderRow (frmLanneRo.OrderCartAndProductButtons.vb), UploadProductsCloud (Modgrl.UploadProductsCloud.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101srcInf2Cpny(IN pitmcd VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE itmcd = pitmcd AND CpnyID = pCpnyID ORDER BY itmcd;
END //

-- lannero: DisplayProductMenuOptions (frmLanneRo.DisplayProductMenuOptions.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLitm75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze)
    ORDER BY grp, CASE WHEN pRtp = 1 THEN ItmDs ELSE ItmDsSH END;
END //

-- lannero: DisplayProductMenuOptions (frmLanneRo.DisplayProductMenuOptions.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101MnusrcCpny(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND CpnyID = pcpnyID
    ORDER BY grp, CASE WHEN pRtp = 1 THEN ItmDs ELSE ItmDsSH END;
END //

-- lannero: DisplayProductMenuOptions (frmLanneRo.DisplayProductMenuOptions.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101MnuDtrtLmnu75101src(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLMnu75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze)
    ORDER BY grp, CASE WHEN pRtp = 1 THEN ItmDs ELSE ItmDsSH END;
END //

-- lannero: DisplayProductMenuOptions (frmLanneRo.DisplayProductMenuOptions.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101MnuDtrtLmnu75101srcCpny(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLMnu75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND CpnyID = pcpnyID
    ORDER BY grp, CASE WHEN pRtp = 1 THEN ItmDs ELSE ItmDsSH END;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) ORDER BY ItmDsSH;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3Cpny(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND CpnyID = pcpnyID ORDER BY ItmDsSH;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3Mics(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) ORDER BY ItmDs;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3MicsCpny(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND CpnyID = pcpnyID ORDER BY ItmDs;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3Pixel(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) ORDER BY ItmDscht;
END //

-- lannero: DisplayProductMenuOptionsMicsCondGen (frmLanneRo.AllowedConditionsMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc3PixelCpny(IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND CpnyID = pcpnyID ORDER BY ItmDscht;
END //

-- lannero: DisplayProductAllowedModMenuOptionsMics (frmLanneRo.AllowedModifierMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc4(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT)
BEGIN
    SELECT * FROM dtRtLitm75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND shincld = 1
    ORDER BY grp, CASE pRtp WHEN 1 THEN ItmDs WHEN 2 THEN ItmDscht ELSE ItmDsSH END;
END //

-- lannero: DisplayProductAllowedModMenuOptionsMics (frmLanneRo.AllowedModifierMenuProducts.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101Mnusrc4Cpny(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20), IN pRtp INT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtLitm75101
    WHERE grp = pgrp AND KeyOpt = pKeyOpt AND (psze = '' OR sze = psze) AND shincld = 1 AND CpnyID = pCpnyID
    ORDER BY grp, CASE pRtp WHEN 1 THEN ItmDs WHEN 2 THEN ItmDscht ELSE ItmDsSH END;
END //

-- lannero: DisplayProductMenuOptionsNewPOS (frmLanneRo.DisplayProductMenuOptionsNewPOS.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShinclddtRtLMnu75101(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60))
BEGIN
    SELECT * FROM dtRtLMnu75101 WHERE grp = pgrp AND KeyOpt = pKeyOpt AND shincld = 1 ORDER BY grp, id;
END //

-- lannero: DisplayProductMenuOptionsNewPOS (frmLanneRo.DisplayProductMenuOptionsNewPOS.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShinclddtRtLMnu75101Cpny(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtLMnu75101 WHERE grp = pgrp AND KeyOpt = pKeyOpt AND shincld = 1 AND CpnyID = pcpnyID ORDER BY grp, id;
END //

-- lannero: DisplayProductMenuOptionsNewPOS (frmLanneRo.DisplayProductMenuOptionsNewPOS.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields3ParamShInclddtRtLMnu75101(IN pgrp VARCHAR(60), IN pKeyOpt VARCHAR(60), IN psze VARCHAR(20))
BEGIN
    SELECT * FROM dtRtLMnu75101 WHERE grp = pgrp AND KeyOpt = pKeyOpt AND sze = psze AND shincld = 1 ORDER BY grp, id;
END //

-- lannero: DisplayProductMenuOptionsMics (frmLanneRo.DisplayProductMenuOptionsMics.vb), ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShincld(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblOrder VARCHAR(80))
BEGIN
    -- Rows shown on the menu (shincld = 1) of table ptblName where the two fields equal the two values.
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND shincld = 1 ORDER BY ',
                    REPLACE(ptblOrder, '`', ''));
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2;
    DEALLOCATE PREPARE s;
END //

-- lannero: DisplayProductMenuOptionsMics (frmLanneRo.DisplayProductMenuOptionsMics.vb), ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShincldCpny(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblOrder VARCHAR(80), IN pcpnyID INT)
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND shincld = 1 AND CpnyID = ? ORDER BY ',
                    REPLACE(ptblOrder, '`', ''));
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @c = pcpnyID;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @c;
    DEALLOCATE PREPARE s;
END //

-- lannero: DisplayProductMenuOptionsMics (frmLanneRo.DisplayProductMenuOptionsMics.vb), ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields3ParamShIncld(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblFieldWhere3 VARCHAR(80), IN ptblValueWhere3 VARCHAR(80), IN ptblOrder VARCHAR(80))
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND `',
                    REPLACE(ptblFieldWhere3, '`', ''), '` = ? AND shincld = 1 ORDER BY ', REPLACE(ptblOrder, '`', ''));
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @v3 = ptblValueWhere3;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @v3;
    DEALLOCATE PREPARE s;
END //

-- lannero: DisplayProductMenuOptionsMics (frmLanneRo.DisplayProductMenuOptionsMics.vb), ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields3ParamShIncldCpny(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblFieldWhere3 VARCHAR(80), IN ptblValueWhere3 VARCHAR(80), IN ptblOrder VARCHAR(80), IN pcpnyID INT)
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND `',
                    REPLACE(ptblFieldWhere3, '`', ''), '` = ? AND shincld = 1 AND CpnyID = ? ORDER BY ', REPLACE(ptblOrder, '`', ''));
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @v3 = ptblValueWhere3; SET @c = pcpnyID;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @v3, @c;
    DEALLOCATE PREPARE s;
END //

-- lannero: ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShincldCnt(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80))
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND shincld = 1');
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2;
    DEALLOCATE PREPARE s;
END //

-- lannero: ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields2ParamShincldCntCpny(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN pcpnyID INT)
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND shincld = 1 AND CpnyID = ?');
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @c = pcpnyID;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @c;
    DEALLOCATE PREPARE s;
END //

-- lannero: ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields3ParamShIncldCnt(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblFieldWhere3 VARCHAR(80), IN ptblValueWhere3 VARCHAR(80))
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND `',
                    REPLACE(ptblFieldWhere3, '`', ''), '` = ? AND shincld = 1');
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @v3 = ptblValueWhere3;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @v3;
    DEALLOCATE PREPARE s;
END //

-- lannero: ShowProductMenuOptionsOffers (frmLanneRo.ShowProductMenuOptionsOffers.vb)
CREATE PROCEDURE spGetSQLTablesDetailFields3ParamShIncldCntCpny(IN ptblName VARCHAR(30), IN ptblFieldSelect VARCHAR(254), IN ptblFieldWhere1 VARCHAR(80), IN ptblValueWhere1 VARCHAR(80), IN ptblFieldWhere2 VARCHAR(80), IN ptblValueWhere2 VARCHAR(80), IN ptblFieldWhere3 VARCHAR(80), IN ptblValueWhere3 VARCHAR(80), IN pcpnyID INT)
BEGIN
    SET @q = CONCAT('SELECT ', REPLACE(ptblFieldSelect, '`', ''), ' FROM `', REPLACE(ptblName, '`', ''), '` WHERE `',
                    REPLACE(ptblFieldWhere1, '`', ''), '` = ? AND `', REPLACE(ptblFieldWhere2, '`', ''), '` = ? AND `',
                    REPLACE(ptblFieldWhere3, '`', ''), '` = ? AND shincld = 1 AND CpnyID = ?');
    SET @v1 = ptblValueWhere1; SET @v2 = ptblValueWhere2; SET @v3 = ptblValueWhere3; SET @c = pcpnyID;
    PREPARE s FROM @q;
    EXECUTE s USING @v1, @v2, @v3, @c;
    DEALLOCATE PREPARE s;
END //

-- lannero: UpdateKeepAliveHostnameAgent (frmLanneRo.StationKeepAlive.vb); miroZa: UpdateKeepAliveHostnameAgent (frmCMS.StationKeepAliveAndTones.vb)
CREATE PROCEDURE spUpdateSQLAgentsttsSttn70101ForAcdKeepAliveOn(IN phstnm VARCHAR(60), IN pbsy TINYINT)
BEGIN
    UPDATE dtLmSttn70101 SET kpalve = 1, bsy = pbsy WHERE hstnm = phstnm;
END //

-- lannero: UpdateKeepAliveHostnameAgentOff (frmLanneRo.StationKeepAlive.vb)
CREATE PROCEDURE spUpdateSQLAgentsttsSttn70101ForAcdKeepAliveOffR1(IN phstnm VARCHAR(60))
BEGIN
    UPDATE dtLmSttn70101 SET kpalve = 0 WHERE hstnm = phstnm;
END //

-- lannero: UpdateBreakTimeDuration (frmLanneRo.CallbacksAndBreakTime.vb)
CREATE PROCEDURE spUpdateSQLSttnHstnmdtLmSttn70101BK(IN phstnm VARCHAR(80), IN ptmLgDur VARCHAR(8))
BEGIN
    UPDATE dtLmSttn70101 SET tmLgDur = ptmLgDur WHERE hstnm = phstnm;
END //

-- lannero: CheckIfAgenthasCoaching (frmLanneRo.AgentCoachingAndCartEdits.vb)
CREATE PROCEDURE spGetSQLAgentdtAgchng20101Chng(IN phstnm VARCHAR(80))
BEGIN
    SELECT * FROM dtAgchng20101 WHERE hstnm = phstnm ORDER BY id;
END //

-- lannero: UpdateAgentCoaching (frmLanneRo.QueueStatusListAndCoaching.vb)
CREATE PROCEDURE spUpdateSQLAgentdtAgchng20101Chng(IN phstnm VARCHAR(80))
BEGIN
    UPDATE dtAgchng20101 SET enbld = 0 WHERE hstnm = phstnm;
END //

DELIMITER ;
