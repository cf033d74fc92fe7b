-- SIP account settings (frmSipSettingslte, frmSipServerSettings, frmSipUserDetails): accounts, the default account,
-- dial plans and the SIP users by host name. The form procedures are bound by spGetStoredProcParams: their
-- parameters are p + the field named in the controls' Tags (dtSpSrvr92101@field, dtLgnVopHstNm@field).

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: frmSipServerSettings_Load (frmSipServerSettings.LoadAndRecordModes.vb), frmSipSettingslte_Load (frmSipSettingslte.LoadModesAndDialPlanOleDb.vb), tstbDelete_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb), tstbSave_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE spGetSQLSpAccNmSrvr92101AllFlds()
BEGIN
    SELECT * FROM dtSpSrvr92101 ORDER BY AccNm;
END //

-- lannero: tstbDelete_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE SpDeleteSQLSpAccNmSrvr92101(IN pAccNm VARCHAR(60))
BEGIN
    DELETE FROM dtSpSrvr92101 WHERE AccNm = pAccNm;
END //

-- lannero: btnSetSipDefault_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE SpUpdateSQLSetSpccNmDefdtCfCfgn35001(IN pAccNm VARCHAR(60))
BEGIN
    -- The selected SIP account becomes the default one (dtCfCfgn35001.SpAccntDef).
    UPDATE dtCfCfgn35001 SET SpAccntDef = pAccNm;
END //

-- lannero: ProcessDialPlan (frmSipServerSettings.ProcessDialPlan.vb), ProcessDialPlan (frmSipSettingslte.ProcessDialPlan.vb)
CREATE PROCEDURE SpGetSQLDilplnSrcdtSpDSrc92002()
BEGIN
    SELECT * FROM dtSpDSrc92002 ORDER BY id;
END //

-- lannero: ProcessDialPlan (frmSipServerSettings.ProcessDialPlan.vb), ProcessDialPlan (frmSipSettingslte.ProcessDialPlan.vb)
CREATE PROCEDURE SpUpdateSQLSetDialPlnSrcdtSpDSrc92002(IN psrc VARCHAR(3), IN presult VARCHAR(120), IN pleng INT, IN prdy TINYINT)
BEGIN
    UPDATE dtSpDSrc92002 SET result = presult, leng = pleng, rdy = prdy WHERE src = psrc;
END //

-- lannero: ProcessDialPlan (frmSipServerSettings.ProcessDialPlan.vb), ProcessDialPlan (frmSipSettingslte.ProcessDialPlan.vb)
CREATE PROCEDURE SpGetSQLDialplninfdtSpDpln92001(IN pdpln VARCHAR(254), IN pAccNm VARCHAR(60))
BEGIN
    SELECT * FROM dtSpDpln92001 WHERE dpln = pdpln AND AccNm = pAccNm ORDER BY id;
END //

-- lannero: ProcessDialPlan (frmSipServerSettings.ProcessDialPlan.vb), ProcessDialPlan (frmSipSettingslte.ProcessDialPlan.vb)
CREATE PROCEDURE SpInsertSQLDialPlndtSpDpln92001(IN pdpln VARCHAR(254), IN pAccNm VARCHAR(60), IN pstrpre VARCHAR(3), IN ppre VARCHAR(120), IN pprelng INT, IN pstrsb VARCHAR(3), IN psb VARCHAR(120), IN psblng INT, IN pstrtrk VARCHAR(3), IN ptrk VARCHAR(120), IN ptrklng INT, IN pEnbld TINYINT, IN pRtngDscn INT, IN pRtnExt TINYINT)
BEGIN
    INSERT INTO dtSpDpln92001 (dpln, AccNm, strpre, pre, prelng, strsb, sb, sblng, strtrk, trk, trklng, enbld, RtngDscn, rtnext)
    VALUES (pdpln, pAccNm, pstrpre, ppre, pprelng, pstrsb, psb, psblng, pstrtrk, ptrk, ptrklng, pEnbld, pRtngDscn, pRtnExt);
END //

