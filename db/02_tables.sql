SET sql_mode = 'NO_ENGINE_SUBSTITUTION';
-- Tables of the EvviTix database, one CREATE TABLE each, with the columns their callers use.
-- Every table has an id (the lists and spGetSQLTablesDetails order by it). CpnyID is the company of a
-- row where the code filters by company.

-- Activation rows (Modgrl VerifyMacAddress, VerifyAuthorizationKey, SetActivationKey, FrmActivationKey).
-- It ships EMPTY: no row, key or file that passes the licence checks.
CREATE TABLE dtSgstky98010 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MAddr VARCHAR(255) NULL,
    MAddrCvrtd VARCHAR(255) NULL,
    rndKey VARCHAR(255) NULL,
    IntKey VARCHAR(255) NULL,
    Idkey VARCHAR(255) NULL,
    autoky VARCHAR(255) NULL,
    Lstdt DATETIME NULL,
    Hstnm VARCHAR(80) NULL,
    tp INT NULL,
    LcsdTo VARCHAR(80) NULL,
    cty VARCHAR(60) NULL,
    CpnyNm VARCHAR(80) NULL,
    isAuto TINYINT NULL
);

-- Agents (users): login, name, group (queue) and queue login codes.
CREATE TABLE dtAgScty25100 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SlsmId VARCHAR(6) NULL,
    SlsmN VARCHAR(80) NULL,
    Nm VARCHAR(80) NULL,
    usr VARCHAR(60) NULL,
    pass VARCHAR(60) NULL,
    tp VARCHAR(60) NULL,
    Levl INT NULL,
    ESP VARCHAR(60) NULL,
    emal VARCHAR(120) NULL,
    adm INT NULL,
    cab VARCHAR(80) NULL,
    ctctph VARCHAR(30) NULL,
    GrpNm VARCHAR(80) NULL,
    GrpExt VARCHAR(20) NULL,
    GrpTp INT NULL,
    GrpOwnr VARCHAR(6) NULL,
    GrpOwnrNm VARCHAR(80) NULL,
    cpnid VARCHAR(20) NULL,
    QuOnStr VARCHAR(255) NULL,
    QuOffStr VARCHAR(255) NULL,
    EnbldQuAgId INT NULL,
    QuAgId VARCHAR(30) NULL,
    EnbldQuPin INT NULL,
    QuPin VARCHAR(30) NULL,
    CpnyID INT NULL
);

-- Stores (branches).
CREATE TABLE dtIvWhse15111 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    rxcd VARCHAR(20) NULL,
    rxnm VARCHAR(80) NULL,
    cty VARCHAR(60) NULL,
    ph VARCHAR(20) NULL,
    locno INT NULL,
    liccde VARCHAR(30) NULL,
    pwdcde VARCHAR(30) NULL,
    rdyTm INT NULL,
    mrchntid VARCHAR(12) NULL,
    mrchntNo VARCHAR(12) NULL,
    grpMnuDf VARCHAR(30) NULL,
    mnuID VARCHAR(10) NULL,
    PrdID VARCHAR(10) NULL,
    geocode VARCHAR(80) NULL,
    GgApiKey TEXT NULL,
    codeID INT NULL,
    ftrOrd INT NULL,
    StrAsApi INT NULL,
    txPln VARCHAR(60) NULL,
    usrdf1 VARCHAR(255) NULL,
    usrdf2 VARCHAR(255) NULL,
    usrdf3 VARCHAR(255) NULL,
    outsls BIT(1) NULL,
    CpnyID INT NULL
);

-- Companies of the call centre (campaign, menu group, cloud DSN, settings).
CREATE TABLE dtLCfgQu70215 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CpnyID INT NULL,
    CpnyNm VARCHAR(60) NULL,
    ani VARCHAR(30) NULL,
    aniPhTo VARCHAR(30) NULL,
    POStP INT NULL,
    ScrptId VARCHAR(20) NULL,
    PrdID VARCHAR(10) NULL,
    SttnNo INT NULL,
    mnuGrp VARCHAR(60) NULL,
    IdOrd VARCHAR(6) NULL,
    IdOrdTmp VARCHAR(6) NULL,
    DsnNm VARCHAR(20) NULL,
    DsnUsr VARCHAR(40) NULL,
    DsnPwd VARCHAR(20) NULL,
    WlcmMsg VARCHAR(30) NULL,
    EnbldGrpNo TINYINT NULL,
    EnbldAzScaleCld TINYINT NULL,
    EnbldAzScaleLoc TINYINT NULL,
    EnbldCndAsItm TINYINT NULL,
    EnbldTxExcptn TINYINT NULL,
    TxExcptnTp VARCHAR(20) NULL,
    DfltPrc INT NULL,
    MxLenAddr1 INT NULL,
    MxLenAddr2 INT NULL,
    MxLenAddr3 INT NULL,
    MxLenCty INT NULL,
    MxLenSt INT NULL,
    MxLenZpCd INT NULL,
    MxLenTxId INT NULL,
    MxLenDlvryNte INT NULL,
    MxLenOrdrNte INT NULL,
    GgApiKey TEXT NULL,
    Cmpgn VARCHAR(80) NULL,
    DocID VARCHAR(20) NULL,
    IdAppmnt BIGINT NULL,
    StrtpPrg INT NULL,
    dtebtch VARCHAR(8) NULL,
    EnbldAutoEOD TINYINT NULL,
    EnbldAutoClseBtch TINYINT NULL,
    TmBtchClse VARCHAR(8) NULL
);

-- Cities.
CREATE TABLE dtCrCty060203 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    nm VARCHAR(100) NULL
);

-- Complaint reasons.
CREATE TABLE dtSoCmpl20510 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    dsc VARCHAR(120) NULL,
    CpnyID INT NULL
);

-- Web navigator addresses.
CREATE TABLE dtAgUrls25108 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    Url VARCHAR(255) NULL,
    vwslsm INT NULL
);

-- Screen captions by language: the control of field fldnm gets dsc.
CREATE TABLE dtDcMstr45101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdLngge VARCHAR(10) NULL,
    fldnm VARCHAR(80) NULL,
    dsc VARCHAR(255) NULL
);

-- Configuration groups read by field name (FindIdFieldValueVariantAnyTableCfg, dSConfigurationParams_DS).
CREATE TABLE dtCfCfGr35002 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    tpMon INT NULL,
    tmUpdSttusUsr INT NULL
);

CREATE TABLE dtCfCfGr35004 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    dsc VARCHAR(255) NULL
);

-- Service charges that can be added to an order.
CREATE TABLE dtCfSrvChg35120 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SrvNo VARCHAR(20) NULL,
    SrvDs VARCHAR(80) NULL,
    SrvTp INT NULL,
    SrvAmnt DOUBLE NULL
);

-- Order types (delivery, pick up ...).
CREATE TABLE dtCfSdlv35150 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CodeId INT NULL,
    DlvryNm VARCHAR(60) NULL,
    DlvryTp INT NULL,
    pymathzd INT NULL,
    CpnyID INT NULL
);

-- Sales types (fiscal).
CREATE TABLE dtSotpPx20015 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CodeId INT NULL,
    ds VARCHAR(60) NULL,
    CpnyID INT NULL
);

