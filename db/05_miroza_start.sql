-- miroZa start: the lists of MainForm_Load, and the lookups of miroZa's Modgrl that its jobs call.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: frmContacts_Load (frmContacts.LoadAndRecordModes.vb); miroZa: MainForm_Load (frmCMS.MainFormLoad.vb), StartLoadSection (frmAcdGroupUsers.RemoveAgentsAndGroupEditing.vb), fnDisplayAgentGroups (frmAcdGroupUsers.vb), fnDisplayAgentGroupsTreeview (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLAgentAgSctylst()
BEGIN
    SELECT * FROM dtAgScty25100 ORDER BY SlsmN;
END //

-- miroZa: fnDisplayAgentGroups (frmAcdGroupUsers.vb), fnDisplayAgentGroupsTreeview (frmAcdGroupUsers.vb)
CREATE PROCEDURE spGetSQLAgentAgSctylstCpny(IN pCpnyID INT)
BEGIN
    SELECT * FROM dtAgScty25100 WHERE CpnyID = pCpnyID ORDER BY SlsmN;
END //

-- miroZa: MainForm_Load (frmCMS.MainFormLoad.vb)
CREATE PROCEDURE spGetSQLSpdtIvWhse15111Lst()
BEGIN
    SELECT * FROM dtIvWhse15111 ORDER BY rxcd;
END //

-- miroZa: MainForm_Load (frmCMS.MainFormLoad.vb)
CREATE PROCEDURE spGetSQLAllACDMnu55101()
BEGIN
    SELECT * FROM dtAcaMnu55101 ORDER BY MnuNm;
END //

-- miroZa: MainForm_Load (frmCMS.MainFormLoad.vb)
CREATE PROCEDURE spGetSQLSpdtSoCmpl20510Lst()
BEGIN
    SELECT * FROM dtSoCmpl20510 ORDER BY id;
END //

-- miroZa: MainForm_Load (frmCMS.MainFormLoad.vb)
CREATE PROCEDURE spGetSQLTabledtLCfgQu70215srcLst()
BEGIN
    SELECT * FROM dtLCfgQu70215 ORDER BY CpnyID;
END //

-- lannero: VerificaUsuarioClaveAutoriza (Modgrl.LogFilesAndLookups.vb); miroZa: VerificaUsuarioDialer (Modgrl.VerificaUsuarioDialer.vb)
CREATE PROCEDURE spGetvalidateusrnmpwddtAgScty25100(IN pusr VARCHAR(60), IN ppass VARCHAR(60))
BEGIN
    SELECT * FROM dtAgScty25100 WHERE UPPER(usr) = pusr AND UPPER(pass) = ppass ORDER BY id;
END //

-- miroZa: ChangeIdFieldValueVariantAnyTable (Modgrl.SalesmanAndTableFieldChange.vb)
CREATE PROCEDURE spUpdateSQLTablesWith1fldParams(IN ptblName VARCHAR(100), IN ptblFieldset1 VARCHAR(100), IN ptblValueset1 VARCHAR(200), IN ptblFieldWhere VARCHAR(100), IN ptblValueWhere VARCHAR(160))
BEGIN
    SET @q = CONCAT('UPDATE `', REPLACE(ptblName, '`', ''), '` SET `', REPLACE(ptblFieldset1, '`', ''), '` = ? WHERE `',
                    REPLACE(ptblFieldWhere, '`', ''), '` = ?');
    SET @v = ptblValueset1; SET @w = ptblValueWhere;
    PREPARE s FROM @q;
    EXECUTE s USING @v, @w;
    DEALLOCATE PREPARE s;
END //

-- lannero: FindNextIdNumberBasedOnMaxCpny (Modgrl.LogFilesAndLookups.vb); miroZa: FindNextIdNumberBasedOnMaxCpny (Modgrl.SkillSetAndUniqueIdLookup.vb)
CREATE PROCEDURE spGetUpdateSQLTablefldMaxVlueV2Cpny(IN ptblName VARCHAR(128), IN ptblFieldset1 VARCHAR(20), IN ptblValueLen INT)
BEGIN
    -- The next number of a numeric text field: its highest value plus one, padded with zeros to ptblValueLen.
    SET @q = CONCAT('SELECT LPAD(IFNULL(MAX(CAST(`', REPLACE(ptblFieldset1, '`', ''), '` AS UNSIGNED)), 0) + 1, ?, ''0'') AS nxtvlue FROM `',
                    REPLACE(ptblName, '`', ''), '`');
    SET @l = ptblValueLen;
    PREPARE s FROM @q;
    EXECUTE s USING @l;
    DEALLOCATE PREPARE s;
END //