-- lannero: ProcessDialPlan (frmSipServerSettings.ProcessDialPlan.vb), ProcessDialPlan (frmSipSettingslte.ProcessDialPlan.vb)
CREATE PROCEDURE SpUpdateSQLDialPlndtSpDpln92001(IN pdpln VARCHAR(254), IN pAccNm VARCHAR(60), IN pstrpre VARCHAR(3), IN ppre VARCHAR(120), IN pprelng INT, IN pstrsb VARCHAR(3), IN psb VARCHAR(120), IN psblng INT, IN pstrtrk VARCHAR(3), IN ptrk VARCHAR(120), IN ptrklng INT, IN pEnbld TINYINT, IN pRtngDscn INT, IN pRtnExt TINYINT)
BEGIN
    UPDATE dtSpDpln92001 SET strpre = pstrpre, pre = ppre, prelng = pprelng, strsb = pstrsb, sb = psb, sblng = psblng,
           strtrk = pstrtrk, trk = ptrk, trklng = ptrklng, enbld = pEnbld, RtngDscn = pRtngDscn, rtnext = pRtnExt
    WHERE dpln = pdpln AND AccNm = pAccNm;
END //

-- lannero: DeleteDialPlan (ModSipDialPlan.vb)
CREATE PROCEDURE SpDeleteSQLDialPlndtSpDpln92001(IN pAccNm VARCHAR(60))
BEGIN
    DELETE FROM dtSpDpln92001 WHERE AccNm = pAccNm;
END //

-- lannero: btnSave_Click (frmSipUserDetails.vb), frmSipUserDetails_Load (frmSipUserDetails.vb)
CREATE PROCEDURE spGetCLognInfVopByHostNm(IN phstnm VARCHAR(80))
BEGIN
    SELECT * FROM dtLgnVopHstNm WHERE hstnm = phstnm ORDER BY id;
END //