-- Credit card types.
CREATE TABLE dtCfCrTp35060 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CodeId INT NULL,
    ds VARCHAR(60) NULL,
    CpnyID INT NULL
);

-- Payment methods.
CREATE TABLE dtCfMpPx35061 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CodeId INT NULL,
    ds VARCHAR(60) NULL,
    tp INT NULL,
    lnkPOS VARCHAR(60) NULL,
    CpnyID INT NULL
);

-- Coupons and discounts.
CREATE TABLE dtCfpxGr35006 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    ItmDs VARCHAR(80) NULL,
    tp INT NULL,
    amnt DOUBLE NULL,
    TxDsbl INT NULL,
    CpnyID INT NULL
);

-- Stations (cabins) by host name.
CREATE TABLE dtCfcabn35115 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    dsc VARCHAR(80) NULL,
    hstnm VARCHAR(80) NULL
);

-- Call dispositions (status) by profile, and queue statuses by campaign.
CREATE TABLE dtCfstts35108 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CodeId INT NULL,
    prfle VARCHAR(80) NULL,
    sttus VARCHAR(60) NULL,
    sttusClor VARCHAR(30) NULL
);

CREATE TABLE dtLQstts70115 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cmpng VARCHAR(80) NULL,
    sttus VARCHAR(60) NULL
);

-- Break and pause reasons.
CREATE TABLE dtCfAcde35144 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    acde VARCHAR(80) NULL
);

-- Queues (ACD menus).
CREATE TABLE dtAcaMnu55101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MnuNm VARCHAR(80) NULL,
    ExtNo VARCHAR(20) NULL,
    CpnyID INT NULL
);

-- Campaigns.
CREATE TABLE dtcfCmpg35100 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    Cmpng VARCHAR(80) NULL,
    prfle VARCHAR(80) NULL,
    SpAccNm VARCHAR(60) NULL,
    FrmNm VARCHAR(80) NULL,
    FrmNmOut VARCHAR(80) NULL,
    RnFrm INT NULL,
    RnFrmOut INT NULL,
    RnHttp INT NULL,
    RnHttpOut INT NULL,
    HttpSte VARCHAR(255) NULL,
    HttpSteOut VARCHAR(255) NULL,
    RnApp INT NULL,
    RnAppOut INT NULL,
    PatFilNm VARCHAR(255) NULL,
    PatFilNmOut VARCHAR(255) NULL,
    RnWrd INT NULL,
    RnWrdOut INT NULL,
    WrdDc VARCHAR(255) NULL,
    WrdDcOut VARCHAR(255) NULL,
    RnXls INT NULL,
    RnXlsOut INT NULL,
    XlsWsHp VARCHAR(255) NULL,
    XlsWsHpOut VARCHAR(255) NULL,
    ScrptngOnIn INT NULL,
    ScrptngOnOut INT NULL,
    IdScrptngIn VARCHAR(20) NULL,
    IdScrptngOut VARCHAR(20) NULL,
    DsScrptngIn VARCHAR(80) NULL,
    DsScrptngOut VARCHAR(80) NULL,
    SrvyOnIn INT NULL,
    SrvyOnOut INT NULL,
    IdSrvyIn VARCHAR(20) NULL,
    IdSrvyOut VARCHAR(20) NULL,
    DsSrvyIn VARCHAR(80) NULL,
    DsSrvyOut VARCHAR(80) NULL,
    SrvResltIdIn VARCHAR(20) NULL,
    SrvResltIdOut VARCHAR(20) NULL,
    DispAgTit VARCHAR(80) NULL,
    DispAgRes VARCHAR(80) NULL,
    DispAgOptSc VARCHAR(80) NULL,
    AcdSkllDflt VARCHAR(80) NULL,
    EnbldAcdDflt INT NULL,
    EnbldBdngDisp INT NULL,
    EnbldBkTm INT NULL,
    EnbldNBkTm INT NULL,
    EnbldWpTm INT NULL,
    WrpTm INT NULL,
    WrpKy VARCHAR(20) NULL,
    WrpKy2 VARCHAR(20) NULL,
    CnttmNBk INT NULL,
    EnbldKy INT NULL,
    EnbldLgQu INT NULL,
    EnbldChkPhDled INT NULL,
    EnbldTzneDler INT NULL,
    PrdtvOn INT NULL,
    VceMalOn INT NULL,
    CstmFltrLstOn INT NULL,
    CtrlFltr1 VARCHAR(255) NULL,
    CtrlFltr2 VARCHAR(255) NULL,
    CtrlFltrDtl1 VARCHAR(255) NULL,
    IdtFltrDfult VARCHAR(80) NULL,
    ShwSttmtColmn INT NULL,
    SttmtAccByEml INT NULL,
    SttmtAccByFx INT NULL,
    SttmtAccNoPon INT NULL,
    SttusEvlCmpngRsult VARCHAR(80) NULL,
    FrmCltDtIn VARCHAR(80) NULL,
    FrmCltDplyFlds VARCHAR(255) NULL,
    FrmCltFldsCnt INT NULL,
    FrmCltLenFlds VARCHAR(255) NULL,
    FrmCltPosFlds VARCHAR(255) NULL,
    FrmCltRlFlds VARCHAR(255) NULL,
    FrmCltTblNmHstry VARCHAR(80) NULL,
    FrmArSulDtIn VARCHAR(80) NULL,
    FrmArSulDplyFlds VARCHAR(255) NULL,
    FrmArSulFldsCnt INT NULL,
    FrmArSulLenFlds VARCHAR(255) NULL,
    FrmArSulPosFlds VARCHAR(255) NULL,
    FrmArSulRlFlds VARCHAR(255) NULL,
    FrmArSulTblNmHstry VARCHAR(80) NULL,
    FrmSttusDtIn VARCHAR(80) NULL,
    FrmSttusDplyFlds VARCHAR(255) NULL,
    FrmSttusFldsCnt INT NULL,
    FrmSttusLenFlds VARCHAR(255) NULL,
    FrmSttusPosFlds VARCHAR(255) NULL,
    FrmSttusRlFlds VARCHAR(255) NULL,
    FrmSttusStrtup VARCHAR(80) NULL,
    FrmSttusTblNmHstry VARCHAR(80) NULL,
    CpnyID INT NULL
);

