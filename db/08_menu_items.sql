-- Menu, items and modifiers of the order screen: modifier groups, min/max and combo definitions,
-- forced questions, POS combos, offers, discounts, scripts and related items.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- lannero: sClearidmenumodifiers (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE SpClearMenuId75106()
BEGIN
    -- The modifier groups lose the menu button they were shown on.
    UPDATE dtRtModL75106 SET IdMnu = 0;
END //

-- lannero: DisplayCatReportModifiersPixel (frmLanneRo.PixelCategoryReportModifiers.vb), DisplayCatReportNoModifiersPixel (frmLanneRo.PixelCategoryReportNoModifiers.vb), DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb), DisplayMenuModifierAllowedItemMics (frmLanneRo.AllowedModifierButtons.vb), DisplayMenuModifiersItems (frmLanneRo.DisplayMenuModifiersItems.vb), DisplayMenuModifiersItemsMics (frmLanneRo.MicrosModifierItems.vb), DisplayMenuModifiersItemsMicsSF (frmLanneRo.MicrosSfModifierItems.vb), DisplayMenuModifiersItemsPixel (frmLanneRo.PixelModifierItems.vb)
CREATE PROCEDURE SpUpdatedMenuId75106b(IN ppid INT, IN ppmdId VARCHAR(20), IN ppIdmnu INT)
BEGIN
    UPDATE dtRtModL75106 SET IdMnu = ppIdmnu WHERE id = ppid AND MdId = ppmdId;
END //

-- lannero: DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb), DisplayMenuModifiersItems (frmLanneRo.DisplayMenuModifiersItems.vb), DisplayMenuModifiersItemsMics (frmLanneRo.MicrosModifierItems.vb), DisplayMenuModifiersItemsMicsSF (frmLanneRo.MicrosSfModifierItems.vb), DisplayMenuModifiersItemsPixel (frmLanneRo.PixelModifierItems.vb)
CREATE PROCEDURE SpUpdatedMenuId75106bCpny(IN ppid INT, IN ppmdId VARCHAR(20), IN ppIdmnu INT, IN pcpnyID INT)
BEGIN
    UPDATE dtRtModL75106 SET IdMnu = ppIdmnu WHERE id = ppid AND MdId = ppmdId AND CpnyID = pcpnyID;
END //

-- lannero: DisplayCatReportModifiersPixel (frmLanneRo.PixelCategoryReportModifiers.vb), DisplayCatReportNoModifiersPixel (frmLanneRo.PixelCategoryReportNoModifiers.vb), DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcExt2(IN pmdid VARCHAR(20))
BEGIN
    SELECT * FROM dtRtModL75106 WHERE MdId = pmdid ORDER BY MdId, id;
END //