-- lannero: btnSave_Click (frmSipUserDetails.vb)
CREATE PROCEDURE SpInsertCLognInfVopByHostNm(IN phstnm VARCHAR(80), IN plgusr VARCHAR(60), IN ppwd VARCHAR(60), IN plgauth VARCHAR(60), IN pvopdom VARCHAR(80), IN pvopsppxy VARCHAR(80), IN pvopspopxy VARCHAR(80), IN pextnm VARCHAR(80), IN pdplynm VARCHAR(80), IN ptm INT, IN plndef INT, IN pfwdon TINYINT, IN pfwdto VARCHAR(30), IN pfwdbsy VARCHAR(30), IN pslsmid VARCHAR(6), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    -- One parameter per field of frmSipUserDetails, bound through spGetStoredProcParams.
    INSERT INTO dtLgnVopHstNm (hstnm, lgusr, pwd, lgauth, vopdom, vopsppxy, vopspopxy, extnm, dplynm, tm, lndef, fwdon, fwdto, fwdbsy, slsmid, slsmn, cab)
    VALUES (phstnm, plgusr, ppwd, plgauth, pvopdom, pvopsppxy, pvopspopxy, pextnm, pdplynm, ptm, plndef, pfwdon, pfwdto, pfwdbsy, pslsmid, pslsmn, pcab);
END //

-- lannero: btnSave_Click (frmSipUserDetails.vb)
CREATE PROCEDURE SpUpdateCLognInfVopByHostNm(IN phstnm VARCHAR(80), IN plgusr VARCHAR(60), IN ppwd VARCHAR(60), IN plgauth VARCHAR(60), IN pvopdom VARCHAR(80), IN pvopsppxy VARCHAR(80), IN pvopspopxy VARCHAR(80), IN pextnm VARCHAR(80), IN pdplynm VARCHAR(80), IN ptm INT, IN plndef INT, IN pfwdon TINYINT, IN pfwdto VARCHAR(30), IN pfwdbsy VARCHAR(30), IN pslsmid VARCHAR(6), IN pslsmn VARCHAR(80), IN pcab VARCHAR(80))
BEGIN
    UPDATE dtLgnVopHstNm SET lgusr = plgusr, pwd = ppwd, lgauth = plgauth, vopdom = pvopdom, vopsppxy = pvopsppxy, vopspopxy = pvopspopxy,
           extnm = pextnm, dplynm = pdplynm, tm = ptm, lndef = plndef, fwdon = pfwdon, fwdto = pfwdto, fwdbsy = pfwdbsy,
           slsmid = pslsmid, slsmn = pslsmn, cab = pcab
    WHERE hstnm = phstnm;
END //

-- lannero: tstbSave_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE SpInsertspaccntsrvdtSpSrvr92101r2(IN pAccNm VARCHAR(255), IN pLgUsr VARCHAR(255), IN pPwd VARCHAR(255), IN pDplyNm VARCHAR(255), IN pLocDom VARCHAR(255), IN pVopSpPxy VARCHAR(255), IN pVopSpOPxy VARCHAR(255), IN pSpPrt INT, IN pRptPrt INT, IN pDomPrt VARCHAR(255), IN pTtGrlLn VARCHAR(255), IN pSingDetMonTp VARCHAR(255), IN pOnGrlUsrSip TINYINT, IN pOnGrlVopSpPxy TINYINT, IN pOnDplyNmGrl TINYINT, IN pOnRgstrSipPxy TINYINT, IN pOnHgUpDiscnnt TINYINT, IN pOnHngpOutSs TINYINT, IN pTtRngsToHngpOutSs VARCHAR(255), IN pOnMltplCllsInb TINYINT, IN pExtOnMltplCllsInb VARCHAR(255), IN pActnOnMltplCllsInb TINYINT, IN pAnsOn TINYINT, IN pAnsMshOn TINYINT, IN pDlrPbx TINYINT, IN pDone TINYINT, IN pCallRecPath VARCHAR(255), IN pMsgRecPath VARCHAR(255), IN pFileWavPb VARCHAR(255), IN pMsgPckUp VARCHAR(255), IN pMsgPly VARCHAR(255), IN pMsgNxt VARCHAR(255), IN pMsgRpt VARCHAR(255), IN pMsgDlt VARCHAR(255), IN pCdcG711A TINYINT, IN pCdcG711U TINYINT, IN pCdcGsm610 TINYINT, IN pCdciLbc TINYINT, IN pVopAgc TINYINT, IN pVopEchoCncl TINYINT, IN pVopMicBoost TINYINT, IN pVopNDisturb TINYINT)
BEGIN
    -- One parameter per field of the form (frmSipSettingslte), bound through spGetStoredProcParams.
    INSERT INTO dtSpSrvr92101 (AccNm, LgUsr, Pwd, DplyNm, LocDom, VopSpPxy, VopSpOPxy, SpPrt, RptPrt, DomPrt, TtGrlLn, SingDetMonTp, OnGrlUsrSip, OnGrlVopSpPxy, OnDplyNmGrl, OnRgstrSipPxy, OnHgUpDiscnnt, OnHngpOutSs, TtRngsToHngpOutSs, OnMltplCllsInb, ExtOnMltplCllsInb, ActnOnMltplCllsInb, AnsOn, AnsMshOn, DlrPbx, Done, CallRecPath, MsgRecPath, FileWavPb, MsgPckUp, MsgPly, MsgNxt, MsgRpt, MsgDlt, CdcG711A, CdcG711U, CdcGsm610, CdciLbc, VopAgc, VopEchoCncl, VopMicBoost, VopNDisturb)
    VALUES (pAccNm, pLgUsr, pPwd, pDplyNm, pLocDom, pVopSpPxy, pVopSpOPxy, pSpPrt, pRptPrt, pDomPrt, pTtGrlLn, pSingDetMonTp, pOnGrlUsrSip, pOnGrlVopSpPxy, pOnDplyNmGrl, pOnRgstrSipPxy, pOnHgUpDiscnnt, pOnHngpOutSs, pTtRngsToHngpOutSs, pOnMltplCllsInb, pExtOnMltplCllsInb, pActnOnMltplCllsInb, pAnsOn, pAnsMshOn, pDlrPbx, pDone, pCallRecPath, pMsgRecPath, pFileWavPb, pMsgPckUp, pMsgPly, pMsgNxt, pMsgRpt, pMsgDlt, pCdcG711A, pCdcG711U, pCdcGsm610, pCdciLbc, pVopAgc, pVopEchoCncl, pVopMicBoost, pVopNDisturb);
END //

-- lannero: tstbSave_Click (frmSipSettingslte.ToolbarAndTreeHandlers.vb)
CREATE PROCEDURE SpUpdatespaccntsrvdtSpSrvr92101r2(IN pAccNm VARCHAR(255), IN pLgUsr VARCHAR(255), IN pPwd VARCHAR(255), IN pDplyNm VARCHAR(255), IN pLocDom VARCHAR(255), IN pVopSpPxy VARCHAR(255), IN pVopSpOPxy VARCHAR(255), IN pSpPrt INT, IN pRptPrt INT, IN pDomPrt VARCHAR(255), IN pTtGrlLn VARCHAR(255), IN pSingDetMonTp VARCHAR(255), IN pOnGrlUsrSip TINYINT, IN pOnGrlVopSpPxy TINYINT, IN pOnDplyNmGrl TINYINT, IN pOnRgstrSipPxy TINYINT, IN pOnHgUpDiscnnt TINYINT, IN pOnHngpOutSs TINYINT, IN pTtRngsToHngpOutSs VARCHAR(255), IN pOnMltplCllsInb TINYINT, IN pExtOnMltplCllsInb VARCHAR(255), IN pActnOnMltplCllsInb TINYINT, IN pAnsOn TINYINT, IN pAnsMshOn TINYINT, IN pDlrPbx TINYINT, IN pDone TINYINT, IN pCallRecPath VARCHAR(255), IN pMsgRecPath VARCHAR(255), IN pFileWavPb VARCHAR(255), IN pMsgPckUp VARCHAR(255), IN pMsgPly VARCHAR(255), IN pMsgNxt VARCHAR(255), IN pMsgRpt VARCHAR(255), IN pMsgDlt VARCHAR(255), IN pCdcG711A TINYINT, IN pCdcG711U TINYINT, IN pCdcGsm610 TINYINT, IN pCdciLbc TINYINT, IN pVopAgc TINYINT, IN pVopEchoCncl TINYINT, IN pVopMicBoost TINYINT, IN pVopNDisturb TINYINT)
BEGIN
    UPDATE dtSpSrvr92101 SET LgUsr = pLgUsr,
           Pwd = pPwd,
           DplyNm = pDplyNm,
           LocDom = pLocDom,
           VopSpPxy = pVopSpPxy,
           VopSpOPxy = pVopSpOPxy,
           SpPrt = pSpPrt,
           RptPrt = pRptPrt,
           DomPrt = pDomPrt,
           TtGrlLn = pTtGrlLn,
           SingDetMonTp = pSingDetMonTp,
           OnGrlUsrSip = pOnGrlUsrSip,
           OnGrlVopSpPxy = pOnGrlVopSpPxy,
           OnDplyNmGrl = pOnDplyNmGrl,
           OnRgstrSipPxy = pOnRgstrSipPxy,
           OnHgUpDiscnnt = pOnHgUpDiscnnt,
           OnHngpOutSs = pOnHngpOutSs,
           TtRngsToHngpOutSs = pTtRngsToHngpOutSs,
           OnMltplCllsInb = pOnMltplCllsInb,
           ExtOnMltplCllsInb = pExtOnMltplCllsInb,
           ActnOnMltplCllsInb = pActnOnMltplCllsInb,
           AnsOn = pAnsOn,
           AnsMshOn = pAnsMshOn,
           DlrPbx = pDlrPbx,
           Done = pDone,
           CallRecPath = pCallRecPath,
           MsgRecPath = pMsgRecPath,
           FileWavPb = pFileWavPb,
           MsgPckUp = pMsgPckUp,
           MsgPly = pMsgPly,
           MsgNxt = pMsgNxt,
           MsgRpt = pMsgRpt,
           MsgDlt = pMsgDlt,
           CdcG711A = pCdcG711A,
           CdcG711U = pCdcG711U,
           CdcGsm610 = pCdcGsm610,
           CdciLbc = pCdciLbc,
           VopAgc = pVopAgc,
           VopEchoCncl = pVopEchoCncl,
           VopMicBoost = pVopMicBoost,
           VopNDisturb = pVopNDisturb
    WHERE AccNm = pAccNm;
END //

DELIMITER ;