-- Menu: items, menu items, option groups (categories), menus, sizes.
CREATE TABLE dtRtLitm75101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    ItmDs VARCHAR(80) NULL,
    ItmDscht VARCHAR(80) NULL,
    ItmDsSH VARCHAR(80) NULL,
    KeyOpt VARCHAR(60) NULL,
    grp VARCHAR(60) NULL,
    sze VARCHAR(20) NULL,
    shincld BIT(1) NULL,
    phtopth VARCHAR(255) NULL,
    prc DOUBLE NULL,
    prc2 DOUBLE NULL,
    prc3 DOUBLE NULL,
    prc4 DOUBLE NULL,
    prc5 DOUBLE NULL,
    prc6 DOUBLE NULL,
    prc7 DOUBLE NULL,
    prc8 DOUBLE NULL,
    prc9 DOUBLE NULL,
    prc10 DOUBLE NULL,
    SpclPrc DOUBLE NULL,
    OnSpcal BIT(1) NULL,
    tx1 DOUBLE NULL,
    tx2 DOUBLE NULL,
    tx3 DOUBLE NULL,
    tx4 DOUBLE NULL,
    tx5 DOUBLE NULL,
    TxID VARCHAR(20) NULL,
    rfcde VARCHAR(30) NULL,
    ftrdCde VARCHAR(20) NULL,
    PrdCboID VARCHAR(20) NULL,
    qstn1 VARCHAR(20) NULL,
    qstn2 VARCHAR(20) NULL,
    qstn3 VARCHAR(20) NULL,
    qstn4 VARCHAR(20) NULL,
    qstn5 VARCHAR(20) NULL,
    cdbrr VARCHAR(30) NULL,
    uom VARCHAR(20) NULL,
    uob VARCHAR(20) NULL,
    wght DOUBLE NULL,
    dmsn VARCHAR(30) NULL,
    rprtno VARCHAR(20) NULL,
    cfgno VARCHAR(20) NULL,
    bclor VARCHAR(30) NULL,
    fclor VARCHAR(30) NULL,
    outsls BIT(1) NULL,
    UseItmCat BIT(1) NULL,
    UsdItmCt VARCHAR(20) NULL,
    usrdf1 VARCHAR(255) NULL,
    usrdf2 VARCHAR(255) NULL,
    usrdf3 VARCHAR(255) NULL,
    tt DOUBLE NULL,
    cst DOUBLE NULL,
    Ultcst DOUBLE NULL,
    txPymnt BIT(1) NULL,
    lngh VARCHAR(20) NULL,
    idord INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtLMnu75101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    ItmDs VARCHAR(80) NULL,
    ItmDscht VARCHAR(80) NULL,
    ItmDsSH VARCHAR(80) NULL,
    KeyOpt VARCHAR(60) NULL,
    grp VARCHAR(60) NULL,
    sze VARCHAR(20) NULL,
    shincld BIT(1) NULL,
    phtopth VARCHAR(255) NULL,
    prc DOUBLE NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtOpGr75103 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    grp VARCHAR(60) NULL,
    KeyOpt VARCHAR(60) NULL,
    dsc VARCHAR(80) NULL,
    itmcd VARCHAR(20) NULL,
    IdMnu INT NULL,
    ofrs INT NULL,
    tppng INT NULL,
    pages INT NULL,
    bclor VARCHAR(30) NULL,
    fclor VARCHAR(30) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtRmnu75102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    grp VARCHAR(60) NULL,
    dsc VARCHAR(80) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtMSze75104 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    KeyOpt VARCHAR(60) NULL,
    sze VARCHAR(20) NULL,
    SlsOpt VARCHAR(20) NULL,
    CpnyID INT NULL
);

-- Modifiers: groups (list), items of a group, item-group links, combo and min/max definitions.
CREATE TABLE dtRtModL75106 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MdId VARCHAR(20) NULL,
    mdshnm VARCHAR(60) NULL,
    mdlngnm VARCHAR(80) NULL,
    grp VARCHAR(60) NULL,
    IdMnu INT NULL,
    mdvsbld INT NULL,
    MdReq INT NULL,
    MdAllwd INT NULL,
    MdReqAllwd INT NULL,
    minimum INT NULL,
    maximum INT NULL,
    free INT NULL,
    pages INT NULL,
    mdfsc1 VARCHAR(60) NULL,
    mdfsc2 VARCHAR(60) NULL,
    mdfsc3 VARCHAR(60) NULL,
    mdfsc4 VARCHAR(60) NULL,
    mdfsc5 VARCHAR(60) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtModf75105 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MdId VARCHAR(20) NULL,
    mdshnm VARCHAR(60) NULL,
    ItmCd VARCHAR(20) NULL,
    ItmShNm VARCHAR(60) NULL,
    ItmLngNm VARCHAR(80) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtItMd75107 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    MdId VARCHAR(20) NULL,
    mdshnm VARCHAR(60) NULL,
    minimum INT NULL,
    maximum INT NULL,
    free INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtMdMi75110 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MdId VARCHAR(20) NULL,
    mdshnm VARCHAR(60) NULL,
    mdlngnm VARCHAR(80) NULL,
    MdReq INT NULL,
    MdAllwd INT NULL,
    MdReqAllwd INT NULL,
    minimum INT NULL,
    maximum INT NULL,
    free INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtModC75116 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    MdId VARCHAR(20) NULL,
    cbogrp VARCHAR(20) NULL,
    CpnyID INT NULL
);

-- Combos: prices, definitions, meal items, sides, combo items.
CREATE TABLE dtRtCbPr95101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    cbogrp VARCHAR(20) NULL,
    cboseq VARCHAR(20) NULL,
    prc DOUBLE NULL,
    dtini DATETIME NULL,
    dtfin DATETIME NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtCbdf95102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cbogrp VARCHAR(20) NULL,
    cbogrpds VARCHAR(80) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtCbMn95103 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cbogrp VARCHAR(20) NULL,
    Itmcd VARCHAR(20) NULL,
    dflt INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtCbsd95104 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cbosq VARCHAR(20) NULL,
    cbogrp VARCHAR(20) NULL,
    MdId VARCHAR(20) NULL,
    sdeqty INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtMiCb95101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    cbogrp VARCHAR(20) NULL,
    cboseq VARCHAR(20) NULL,
    itmcbods VARCHAR(80) NULL,
    MdId VARCHAR(20) NULL,
    CpnyID INT NULL
);

-- Forced questions: questions, item answers, item question links.
CREATE TABLE dtRtQstn75209 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    QstnId VARCHAR(20) NULL,
    QstnNm VARCHAR(80) NULL,
    QstnDs VARCHAR(255) NULL,
    NmbrChc INT NULL,
    FrChc INT NULL,
    DfltChc VARCHAR(20) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtFcCh75208 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    QstnId VARCHAR(20) NULL,
    PrcMd INT NULL,
    FxPrc DOUBLE NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtItCh75207 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    ItmDs VARCHAR(80) NULL,
    QstnId VARCHAR(20) NULL,
    PrcMd INT NULL,
    CpnyID INT NULL
);

-- POS combos (items of a combo and combo links).
CREATE TABLE dtRtPxCb75805 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    PrdCboID VARCHAR(20) NULL,
    PrdLnkNo VARCHAR(20) NULL,
    ItmCd VARCHAR(20) NULL,
    cbogrp VARCHAR(20) NULL,
    OptIdx INT NULL,
    seq INT NULL,
    PrcMd INT NULL,
    FxPrc DOUBLE NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtPxCb75804 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    PrdCboID VARCHAR(20) NULL,
    PrdLnkNo VARCHAR(20) NULL,
    ItmCd VARCHAR(20) NULL,
    OptIdx INT NULL,
    seq INT NULL,
    PrcMd INT NULL,
    FxPrc DOUBLE NULL,
    CpnyID INT NULL
);