-- miroZa: FindExtensionHostName (Modgrl.ExtensionHostAndOrderLookup.vb), FindExtensionHostNameAgentID (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE spGet70101HstNmFromAgntExt(IN pusrExt VARCHAR(30), IN pslsmId VARCHAR(6))
BEGIN
    SELECT hstnm, slsmId FROM dtLmSttn70101 WHERE usrExt = pusrExt AND slsmid = pslsmId ORDER BY id;
END //

-- miroZa: UpdateCallIdCallQueueonCallStationAgent (Modgrl.vb), UpdateUserQueue (frmAcdGroupUsers.AddAgentsAndQueueUpdates.vb)
CREATE PROCEDURE spUpdate70101CllIDFromCllQueue(IN pSlsmId VARCHAR(6), IN pSlsmn VARCHAR(80), IN pGrpNm VARCHAR(80), IN pGrpExt VARCHAR(20), IN plqueuDs VARCHAR(80), IN plqueuOn VARCHAR(20), IN plqueuOff VARCHAR(20), IN pgrpTp INT)
BEGIN
    -- The queue row of an agent (its insert twin is spInsertSQLAgntQueuedtAgQuLs25101).
    UPDATE dtAgQuLs25101 SET Slsmn = pSlsmn, GrpExt = pGrpExt, lqueuDs = plqueuDs, lqueuOn = plqueuOn, lqueuOff = plqueuOff, grpTp = pgrpTp
    WHERE SlsmId = pSlsmId AND GrpNm = pGrpNm;
END //

-- miroZa: UpdateUserQueue (frmAcdGroupUsers.AddAgentsAndQueueUpdates.vb)
CREATE PROCEDURE spInsertSQLAgntQueuedtAgQuLs25101(IN pSlsmId VARCHAR(6), IN pSlsmn VARCHAR(80), IN pGrpNm VARCHAR(80), IN pGrpExt VARCHAR(20), IN plqueuDs VARCHAR(80), IN plqueuOn VARCHAR(20), IN plqueuOff VARCHAR(20), IN pgrpTp INT)
BEGIN
    INSERT INTO dtAgQuLs25101 (SlsmId, Slsmn, GrpNm, GrpExt, lqueuDs, lqueuOn, lqueuOff, grpTp)
    VALUES (pSlsmId, pSlsmn, pGrpNm, pGrpExt, plqueuDs, plqueuOn, plqueuOff, pgrpTp);
END //

-- lannero: FindStoreInOrderDBAzureOline (frmLanneRo.SoftphoneAndOrderScreenSetup.vb), FindStoresReadyTimeInformations (Modgrl.LogFilesAndLookups.vb); miroZa: FindBranchLocationID (Modgrl.ItemCodeAndBranchLookup.vb), FindBranchLocationValues (Modgrl.ItemCodeAndBranchLookup.vb)
CREATE PROCEDURE spGetSQLSpdtIvWhse15111src4(IN prxcd VARCHAR(60))
BEGIN
    SELECT * FROM dtIvWhse15111 WHERE rxcd = prxcd ORDER BY rxcd;
END //

-- lannero: FindCustomerLocationInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: FindCustomerLocationInfo (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE spGetSQLSpdtIvWhse15111src3IDv2(IN pCodeid INT)
BEGIN
    SELECT * FROM dtIvWhse15111 WHERE codeID = pCodeid ORDER BY id;
END //

-- lannero: FindCustomerLocationInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtIvWhse15111src3IDv2Cpny(IN pCodeid INT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtIvWhse15111 WHERE codeID = pCodeid AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: FindDeliveryOrderTypeByIDv2 (Modgrl.CustomerAndSalesmanLookups.vb); miroZa: FindDeliveryOrderTypeByID (Modgrl.CustomerAddressAndDriverLookup.vb)
CREATE PROCEDURE spGetSQLSpdtCfSdlv35150SrcID(IN pid INT)
BEGIN
    SELECT * FROM dtCfSdlv35150 WHERE IFNULL(CodeId, id) = pid ORDER BY id;
END //

-- lannero: FindDeliveryOrderTypeByID (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtCfSdlv35150SrcIDCpny(IN pid INT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtCfSdlv35150 WHERE IFNULL(CodeId, id) = pid AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: FindDriverNameInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: FindDriverNameInfo (Modgrl.CustomerAddressAndDriverLookup.vb)
CREATE PROCEDURE spGetdtcfDrvr25209(IN pdrvrId BIGINT)
BEGIN
    SELECT * FROM dtcfDrvr25209 WHERE drvrId = pdrvrId ORDER BY id;
END //

-- lannero: FindDriverNameInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetdtcfDrvr25209Cpny(IN pdrvrId BIGINT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtcfDrvr25209 WHERE drvrId = pdrvrId AND CpnyID = pCpnyID ORDER BY id;
END //

DELIMITER ;