-- lannero: DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcExt2Cpny(IN pmdid VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtModL75106 WHERE MdId = pmdid AND CpnyID = pcpnyID ORDER BY MdId, id;
END //

-- lannero: FindModifierUseMinMaxSold (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtRtModL75106srcID(IN pid INT)
BEGIN
    SELECT * FROM dtRtModL75106 WHERE id = pid;
END //

-- lannero: DisplayMenuModifierAllowedItemMics (frmLanneRo.AllowedModifierButtons.vb), DisplayMenuModifiersItemsMics (frmLanneRo.MicrosModifierItems.vb), DisplayMenuModifiersItemsMicsSF (frmLanneRo.MicrosSfModifierItems.vb)
CREATE PROCEDURE spGetSQLSpdtRtMdMi75110srcExt2(IN pMdreqAllwd INT)
BEGIN
    SELECT * FROM dtRtMdMi75110 WHERE MdReqAllwd = pMdreqAllwd ORDER BY id;
END //

-- lannero: DisplayMenuModifierAllowedItemMics (frmLanneRo.AllowedModifierButtons.vb), DisplayMenuModifiersItemsMics (frmLanneRo.MicrosModifierItems.vb), DisplayMenuModifiersItemsMicsSF (frmLanneRo.MicrosSfModifierItems.vb)
CREATE PROCEDURE spGetSQLSpdtRtMdMi75110srcExt2Cpny(IN pMdreqAllwd INT, IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtMdMi75110 WHERE MdReqAllwd = pMdreqAllwd AND CpnyID = pcpnyID ORDER BY id;
END //

-- lannero: DisplayMenuModifiersItems (frmLanneRo.DisplayMenuModifiersItems.vb), DisplayMenuModifiersItemsPixel (frmLanneRo.PixelModifierItems.vb), ValidateItemModifierHasRequirement (frmLanneRo.ItemModifierRequirementCheck.vb)
CREATE PROCEDURE spGetSQLSpdtRtItMd75107srcExt(IN pItmCd VARCHAR(20))
BEGIN
    SELECT * FROM dtRtItMd75107 WHERE itmcd = pItmCd ORDER BY itmcd, id;
END //

-- lannero: DisplayMenuModifiersItems (frmLanneRo.DisplayMenuModifiersItems.vb)
CREATE PROCEDURE spGetSQLSpdtRtItMd75107srcExtCpny(IN pItmCd VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtItMd75107 WHERE itmcd = pItmCd AND CpnyID = pcpnyID ORDER BY itmcd, id;
END //

-- lannero: DisplayMenuModifiersItemsPixel (frmLanneRo.PixelModifierItems.vb)
CREATE PROCEDURE spGetSQLSpdtRtItMd75107srcExtV2Cpny(IN pItmCd VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtItMd75107 WHERE itmcd = pItmCd AND CpnyID = pcpnyID ORDER BY itmcd, id;
END //

-- lannero: DisplayCatReportModifiersPixel (frmLanneRo.PixelCategoryReportModifiers.vb)
CREATE PROCEDURE spGetItmCatdtRtPxPr75701(IN pItmcd VARCHAR(20))
BEGIN
    SELECT * FROM dtRtPxPr75701 WHERE Itmcd = pItmcd ORDER BY id;
END //

-- lannero: DisplayCatReportNoModifiersPixel (frmLanneRo.PixelCategoryReportNoModifiers.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCt75801v2(IN prprtno VARCHAR(20))
BEGIN
    SELECT * FROM dtRtPxCt75801 WHERE rprtno = prprtno ORDER BY id;
END //

-- lannero: DisplayCatReportNoModifiersPixel (frmLanneRo.PixelCategoryReportNoModifiers.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCt75801v2Cpny(IN prprtno VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtPxCt75801 WHERE rprtno = prprtno AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), ValidateItemIsCombo (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtMiCb95101srcExt(IN pitmcd VARCHAR(20))
BEGIN
    SELECT * FROM dtRtMiCb95101 WHERE itmcd = pitmcd ORDER BY cboseq, id;
END //

-- lannero: DisplayMenuModComboItemsMics (frmLanneRo.ComboModifierButtons.vb), ValidateItemIsCombo (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtMiCb95101srcExtCpny(IN pitmcd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtMiCb95101 WHERE itmcd = pitmcd AND CpnyID = pCpnyID ORDER BY cboseq, id;
END //

-- lannero: DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetCntSQLSpdtRtCbsd95104srcExt(IN pcbosq VARCHAR(20))
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtCbsd95104 WHERE cbosq = pcbosq;
END //

-- lannero: DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetCntSQLSpdtRtCbsd95104srcExtCpny(IN pcbosq VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtCbsd95104 WHERE cbosq = pcbosq AND CpnyID = pCpnyID;
END //

-- lannero: DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbsd95104srcExt(IN pcbosq VARCHAR(20))
BEGIN
    SELECT * FROM dtRtCbsd95104 WHERE cbosq = pcbosq ORDER BY sdeqty;
END //

-- lannero: DisplayMenuModComboItemsMicsSide (frmLanneRo.ComboSideGroupButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbsd95104srcExtCpny(IN pcbosq VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtCbsd95104 WHERE cbosq = pcbosq AND CpnyID = pCpnyID ORDER BY sdeqty;
END //

-- lannero: FindItemDiscount (frmLanneRo.ItemModifierRequirementCheck.vb)
CREATE PROCEDURE spGetSQLSpdtCfDcGr35008srcItmCD(IN pitmcd VARCHAR(30), IN pDscntDs VARCHAR(20))
BEGIN
    SELECT * FROM dtCfDcGr35008 WHERE itmcd = pitmcd AND DscntDs = pDscntDs;
END //

-- lannero: AddNewItemOffer (frmLanneRo.OrderCartAndProductButtons.vb), ShowOfferDetails (frmLanneRo.ComboToolbarHistory.vb)
CREATE PROCEDURE spGetSQLSpdtRtCitm75109srcSze(IN psze VARCHAR(20))
BEGIN
    SELECT * FROM dtRtCitm75109 WHERE sze = psze ORDER BY id;
END //

-- lannero: FindItemHasPixelCombo (frmLanneRo.PixelComboLookup.vb)
CREATE PROCEDURE SpGetSopPixelPosPrdCbodtRtPxCb75804SrcCount(IN pPrdLnkNo VARCHAR(20))
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtPxCb75804 WHERE PrdLnkNo = pPrdLnkNo;
END //

-- lannero: FindItemHasPixelCombo (frmLanneRo.PixelComboLookup.vb)
CREATE PROCEDURE SpGetSopPixelPosPrdCbodtRtPxCb75804SrcCountCpny(IN pPrdLnkNo VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtPxCb75804 WHERE PrdLnkNo = pPrdLnkNo AND CpnyID = pCpnyID;
END //

-- lannero: DisplayProductPixelCombo (frmLanneRo.DisplayProductPixelCombo.vb), FindItemHasPixelCombo (frmLanneRo.PixelComboLookup.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb75805Src2(IN pPrdLnkNo VARCHAR(20))
BEGIN
    SELECT * FROM dtRtPxCb75805 WHERE PrdLnkNo = pPrdLnkNo ORDER BY OptIdx, seq, id;
END //

-- lannero: DisplayProductPixelCombo (frmLanneRo.DisplayProductPixelCombo.vb), FindItemHasPixelCombo (frmLanneRo.PixelComboLookup.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb75805Src2Cpny(IN pPrdLnkNo VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtPxCb75805 WHERE PrdLnkNo = pPrdLnkNo AND CpnyID = pcpnyID ORDER BY OptIdx, seq, id;
END //

-- lannero: FindPixelComboItemRow (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb75805SrcCbo(IN pItmCd VARCHAR(80), IN pPrdCboID VARCHAR(80))
BEGIN
    SELECT * FROM dtRtPxCb75805 WHERE ItmCd = pItmCd AND PrdCboID = pPrdCboID;
END //

-- lannero: FindPixelComboItemRow (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetItmCatdtRtPxCb75805SrcCboCpny(IN pItmCd VARCHAR(80), IN pPrdCboID VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtPxCb75805 WHERE ItmCd = pItmCd AND PrdCboID = pPrdCboID AND CpnyID = pCpnyID;
END //

-- lannero: FindItemHasForceQuestion (frmLanneRo.FindItemForceQuestions.vb), FindItemHasForceQuestionNewPOS (frmLanneRo.FindItemHasForceQuestionNewPOS.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtItCh75207(IN pitmcd VARCHAR(20))
BEGIN
    SELECT * FROM dtRtItCh75207 WHERE itmcd = pitmcd ORDER BY QstnId DESC;
END //

-- lannero: FindItemHasForceQuestion (frmLanneRo.FindItemForceQuestions.vb), FindItemHasForceQuestionNewPOS (frmLanneRo.FindItemHasForceQuestionNewPOS.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtItCh75207Cpny(IN pitmcd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtItCh75207 WHERE itmcd = pitmcd AND CpnyID = pCpnyID ORDER BY QstnId DESC;
END //

-- lannero: FindItemHasForceQuestion (frmLanneRo.FindItemForceQuestions.vb), FindItemHasForceQuestionNewPOS (frmLanneRo.FindItemHasForceQuestionNewPOS.vb), ValidateIfItemHasForceQuestion (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtItCh75207Count(IN pitmcd VARCHAR(20))
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtItCh75207 WHERE itmcd = pitmcd;
END //

-- lannero: FindItemHasForceQuestion (frmLanneRo.FindItemForceQuestions.vb), FindItemHasForceQuestionNewPOS (frmLanneRo.FindItemHasForceQuestionNewPOS.vb), ValidateIfItemHasForceQuestion (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtItCh75207CountCpny(IN pitmcd VARCHAR(20), IN pCpnyID INT)
BEGIN
    SELECT COUNT(*) AS cnt FROM dtRtItCh75207 WHERE itmcd = pitmcd AND CpnyID = pCpnyID;
END //

-- lannero: FindForceQuestionAnswerRow (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtFcCh75208Src(IN pitmcd VARCHAR(80), IN pQstnId VARCHAR(80))
BEGIN
    SELECT * FROM dtRtFcCh75208 WHERE itmcd = pitmcd AND QstnId = pQstnId;
END //

-- lannero: FindForceQuestionAnswerRow (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtFcCh75208SrcCpny(IN pitmcd VARCHAR(80), IN pQstnId VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtFcCh75208 WHERE itmcd = pitmcd AND QstnId = pQstnId AND CpnyID = pCpnyID;
END //

-- lannero: FindQuestionDefName (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtQstn75209Src(IN pQstnId VARCHAR(80))
BEGIN
    SELECT * FROM dtRtQstn75209 WHERE QstnId = pQstnId;
END //

-- lannero: FindQuestionDefName (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLItmFChdtRtQstn75209SrcCpny(IN pQstnId VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtQstn75209 WHERE QstnId = pQstnId AND CpnyID = pCpnyID;
END //

-- lannero: DisplayProductMenuOptionsComboMics (frmLanneRo.DisplayProductMenuOptionsComboMics.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbMn95103srcExt(IN pcbogrp VARCHAR(20))
BEGIN
    SELECT * FROM dtRtCbMn95103 WHERE cbogrp = pcbogrp ORDER BY cbogrp, Itmcd;
END //

-- lannero: DisplayProductGroupModifiersCombo (frmLanneRo.DisplayProductGroupModifiersCombo.vb), ValidateItemModRequirementCombo (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbMn95103srcExt2(IN pcbogrp VARCHAR(20))
BEGIN
    SELECT * FROM dtRtCbMn95103 WHERE cbogrp = pcbogrp ORDER BY cbogrp, Itmcd;
END //

-- lannero: DisplayProductGroupModifiersCombo (frmLanneRo.DisplayProductGroupModifiersCombo.vb), ValidateItemModRequirementCombo (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbMn95103srcExt2Cpny(IN pcbogrp VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtCbMn95103 WHERE cbogrp = pcbogrp AND CpnyID = pcpnyID ORDER BY cbogrp, Itmcd;
END //

-- lannero: FindCmboGroupNameInfo (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtCbdf95102srcExt(IN pcbogrp VARCHAR(80))
BEGIN
    SELECT * FROM dtRtCbdf95102 WHERE cbogrp = pcbogrp;
END //

-- lannero: DisplayProdDimItemsNewPOS (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtItDm75111srcExt(IN pItmCd VARCHAR(80))
BEGIN
    SELECT * FROM dtRtItDm75111 WHERE ItmCd = pItmCd ORDER BY id;
END //

-- lannero: DisplayProdDimItemsNewPOS (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtRtItDm75111srcExtCpny(IN pItmCd VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtItDm75111 WHERE ItmCd = pItmCd AND CpnyID = pCpnyID ORDER BY id;
END //

-- lannero: ShowScript (frmLanneRo.OrderCartAndProductButtons.vb)
CREATE PROCEDURE spGetSQLSpdtcfScrp35102src(IN pIdScrptng VARCHAR(80), IN pQstnNo INT)
BEGIN
    SELECT * FROM dtcfScrp35102 WHERE IdScrptng = pIdScrptng AND QstnNo = pQstnNo;
END //

-- lannero: FindItemCommentInfo (frmLanneRo.SoftphoneAndOrderScreenSetup.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101srcItmDs(IN pitmds VARCHAR(80))
BEGIN
    SELECT itmcd, ItmDs FROM dtRtLitm75101 WHERE ItmDs = pitmds;
END //

-- lannero: FindItemsCodeId (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: FindItemsCodeId (Modgrl.ItemCodeAndBranchLookup.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101srcInf4rf(IN prfcde VARCHAR(20))
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE rfcde = prfcde ORDER BY itmcd;
END //

-- lannero: FindItemCatReportModifierPixel (frmLanneRo.CustomerLookupsAndWebMembers.vb), FindItemsOrderInfo (frmLanneRo.CustomerLookupsAndWebMembers.vb); miroZa: FindItemsOrderInfo (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE spGetSQLdtRtlitm75101srcInfID(IN pitmcd VARCHAR(20))
BEGIN
    SELECT * FROM dtRtLitm75101 WHERE itmcd = pitmcd ORDER BY itmcd;
END //

-- lannero: FindCouponDiscountName (frmLanneRo.CustomerLookupsAndWebMembers.vb)
CREATE PROCEDURE spGetSQLSpdtCfpxGr35006srcItmCd(IN pitmcd VARCHAR(80))
BEGIN
    SELECT * FROM dtCfpxGr35006 WHERE itmcd = pitmcd;
END //

-- lannero: FindItemPriceMethodByStationNo (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLPrcMddtCfStPx35062Src(IN pStnNo INT)
BEGIN
    SELECT * FROM dtCfStPx35062 WHERE StnNo = pStnNo;
END //

-- lannero: FindItemPriceMethodByStationNo (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLPrcMddtCfStPx35062SrcCpny(IN pStnNo INT, IN pCpnyID INT)
BEGIN
    SELECT * FROM dtCfStPx35062 WHERE StnNo = pStnNo AND CpnyID = pCpnyID;
END //

-- lannero: ValidateItemModRequirement (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLSpdtRtModf75105srcItm(IN pMdId VARCHAR(80), IN pItmCd VARCHAR(80))
BEGIN
    SELECT * FROM dtRtModf75105 WHERE MdId = pMdId AND ItmCd = pItmCd;
END //

-- lannero: CheckIfReqModifierHasItems (Modgrl.LogFilesAndLookups.vb), DisplayProductGroupModifiers (frmLanneRo.DisplayProductGroupModifiers.vb), DisplayProductGroupModifiersMics (frmLanneRo.DisplayProductGroupModifiersMics.vb), DisplayProductPixelFeatureCode (frmLanneRo.DisplayProductPixelFeatureCode.vb)
CREATE PROCEDURE spGetSQLSpdtRtModf75105srcExt2(IN pMdId VARCHAR(80))
BEGIN
    SELECT * FROM dtRtModf75105 WHERE MdId = pMdId ORDER BY id;
END //

-- lannero: DisplayProductGroupModifiers (frmLanneRo.DisplayProductGroupModifiers.vb), DisplayProductGroupModifiersMics (frmLanneRo.DisplayProductGroupModifiersMics.vb), DisplayProductPixelFeatureCode (frmLanneRo.DisplayProductPixelFeatureCode.vb)
CREATE PROCEDURE spGetSQLSpdtRtModf75105srcExt2Cpny(IN pMdId VARCHAR(20), IN pcpnyID INT)
BEGIN
    SELECT * FROM dtRtModf75105 WHERE MdId = pMdId AND CpnyID = pcpnyID ORDER BY id;
END //

-- lannero: fFindModifierGroupCodeID (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLSpdtRtModf75105srcGrpCd(IN pItmCd VARCHAR(80), IN pmdshnm VARCHAR(80))
BEGIN
    SELECT f.MdId FROM dtRtModf75105 f INNER JOIN dtRtModL75106 l ON f.MdId = l.MdId WHERE f.ItmCd = pItmCd AND l.mdshnm = pmdshnm;
END //

-- lannero: fnAddItemsRelatedAutoSales (frmLanneRo.OrderCartAndProductButtons.vb), fnValidateIfExistItemsRelatedAutoSales (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLdtRtRlAs75212Src(IN pitmcd VARCHAR(80))
BEGIN
    SELECT * FROM dtRtRlAs75212 WHERE itmcd = pitmcd ORDER BY id;
END //

-- lannero: fnAddItemsRelatedAutoSales (frmLanneRo.OrderCartAndProductButtons.vb), fnValidateIfExistItemsRelatedAutoSales (Modgrl.LogFilesAndLookups.vb)
CREATE PROCEDURE spGetSQLdtRtRlAs75212SrcCpny(IN pitmcd VARCHAR(80), IN pCpnyID INT)
BEGIN
    SELECT * FROM dtRtRlAs75212 WHERE itmcd = pitmcd AND CpnyID = pCpnyID ORDER BY id;
END //

DELIMITER ;