-- Delivery zones of the stores.
CREATE TABLE dtIvDlzn15112 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    dzne VARCHAR(60) NULL,
    rxcd VARCHAR(20) NULL,
    rdyTm INT NULL,
    dzneID VARCHAR(20) NULL,
    tmStrt DATETIME NULL,
    tmEnd DATETIME NULL,
    EnbldTm TINYINT NULL,
    cty VARCHAR(60) NULL,
    geocode VARCHAR(80) NULL,
    CodeID INT NULL,
    CpnyID INT NULL
);

-- SIP server accounts (one row per account; the form fields are bound by Tag dtSpSrvr92101@field).
CREATE TABLE dtSpSrvr92101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    AccNm VARCHAR(60) NULL,
    SpAccntDef BIT(1) NULL,
    LgUsr VARCHAR(60) NULL,
    Pwd VARCHAR(60) NULL,
    DplyNm VARCHAR(80) NULL,
    LocDom VARCHAR(80) NULL,
    VopSpPxy VARCHAR(80) NULL,
    VopSpOPxy VARCHAR(80) NULL,
    SpPrt INT NULL,
    RptPrt INT NULL,
    DomPrt VARCHAR(80) NULL,
    AppMtor VARCHAR(20) NULL,
    TtGrlLn INT NULL,
    LgUsrAcd VARCHAR(60) NULL,
    PwdAcd VARCHAR(60) NULL,
    TtGrlLnAcd INT NULL,
    LgUsrBro VARCHAR(60) NULL,
    PwdBro VARCHAR(60) NULL,
    TtGrlLnBro INT NULL,
    LgUsrPre VARCHAR(60) NULL,
    PwdPre VARCHAR(60) NULL,
    TtGrlLnPre INT NULL,
    OnGrlUsrSip BIT(1) NULL,
    OnGrlVopSpPxy BIT(1) NULL,
    OnDplyNmGrl BIT(1) NULL,
    OnRgstrSipPxy BIT(1) NULL,
    OnHgUpDiscnnt BIT(1) NULL,
    OnHngpOutSs BIT(1) NULL,
    TtRngsToHngpOutSs INT NULL,
    OnMltplCllsInb BIT(1) NULL,
    ExtOnMltplCllsInb VARCHAR(20) NULL,
    ActnOnMltplCllsInb INT NULL,
    OnMltplExtCab BIT(1) NULL,
    OnUseCabLnDef BIT(1) NULL,
    LinNmDef INT NULL,
    AnsOn BIT(1) NULL,
    AnsMshOn BIT(1) NULL,
    AnsOnOffr BIT(1) NULL,
    AccOnOffr BIT(1) NULL,
    RinOnAns INT NULL,
    EnbldIncPopAgnBsy BIT(1) NULL,
    InbCllrIdTp INT NULL,
    PhLen INT NULL,
    LocACde VARCHAR(255) NULL,
    LocCallDl VARCHAR(20) NULL,
    LngDCallDl VARCHAR(20) NULL,
    DiaUPlse BIT(1) NULL,
    DiaUTne BIT(1) NULL,
    DlrPbx BIT(1) NULL,
    CallRecPath VARCHAR(255) NULL,
    MsgRecPath VARCHAR(255) NULL,
    MsgRecPathDl VARCHAR(255) NULL,
    FileWavPb VARCHAR(255) NULL,
    MsgPckUp VARCHAR(20) NULL,
    MsgPly VARCHAR(20) NULL,
    MsgNxt VARCHAR(20) NULL,
    MsgRpt VARCHAR(20) NULL,
    MsgDlt VARCHAR(20) NULL,
    Done BIT(1) NULL,
    CdcG711A BIT(1) NULL,
    CdcG711U BIT(1) NULL,
    CdcGsm610 BIT(1) NULL,
    CdciLbc BIT(1) NULL,
    VopAgc BIT(1) NULL,
    VopEchoCncl BIT(1) NULL,
    VopMicBoost BIT(1) NULL,
    VopNDisturb BIT(1) NULL,
    VolMcDef INT NULL,
    VolSpDef INT NULL,
    SignDet BIT(1) NULL,
    AstarSignDet BIT(1) NULL,
    SingDetAccrcy INT NULL,
    SingDetMonTp VARCHAR(60) NULL
);

-- SIP users by host name (extension of each station).
CREATE TABLE dtLgnVopHstNm (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL,
    lgusr VARCHAR(60) NULL,
    pwd VARCHAR(60) NULL,
    lgauth VARCHAR(60) NULL,
    vopdom VARCHAR(80) NULL,
    vopsppxy VARCHAR(80) NULL,
    vopspopxy VARCHAR(80) NULL,
    extnm VARCHAR(80) NULL,
    dplynm VARCHAR(80) NULL,
    tm INT NULL,
    lndef INT NULL,
    fwdon BIT(1) NULL,
    fwdto VARCHAR(30) NULL,
    fwdbsy VARCHAR(30) NULL,
    slsmid VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    cab VARCHAR(80) NULL
);

-- Dial plans of the SIP accounts and dial-plan source fields.
CREATE TABLE dtSpDpln92001 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    AccNm VARCHAR(60) NULL,
    dpln VARCHAR(254) NULL,
    strpre VARCHAR(3) NULL,
    pre VARCHAR(120) NULL,
    prelng INT NULL,
    strsb VARCHAR(3) NULL,
    sb VARCHAR(120) NULL,
    sblng INT NULL,
    strtrk VARCHAR(3) NULL,
    trk VARCHAR(20) NULL,
    trklng INT NULL,
    rtng VARCHAR(60) NULL,
    RtngDscn INT NULL,
    lngrtng INT NULL,
    rtnext BIT(1) NULL,
    enbld BIT(1) NULL
);

CREATE TABLE dtSpDSrc92002 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    src VARCHAR(3) NULL,
    leng INT NULL,
    result VARCHAR(120) NULL,
    rdy BIT(1) NULL,
    FldSrc VARCHAR(60) NULL,
    FldLng VARCHAR(60) NULL,
    FldRes VARCHAR(60) NULL
);

-- Live station monitoring (one row per host) and the day statistics per host.
CREATE TABLE dtLmSttn70101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL,
    cab VARCHAR(80) NULL,
    slsmid VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    dt VARCHAR(10) NULL,
    tM VARCHAR(8) NULL,
    IpAddr VARCHAR(40) NULL,
    MnPort VARCHAR(10) NULL,
    MnIpAddr VARCHAR(40) NULL,
    usrExt VARCHAR(20) NULL,
    usrtp VARCHAR(60) NULL,
    GrpNm VARCHAR(80) NULL,
    idSttn BIGINT NULL,
    idCmpgn BIGINT NULL,
    idQgrp BIGINT NULL,
    oln INT NOT NULL DEFAULT 0,
    sttus VARCHAR(60) NULL,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    bsy TINYINT NOT NULL DEFAULT 0,
    kpalve TINYINT NOT NULL DEFAULT 0,
    inbcllid VARCHAR(80) NULL,
    tmLgDur VARCHAR(8) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtLmSttc70103 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL,
    dt VARCHAR(8) NULL,
    tmLgSt VARCHAR(8) NULL,
    tmLgEn VARCHAR(8) NULL,
    tmLgDur VARCHAR(8) NULL,
    ttlgDur VARCHAR(8) NULL,
    prmLgDur VARCHAR(8) NULL,
    ttlg INT NOT NULL DEFAULT 0,
    sttus VARCHAR(60) NULL,
    slsmn VARCHAR(80) NULL,
    cab VARCHAR(80) NULL,
    TtCllOffrd BIGINT NOT NULL DEFAULT 0,
    TtCllHln BIGINT NOT NULL DEFAULT 0,
    TtCllRjtd BIGINT NOT NULL DEFAULT 0,
    ttClladbdn BIGINT NOT NULL DEFAULT 0,
    tmAnsSt VARCHAR(8) NULL,
    tmAnsEn VARCHAR(8) NULL,
    tmAnsDur VARCHAR(20) NULL,
    tpAns INT NULL
);

-- Callbacks and activities of the customers.
CREATE TABLE dtCrAtty60100 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    SlsmId VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    sttus VARCHAR(60) NULL,
    dt VARCHAR(8) NULL,
    tmcall VARCHAR(8) NULL
);

-- Report rows each host builds for its printed order-detail and call-record reports (emptied at start).
CREATE TABLE dtRprtOrdrDtl (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL
);

CREATE TABLE dtRprtCllRcrd (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL
);

-- Supervisor coaching requests per agent host.
CREATE TABLE dtAgchng20101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL,
    ExtNo VARCHAR(20) NULL,
    enbld INT NOT NULL DEFAULT 0,
    cut INT NOT NULL DEFAULT 0
);

-- Queues each agent belongs to, with the codes dialled to enter and leave them.
CREATE TABLE dtAgQuLs25101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SlsmId VARCHAR(6) NULL,
    Slsmn VARCHAR(80) NULL,
    GrpNm VARCHAR(80) NULL,
    GrpExt VARCHAR(20) NULL,
    lqueuDs VARCHAR(80) NULL,
    lqueuOn VARCHAR(20) NULL,
    lqueuOff VARCHAR(20) NULL,
    grpTp INT NULL
);

-- Delivery drivers.
CREATE TABLE dtcfDrvr25209 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    drvrId BIGINT NULL,
    drvrnm VARCHAR(80) NULL,
    geocode VARCHAR(80) NULL,
    CpnyID INT NULL
);

-- Customers (contacts) by phone: the fields of frmContacts (Tags dtctMstr10101@field) and of the order screen.
CREATE TABLE dtCtMstr10101 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    CdIntCt VARCHAR(20) NULL,
    accntNo VARCHAR(60) NULL,
    AcdGrpExt VARCHAR(60) NULL,
    AcdGrpNm VARCHAR(60) NULL,
    addr VARCHAR(180) NULL,
    Addr2 VARCHAR(180) NULL,
    addr3 VARCHAR(180) NULL,
    anvsry DATETIME NULL,
    Bce DOUBLE NULL,
    BcePdte DOUBLE NULL,
    bperPh VARCHAR(60) NULL,
    celPh VARCHAR(60) NULL,
    Chldrn BIT(1) NULL,
    Cmpny VARCHAR(60) NULL,
    CmpnyAsstnt VARCHAR(60) NULL,
    CmpnyBss VARCHAR(60) NULL,
    CmpnyDpto VARCHAR(60) NULL,
    CmpnyPstn VARCHAR(60) NULL,
    Cntct1 VARCHAR(60) NULL,
    Cntct2 VARCHAR(60) NULL,
    Cntct3 VARCHAR(60) NULL,
    CntctFinTm DATETIME NULL,
    CntctIniTm DATETIME NULL,
    Cntrto VARCHAR(60) NULL,
    Cntry VARCHAR(60) NULL,
    ctgry VARCHAR(60) NULL,
    cty VARCHAR(60) NULL,
    DctoPdte DOUBLE NULL,
    DctoVcdo DOUBLE NULL,
    Dob DATETIME NULL,
    eml VARCHAR(120) NULL,
    eml2 VARCHAR(120) NULL,
    ExtNo VARCHAR(60) NULL,
    FmneNm VARCHAR(60) NULL,
    Fthr VARCHAR(60) NULL,
    fxno VARCHAR(60) NULL,
    fxno2 VARCHAR(60) NULL,
    grp VARCHAR(60) NULL,
    Heigth VARCHAR(60) NULL,
    LmtCr DOUBLE NULL,
    lstdtCll VARCHAR(60) NULL,
    lstdtOrd VARCHAR(60) NULL,
    lstItmDs VARCHAR(60) NULL,
    lstrxNm VARCHAR(60) NULL,
    LstTpOrd VARCHAR(60) NULL,
    MlneNm VARCHAR(60) NULL,
    MntlyPmnt DOUBLE NULL,
    Mrrd BIT(1) NULL,
    Mthr VARCHAR(60) NULL,
    mto030 DOUBLE NULL,
    mto3160 DOUBLE NULL,
    mto6190 DOUBLE NULL,
    mto91120 DOUBLE NULL,
    mtoM120 DOUBLE NULL,
    MtoPgdo DOUBLE NULL,
    mtott DOUBLE NULL,
    MtoVcdo DOUBLE NULL,
    nxtdtCll VARCHAR(60) NULL,
    Ocptn VARCHAR(60) NULL,
    OffcePh VARCHAR(60) NULL,
    OnCntct1 BIT(1) NULL,
    OnCntct2 BIT(1) NULL,
    OnCntct3 BIT(1) NULL,
    OnCntctTm BIT(1) NULL,
    OthrPh1 VARCHAR(60) NULL,
    OthrPh2 VARCHAR(60) NULL,
    Phto VARCHAR(255) NULL,
    Prfssn VARCHAR(60) NULL,
    PrsnlId VARCHAR(60) NULL,
    prtyid VARCHAR(60) NULL,
    Qfmne VARCHAR(60) NULL,
    Qmlne VARCHAR(60) NULL,
    Rgn VARCHAR(60) NULL,
    RltdPrsn VARCHAR(60) NULL,
    Rprsttv VARCHAR(60) NULL,
    Rsdtlph VARCHAR(60) NULL,
    ScrtyId VARCHAR(60) NULL,
    Sex VARCHAR(60) NULL,
    Slsmn VARCHAR(60) NULL,
    Slsprsn VARCHAR(60) NULL,
    SlsRgn VARCHAR(60) NULL,
    slttn VARCHAR(60) NULL,
    st VARCHAR(60) NULL,
    tpct VARCHAR(60) NULL,
    Ttle VARCHAR(60) NULL,
    UsrdfndFld1 VARCHAR(60) NULL,
    UsrdfndFld2 VARCHAR(60) NULL,
    UsrdfndFld3 VARCHAR(60) NULL,
    UsrdfndFld4 VARCHAR(60) NULL,
    UsrdfndFld5 VARCHAR(60) NULL,
    UsrdfndFld6 VARCHAR(60) NULL,
    UsrdfndFldMto1 DOUBLE NULL,
    UsrdfndFldMto2 DOUBLE NULL,
    UsrdfndFldMto3 DOUBLE NULL,
    UsrdfndFldMto4 DOUBLE NULL,
    UsrdfndFldMto5 DOUBLE NULL,
    UsrdfndFldMto6 DOUBLE NULL,
    Weigth VARCHAR(60) NULL,
    wfeHbndNm VARCHAR(60) NULL,
    YrPmnt DOUBLE NULL,
    zne VARCHAR(60) NULL,
    zpcd VARCHAR(60) NULL,
    IdAddr VARCHAR(6) NULL,
    AddrNo VARCHAR(6) NULL,
    CrdtCrd VARCHAR(25) NULL,
    CrdHlder VARCHAR(80) NULL,
    CrdTp VARCHAR(60) NULL,
    txId VARCHAR(30) NULL,
    dzne VARCHAR(60) NULL,
    Crtetm DATETIME NULL,
    LyltyID VARCHAR(30) NULL,
    Tkn VARCHAR(30) NULL,
    sttus VARCHAR(60) NULL,
    lsttrckid VARCHAR(30) NULL,
    nte VARCHAR(255) NULL,
    EspCm VARCHAR(60) NULL,
    Cmpng VARCHAR(80) NULL,
    CpnyID INT NULL
);

-- Customer addresses (address book by phone).
CREATE TABLE dtCtAddr10105 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdAddr VARCHAR(6) NULL,
    ph VARCHAR(30) NULL,
    OthrPh VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    CdIntCt VARCHAR(20) NULL,
    addr VARCHAR(180) NULL,
    addr2 VARCHAR(180) NULL,
    addr3 VARCHAR(180) NULL,
    mpAddr VARCHAR(250) NULL,
    AddrBill VARCHAR(180) NULL,
    zpcd VARCHAR(15) NULL,
    cty VARCHAR(100) NULL,
    st VARCHAR(60) NULL,
    lstdtOrd VARCHAR(8) NULL,
    rxcd VARCHAR(20) NULL,
    zne VARCHAR(40) NULL,
    AddrNo VARCHAR(6) NULL,
    CpnyID INT NULL
);


-- Queue (ACD) groups: name, extension, SIP account and queue login codes.
CREATE TABLE dtAcAGrp55106 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    GrpNm VARCHAR(80) NULL,
    ExtNo VARCHAR(20) NULL,
    SpAccNm VARCHAR(60) NULL,
    lqueuDs VARCHAR(80) NULL,
    lqueuOn VARCHAR(20) NULL,
    lqueuOff VARCHAR(20) NULL,
    CodeID INT NULL,
    CpnyID INT NULL
);

-- Contact lookups: countries, regions, sales regions, customer groups, territories, customer types,
-- categories and priorities (skills).
CREATE TABLE dtCrCtry60202 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    nm VARCHAR(80) NULL
);

CREATE TABLE dtCrRgn060201 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    nm VARCHAR(80) NULL
);

CREATE TABLE dtCrSrgn60205 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    des VARCHAR(80) NULL
);

CREATE TABLE dtCtGrCt10107 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    grpct VARCHAR(80) NULL
);

CREATE TABLE dtCrZne060200 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    dsc VARCHAR(80) NULL
);

CREATE TABLE dtCrTpCt60198 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    des VARCHAR(80) NULL
);

CREATE TABLE dtCrCtgr60199 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(10) NULL,
    des VARCHAR(80) NULL
);

CREATE TABLE dtAcSkll55116 (
    Id INT AUTO_INCREMENT PRIMARY KEY,
    cd VARCHAR(8) NULL,
    Dsc VARCHAR(80) NULL,
    AcdGrpId VARCHAR(20) NULL,
    RtnId VARCHAR(20) NULL
);

-- Item lookups of the order screen: offer items by size, discounts by item, item dimensions, POS price levels,
-- category report links, related items sold together, station price methods and campaign scripts.
CREATE TABLE dtRtCitm75109 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    itmds VARCHAR(80) NULL,
    prc DOUBLE NULL,
    qty DOUBLE NULL,
    free INT NULL,
    sze VARCHAR(20) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtCfDcGr35008 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(30) NULL,
    DscntDs VARCHAR(20) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtItDm75111 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ItmCd VARCHAR(20) NULL,
    DimItmCd VARCHAR(20) NULL,
    DimDs VARCHAR(80) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtPxPr75701 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    Itmcd VARCHAR(20) NULL,
    mdfsc1 VARCHAR(60) NULL,
    mdfsc2 VARCHAR(60) NULL,
    mdfsc3 VARCHAR(60) NULL,
    mdfsc4 VARCHAR(60) NULL,
    mdfsc5 VARCHAR(60) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtPxCt75801 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    rprtno VARCHAR(20) NULL,
    mdfsc1 VARCHAR(60) NULL,
    mdfsc2 VARCHAR(60) NULL,
    mdfsc3 VARCHAR(60) NULL,
    mdfsc4 VARCHAR(60) NULL,
    mdfsc5 VARCHAR(60) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtRtRlAs75212 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    ItmRlCd VARCHAR(20) NULL,
    qty DOUBLE NULL,
    CpnyID INT NULL
);

CREATE TABLE dtCfStPx35062 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    StnNo INT NULL,
    PrcMd INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtcfScrp35102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdScrptng VARCHAR(20) NULL,
    QstnNo INT NULL,
    Qstn VARCHAR(255) NULL,
    AnswRqrd INT NULL,
    NxtNoAnsw INT NULL
);

-- Names that order on a customer's phone, customer birthdays and holidays.
CREATE TABLE dtCtMstr10119 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CdIntCt VARCHAR(60) NULL,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    codeID INT NULL,
    celph VARCHAR(20) NULL,
    ntfSMS BIGINT NULL,
    ExtNo VARCHAR(20) NULL,
    Dpto VARCHAR(30) NULL
);

CREATE TABLE dtCtDobG10111 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    dob VARCHAR(8) NULL,
    mm INT NULL,
    dd INT NULL
);

CREATE TABLE dtCrHlDt60234 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    yy VARCHAR(4) NULL,
    mm VARCHAR(2) NULL,
    dd VARCHAR(2) NULL,
    Prptl BIT(1) NULL,
    dt DATETIME NULL
);

-- Orders: header, the report header of each order (by host), and the header history after the day close.
CREATE TABLE dtSoRtOh20109 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdOrd VARCHAR(20) NULL,
    sttus VARCHAR(60) NULL,
    slsmId VARCHAR(6) NULL,
    dt DATETIME NULL,
    tm DATETIME NULL,
    IdClt DOUBLE NULL,
    Ph VARCHAR(30) NULL,
    IdAddr VARCHAR(6) NULL,
    CrdHlder VARCHAR(140) NULL,
    crdTp VARCHAR(120) NULL,
    Exprtion VARCHAR(120) NULL,
    cvv VARCHAR(20) NULL,
    GSt DOUBLE NULL,
    Gtt DOUBLE NULL,
    Gtx DOUBLE NULL,
    PymtTp INT NULL,
    CrdOrdCfrmNo VARCHAR(30) NULL,
    idCstNm BIGINT NULL,
    idLcton BIGINT NULL,
    idDlzn BIGINT NULL,
    idSoTp BIGINT NULL,
    idtrxTp BIGINT NULL,
    idSttn BIGINT NULL,
    hstnm VARCHAR(80) NULL,
    RdyTm INT NULL,
    DlvryNte VARCHAR(60) NULL,
    OrdrNte VARCHAR(80) NULL,
    IdDc VARCHAR(6) NULL,
    geocode VARCHAR(80) NULL,
    geoStr VARCHAR(80) NULL,
    geoDstnce DOUBLE NULL,
    geoDur VARCHAR(30) NULL,
    TxId VARCHAR(30) NULL,
    txDcTp VARCHAR(5) NULL,
    txCpnyNm VARCHAR(60) NULL,
    nwclt BIT(1) NULL,
    dtftrd DATETIME NULL,
    cllph VARCHAR(30) NULL,
    dtebtch VARCHAR(8) NULL,
    STPN INT NULL,
    pymmthdno INT NULL,
    GttSh DOUBLE NULL,
    GttCst DOUBLE NULL,
    GttBen DOUBLE NULL,
    GttPBen DOUBLE NULL,
    GttBenSlsm DOUBLE NULL,
    nm VARCHAR(80) NULL,
    OrdrId VARCHAR(30) NULL,
    Tkn VARCHAR(30) NULL,
    LyltyID VARCHAR(30) NULL,
    CpnyID INT NULL
);


CREATE TABLE dtShRtrp20108 LIKE dtSoRtOh20109;


CREATE TABLE dtSoRhRh20199 LIKE dtSoRtOh20109;

-- Order lines: the lines, their report copy, and the line history after the day close.
CREATE TABLE dtSoRtOd20108 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdOrd VARCHAR(20) NULL,
    tp VARCHAR(20) NULL,
    dt DATETIME NULL,
    tm DATETIME NULL,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    qty DOUBLE NULL,
    szeId INT NULL,
    Itmcd VARCHAR(20) NULL,
    prc DOUBLE NULL,
    Tt DOUBLE NULL,
    txMto DOUBLE NULL,
    cst DOUBLE NULL,
    Nte VARCHAR(254) NULL,
    OnmtoCod BIT(1) NULL,
    OnmtoCrdt BIT(1) NULL,
    OnmtoeChk BIT(1) NULL,
    mtoChrgeBy DOUBLE NULL,
    mtoChrgeTp INT NULL,
    ItmModId VARCHAR(30) NULL,
    itmid INT NULL,
    prntid INT NULL,
    answid INT NULL,
    answprc BIT(1) NULL,
    frcdansw BIT(1) NULL,
    cbitmid INT NULL,
    tpCpn INT NULL,
    prcappld INT NULL,
    keyopt VARCHAR(60) NULL,
    cbitmtp INT NULL,
    cbGrpid VARCHAR(20) NULL,
    CboGrpObj BIGINT NULL,
    cboMlInf1 VARCHAR(20) NULL,
    cbgrpitm VARCHAR(20) NULL,
    hstnm VARCHAR(80) NULL,
    CpnyID INT NULL
);


CREATE TABLE dtSoRtrp20108 LIKE dtSoRtOd20108;


CREATE TABLE dtSoRhRo20198 LIKE dtSoRtOd20108;

-- Modifiers of the order lines (ITEMNUMBR of order SOPNUMBR) and modifiers of modifiers.
CREATE TABLE dtSoRtMd20116 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SOPNUMBR VARCHAR(20) NULL,
    ITEMNUMBR VARCHAR(20) NULL,
    ITEMID VARCHAR(20) NULL,
    QTY DOUBLE NULL,
    MODCODE INT NULL,
    MODGRPID VARCHAR(20) NULL,
    ITEMMODNAME VARCHAR(60) NULL,
    prc DOUBLE NULL,
    Tt DOUBLE NULL,
    txMto DOUBLE NULL,
    ModModId VARCHAR(160) NULL,
    ItmModId VARCHAR(30) NULL,
    itmid INT NULL,
    prntid INT NULL,
    answid INT NULL,
    answprc BIT(1) NULL,
    frcdansw BIT(1) NULL,
    cbitmid INT NULL,
    cbitmtp INT NULL,
    cbGrpid VARCHAR(20) NULL,
    CboGrpObj BIGINT NULL,
    cboMlInf1 VARCHAR(20) NULL,
    cbgrpitm VARCHAR(20) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtSoRtMd20117 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SOPNUMBR VARCHAR(20) NULL,
    ITEMNUMBR VARCHAR(100) NULL,
    ITEMID VARCHAR(20) NULL,
    QTY DOUBLE NULL,
    MODGRPID VARCHAR(20) NULL,
    ITEMMODNAME VARCHAR(60) NULL,
    ModModId VARCHAR(160) NULL,
    prc DOUBLE NULL,
    CpnyID INT NULL
);

-- Orders received from the POS interface: order info, POS alerts sent to the stores and their answers,
-- and forwarded orders.
CREATE TABLE dtSoRtIf20115 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SOPNUMBR VARCHAR(20) NULL,
    DELIVERYNOTE VARCHAR(255) NULL,
    POSTALCODE VARCHAR(20) NULL,
    ITEMNOTE VARCHAR(255) NULL,
    NOTE VARCHAR(255) NULL,
    READYDATETIME DATETIME NULL,
    CpnyID INT NULL
);

CREATE TABLE dtSoRtPx20215 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    eml VARCHAR(40) NULL,
    sopnmbr VARCHAR(20) NULL,
    sttus VARCHAR(60) NULL,
    dt VARCHAR(8) NULL,
    lctnid VARCHAR(60) NULL,
    lctnnm VARCHAR(60) NULL,
    lctnno INT NULL,
    licensecde VARCHAR(30) NULL,
    pwdcde VARCHAR(30) NULL,
    grp VARCHAR(30) NULL,
    ordy INT NULL,
    okds INT NULL,
    dlvrynte VARCHAR(255) NULL,
    itemnote VARCHAR(255) NULL,
    note VARCHAR(255) NULL,
    readytime VARCHAR(20) NULL,
    CpnyID INT NULL
);

CREATE TABLE dtSoRtPO20225 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    lctnid VARCHAR(60) NULL,
    sopnmbr VARCHAR(20) NULL,
    ordy INT NULL,
    CpnyID INT NULL
);

-- Complaints on orders.
CREATE TABLE dtSoCmplOrd20511 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdOrd VARCHAR(20) NULL,
    rxcd VARCHAR(20) NULL,
    dsc VARCHAR(120) NULL,
    tp VARCHAR(60) NULL,
    dt VARCHAR(20) NULL,
    slsmId VARCHAR(6) NULL
);

-- Called numbers (DNIS) and their routing, and the routing options by key pressed.
CREATE TABLE dtAcDnis55115 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    PH VARCHAR(30) NULL,
    RtnId VARCHAR(60) NULL
);

CREATE TABLE dtAcRatv55102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    IdRtnKyPd VARCHAR(15) NULL,
    rtnOptDs VARCHAR(80) NULL
);

-- Break time left per agent and day, staff pay rates and hours, and the login time records.
CREATE TABLE dtAgTmBk25120 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    slsmid VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    dt VARCHAR(8) NULL,
    tmlft BIGINT NULL
);

CREATE TABLE dtCmStff85125 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hPrc DOUBLE NULL,
    hePrc DOUBLE NULL,
    ntmIni VARCHAR(8) NULL,
    ntmFin VARCHAR(8) NULL
);

CREATE TABLE dtLmLgTm70125 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SlsmId VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    Cab VARCHAR(80) NULL,
    dt DATETIME NULL,
    tm DATETIME NULL,
    tmIni DATETIME NULL,
    tmFin DATETIME NULL,
    tmDur VARCHAR(20) NULL,
    hh VARCHAR(2) NULL,
    mm VARCHAR(2) NULL,
    ss VARCHAR(2) NULL,
    tmeDur VARCHAR(20) NULL,
    ehh VARCHAR(2) NULL,
    emm VARCHAR(2) NULL,
    ess VARCHAR(2) NULL,
    tmtDur VARCHAR(20) NULL,
    thh VARCHAR(2) NULL,
    tmm VARCHAR(2) NULL,
    tss VARCHAR(2) NULL,
    hPrc DOUBLE NULL,
    hePrc DOUBLE NULL,
    hmto DOUBLE NULL,
    hemto DOUBLE NULL,
    ttMto DOUBLE NULL,
    idSttn DOUBLE NULL,
    lgds VARCHAR(30) NULL,
    hstnm VARCHAR(80) NULL,
    CpnyID INT NULL
);

-- Recorded calls, and the skill set (queue) of each call.
CREATE TABLE dtLmCRcd70110 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    slsmid VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    dt DATETIME NULL,
    tm DATETIME NULL,
    tmini DATETIME NULL,
    tmfin DATETIME NULL,
    tmdur VARCHAR(20) NULL,
    Pthflenm VARCHAR(254) NULL,
    InctmIni DATETIME NULL,
    InctmFin DATETIME NULL,
    InctmDur VARCHAR(20) NULL,
    cllid VARCHAR(160) NULL,
    clltp VARCHAR(30) NULL,
    idCstNm DOUBLE NULL,
    idSttn DOUBLE NULL,
    idCmpgn DOUBLE NULL,
    idsttus DOUBLE NULL,
    idUsrAcc DOUBLE NULL,
    idCllTp DOUBLE NULL,
    idIncSttus DOUBLE NULL,
    idDsptn DOUBLE NULL,
    CpnyID INT NULL
);

CREATE TABLE dtLmSkll55118 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CllId VARCHAR(160) NULL,
    dt VARCHAR(8) NULL,
    skst VARCHAR(80) NULL,
    CpnyID INT NULL
);

-- Payment links sent to customers and the payments that came back.
CREATE TABLE dtSoBlup20130 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    Custom_ID VARCHAR(30) NULL,
    IdOrd VARCHAR(20) NULL,
    INVOICE_ID VARCHAR(30) NULL,
    AMOUNT DOUBLE NULL,
    TIP DOUBLE NULL,
    MmbrID INT NULL,
    Eml VARCHAR(120) NULL,
    rdy BIT(1) NOT NULL DEFAULT b'0',
    dt DATETIME NULL,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    PAYMENT_ACCOUNT VARCHAR(30) NULL,
    Result VARCHAR(30) NULL,
    CpnyID INT NULL
);

-- The campaign's backup and predictive-dialer copies of the customer table.
CREATE TABLE dtCtBckp10102 LIKE dtCtMstr10101;

CREATE TABLE dtCtMstP10110 LIKE dtCtMstr10101;

-- Company name for the reports.
CREATE TABLE dtCfCpny35100 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    nm VARCHAR(80) NULL
);

-- Monitoring switch per host (miroZa).
CREATE TABLE dtLmInfo70102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    hstnm VARCHAR(80) NULL,
    MonOn BIT(1) NULL,
    MnProt VARCHAR(20) NULL
);

-- Calls in the queue (one row per call), and their history after the day close.
CREATE TABLE dtLmCRQu70112 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    Nm VARCHAR(80) NULL,
    CllTp VARCHAR(60) NULL,
    Grp VARCHAR(80) NULL,
    sttus VARCHAR(60) NULL,
    Cmpng VARCHAR(80) NULL,
    usrAcc VARCHAR(80) NULL,
    dt DATETIME NULL,
    tm DATETIME NULL,
    InctmIni DATETIME NULL,
    InctmFin DATETIME NULL,
    InctmDur VARCHAR(50) NULL,
    Incsttus VARCHAR(60) NULL,
    cllid VARCHAR(160) NULL,
    ani VARCHAR(30) NULL,
    QueueEnbld INT NULL,
    Intcll INT NULL,
    svcslvlcfg BIGINT NULL,
    svcslvl BIGINT NULL,
    slsmId VARCHAR(6) NULL,
    slsmn VARCHAR(80) NULL,
    hh VARCHAR(2) NULL,
    mm VARCHAR(2) NULL,
    ss VARCHAR(2) NULL,
    ExtTrnsfrd VARCHAR(30) NULL,
    lne VARCHAR(5) NULL,
    cllQ INT NULL,
    CpnyID INT NULL
);

CREATE TABLE dtLmCRQu70114 LIKE dtLmCRQu70112;

-- Routing history of the calls (transfers).
CREATE TABLE dtAcHrtn55130 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(80) NULL,
    Sttus VARCHAR(30) NULL,
    TrsfrTo VARCHAR(40) NULL,
    RotdTo VARCHAR(40) NULL,
    ExtNmTo VARCHAR(80) NULL,
    InctmIni VARCHAR(8) NULL,
    CllSttus VARCHAR(30) NULL,
    dt DATETIME NULL
);

-- Customer suggestions (items a customer asked for).
CREATE TABLE dtCtSgtn10106 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    ph VARCHAR(30) NULL,
    nm VARCHAR(60) NULL,
    nte VARCHAR(254) NULL,
    itmcd VARCHAR(20) NULL,
    sze VARCHAR(20) NULL,
    SlsmId VARCHAR(6) NULL,
    dt VARCHAR(8) NULL
);

-- Last number dialed of each dialer list.
CREATE TABLE dtDlLstD94001 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    lstNo INT NULL,
    dt DATETIME NULL,
    ttLst DOUBLE NULL,
    ttClled DOUBLE NULL,
    ttPdte DOUBLE NULL,
    lstPgnTt INT NULL,
    cab VARCHAR(80) NULL,
    GrpSt VARCHAR(80) NULL,
    sttus VARCHAR(60) NULL,
    SlsmId VARCHAR(6) NULL,
    St VARCHAR(60) NULL,
    Cmpng VARCHAR(80) NULL
);

-- Items out of sale by store.
CREATE TABLE dtItmout20120 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    itmcd VARCHAR(20) NULL,
    stcd VARCHAR(20) NULL,
    nte VARCHAR(180) NULL,
    ntfyd INT NULL
);

-- Skill sets (queues) of the agents.
CREATE TABLE dtAgSkLs25102 (
    id INT AUTO_INCREMENT PRIMARY KEY,
    SlsmId VARCHAR(6) NULL,
    Slsmn VARCHAR(80) NULL,
    skst VARCHAR(20) NULL,
    GrpNm VARCHAR(80) NULL,
    GrpExt VARCHAR(20) NULL,
    CpnyID INT NULL
);
