-- Order taking: a second company, a second store with delivery zones, and a small menu of
-- the Main Company (a pizza with a meat group of minimum 1 and maximum 2, a soda, a kitchen comment
-- item, a pasta with a forced question, a POS combo, a half and half pizza, a sub with allowed
-- condiments, an offer, two coupons and a comment), inserted plainly.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- DisplayMenuSizeGrl (frmLanneRo.SoftphoneAndOrderScreenSetup.vb) and DisplayMenuCategories (frmLanneRo.CustomerLookupsAndWebMembers.vb) pick the
-- sizes of a category by its menu group too.
ALTER TABLE dtRtMSze75104 ADD COLUMN IF NOT EXISTS grp VARCHAR(60) NULL;

INSERT INTO dtLCfgQu70215 (CpnyID, CpnyNm, mnuGrp, SttnNo, WlcmMsg) VALUES (2, 'Second Company', 'MAIN', 2, 'Welcome to Second');
INSERT INTO dtIvWhse15111 (rxcd, rxnm, cty, ph, locno, rdyTm, codeID, CpnyID) VALUES ('002', 'North Store', 'Main City', '', 2, 25, 2, 1);
INSERT INTO dtIvDlzn15112 (dzne, rxcd, rdyTm, dzneID, cty, CpnyID) VALUES
    ('Downtown', '001', 20, 'Z1', 'Main City', 1),
    ('Hillside', '002', 35, 'Z2', 'Main City', 1);

INSERT INTO dtRtRmnu75102 (grp, dsc, CpnyID) VALUES ('MAIN', 'Main Menu', 1);
INSERT INTO dtRtOpGr75103 (grp, KeyOpt, dsc, itmcd, IdMnu, ofrs, tppng, pages, CpnyID) VALUES
    ('MAIN', 'PIZZAS', 'Pizzas', '', 1, 0, 0, 0, 1),
    ('MAIN', 'DRINKS', 'Drinks', '', 2, 0, 0, 0, 1),
    ('MAIN', 'OFFERS', 'Offers', '', 3, 1, 0, 0, 1);
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('P100', 'Cheese Pizza', 'Cheese Pizza', 'PIZZAS', 'MAIN', '', 10, 10, 1, 1, 1),
    ('D200', 'Soda', 'Soda', 'DRINKS', 'MAIN', '', 2.5, 0, 0, 1, 1),
    ('T10', 'Pepperoni', 'Pepperoni', 'MEATS', 'MAIN', '', 1.5, 10, 1, 1, 1),
    ('T20', 'Ham', 'Ham', 'MEATS', 'MAIN', '', 1.25, 10, 1, 1, 1),
    ('T30', 'Bacon', 'Bacon', 'MEATS', 'MAIN', '', 1, 10, 1, 1, 1),
    ('K1', 'Kitchen comment', 'Kitchen comment', 'COMMENTS', 'MAIN', '', 0, 0, 0, 1, 1);

-- The pizza's meat group: at least one and at most two.
INSERT INTO dtRtModL75106 (MdId, mdshnm, mdlngnm, grp, IdMnu, mdvsbld, MdReq, MdAllwd, MdReqAllwd, minimum, maximum, free, pages, CpnyID) VALUES
    ('M1', 'Meats', 'Pizza meats', 'MAIN', 0, 1, 0, 0, 0, 1, 2, 0, 0, 1);
INSERT INTO dtRtItMd75107 (itmcd, MdId, mdshnm, minimum, maximum, free, CpnyID) VALUES ('P100', 'M1', 'Meats', 1, 2, 0, 1);
INSERT INTO dtRtModf75105 (MdId, mdshnm, ItmCd, ItmShNm, ItmLngNm, CpnyID) VALUES
    ('M1', 'Meats', 'T10', 'Pepperoni', 'Pepperoni', 1),
    ('M1', 'Meats', 'T20', 'Ham', 'Ham', 1),
    ('M1', 'Meats', 'T30', 'Bacon', 'Bacon', 1);

-- The family offer: two pizzas and a soda for 20.
INSERT INTO dtRtMSze75104 (KeyOpt, sze, SlsOpt, grp, CpnyID) VALUES ('OFFERS', 'FAMILY', '2', 'MAIN', 1);
INSERT INTO dtRtCitm75109 (itmcd, itmds, prc, qty, free, sze, CpnyID) VALUES
    ('P100', 'Cheese Pizza (family)', 8.75, 2, 0, 'FAMILY', 1),
    ('D200', 'Soda (family)', 2.5, 1, 0, 'FAMILY', 1);

-- Coupons: 3.00 off, and 10 (percent when asked).
INSERT INTO dtCfpxGr35006 (itmcd, ItmDs, tp, amnt, TxDsbl, CpnyID) VALUES
    ('CP3', 'Coupon 3 off', 1, 3, 0, 1),
    ('CP10', 'Ten percent', 2, 10, 0, 1);

-- A pasta that asks for its sauce (forced question Q1, one choice of two).
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('P300', 'Pasta', 'Pasta', 'PIZZAS', 'MAIN', '', 9, 0, 0, 1, 1),
    ('S1', 'Tomato sauce', 'Tomato sauce', 'SAUCES', 'MAIN', '', 0, 0, 0, 1, 1),
    ('S2', 'Cream sauce', 'Cream sauce', 'SAUCES', 'MAIN', '', 0.5, 0, 0, 1, 1);
INSERT INTO dtRtQstn75209 (QstnId, QstnNm, QstnDs, NmbrChc, FrChc, DfltChc, CpnyID) VALUES ('Q1', 'Sauce', 'Which sauce?', 1, 0, '', 1);
INSERT INTO dtRtItCh75207 (itmcd, ItmDs, QstnId, PrcMd, CpnyID) VALUES ('P300', 'Pasta', 'Q1', 1, 1);
INSERT INTO dtRtFcCh75208 (itmcd, QstnId, PrcMd, FxPrc, CpnyID) VALUES ('S1', 'Q1', 1, 0, 1), ('S2', 'Q1', 1, 0.5, 1);

-- A pizza and drink combo (POS combo C500): its drink is chosen from the soda.
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('C500', 'Pizza and drink', 'Pizza and drink', 'PIZZAS', 'MAIN', '', 12, 0, 0, 1, 1);
INSERT INTO dtRtPxCb75804 (PrdCboID, PrdLnkNo, ItmCd, OptIdx, seq, PrcMd, FxPrc, CpnyID) VALUES ('500', 'C500', 'D200', 1, 1, 11, 0, 1);
INSERT INTO dtRtPxCb75805 (PrdCboID, PrdLnkNo, ItmCd, cbogrp, OptIdx, seq, PrcMd, FxPrc, CpnyID) VALUES ('500', 'C500', 'D200', '', -1, 1, 11, 0, 1);

-- A half and half pizza (Pixel feature code 202): its two halves are chosen from the pages (modifier
-- groups) in shft1 and shft2. The ham half asks whether to add cheese (forced question Q2).
ALTER TABLE dtRtLitm75101 ADD COLUMN IF NOT EXISTS shft1 VARCHAR(20) NULL;
ALTER TABLE dtRtLitm75101 ADD COLUMN IF NOT EXISTS shft2 VARCHAR(20) NULL;
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld, ftrdCde, shft1, shft2) VALUES
    ('H100', 'Pizza half and half', 'Pizza half and half', 'PIZZAS', 'MAIN', '', 11, 0, 0, 1, 1, '202', 'HL', 'HR');
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('HPE', 'Pepperoni half', 'Pepperoni half', 'HALVES', 'MAIN', '', 0.75, 0, 0, 1, 1),
    ('HHA', 'Ham half', 'Ham half', 'HALVES', 'MAIN', '', 0.5, 0, 0, 1, 1),
    ('XC', 'Extra cheese', 'Extra cheese', 'HALVES', 'MAIN', '', 0.25, 0, 0, 1, 1);
INSERT INTO dtRtModf75105 (MdId, mdshnm, ItmCd, ItmShNm, ItmLngNm, CpnyID) VALUES
    ('HL', 'Left half', 'HPE', 'Pepperoni half', 'Pepperoni half', 1),
    ('HL', 'Left half', 'HHA', 'Ham half', 'Ham half', 1),
    ('HR', 'Right half', 'HPE', 'Pepperoni half', 'Pepperoni half', 1),
    ('HR', 'Right half', 'HHA', 'Ham half', 'Ham half', 1);
INSERT INTO dtRtQstn75209 (QstnId, QstnNm, QstnDs, NmbrChc, FrChc, DfltChc, CpnyID) VALUES ('Q2', 'Cheese', 'Add cheese?', 1, 0, '', 1);
INSERT INTO dtRtItCh75207 (itmcd, ItmDs, QstnId, PrcMd, CpnyID) VALUES ('HHA', 'Ham half', 'Q2', 1, 1);
INSERT INTO dtRtFcCh75208 (itmcd, QstnId, PrcMd, FxPrc, CpnyID) VALUES ('XC', 'Q2', 1, 0.25, 1);

-- A Micros sub sandwich whose allowed condiments (set 5) are the group A1: its name, SAUCES MENU, is
-- the menu of the choices offered (tool bars 4 and 5); the choice BBQ sauce brings the sauces.
ALTER TABLE dtRtLitm75101 ADD COLUMN IF NOT EXISTS MdReq INT NULL;
ALTER TABLE dtRtLitm75101 ADD COLUMN IF NOT EXISTS MdAllwd INT NULL;
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld, MdAllwd) VALUES
    ('U800', 'Sub sandwich', 'Sub sandwich', 'PIZZAS', 'MAIN', '', 7, 0, 0, 1, 1, 5);
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('S900', 'BBQ sauce', 'BBQ sauce', 'SAUCES', 'SAUCES MENU', '', 0.3, 0, 0, 1, 1),
    ('S910', 'Hot sauce', 'Hot sauce', 'SAUCES', 'SAUCES MENU', '', 0.2, 0, 0, 1, 1);
INSERT INTO dtRtMdMi75110 (MdId, mdshnm, mdlngnm, MdReqAllwd, CpnyID) VALUES ('A1', 'Sauces', 'SAUCES MENU', 5, 1);
INSERT INTO dtRtModL75106 (MdId, mdshnm, mdlngnm, grp, IdMnu, mdvsbld, minimum, maximum, free, pages, CpnyID) VALUES
    ('A1', 'Sauces', 'SAUCES MENU', 'MAIN', 0, 1, 0, 0, 0, 0, 1);
INSERT INTO dtRtModf75105 (MdId, mdshnm, ItmCd, ItmShNm, ItmLngNm, CpnyID) VALUES
    ('A1', 'Sauces', 'S900', 'BBQ sauce', 'BBQ sauce', 1),
    ('A1', 'Sauces', 'S910', 'Hot sauce', 'Hot sauce', 1);
INSERT INTO dtRtOpGr75103 (grp, KeyOpt, dsc, itmcd, IdMnu, ofrs, tppng, pages, CpnyID) VALUES
    ('SAUCES MENU', 'SAUCES', 'Sauces', 'S900', 7, 0, 0, 0, 1);

-- A comment item for the custom comment buttons (their code and name come from the payment comment
-- settings).
INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES
    ('N1', 'Call on arrival', 'Call on arrival', 'COMMENTS', 'MAIN', '', 0, 0, 0, 1, 1);

-- EditOrderPizza (frmLanneRo.EditOrderPizza.vb) reads the sub-modifiers of an order with the columns
-- of its modifiers.
ALTER TABLE dtSoRtMd20117 ADD COLUMN IF NOT EXISTS MODCODE INT NULL, ADD COLUMN IF NOT EXISTS Tt DOUBLE NULL,
    ADD COLUMN IF NOT EXISTS txMto DOUBLE NULL, ADD COLUMN IF NOT EXISTS ItmModId VARCHAR(30) NULL,
    ADD COLUMN IF NOT EXISTS itmid INT NULL, ADD COLUMN IF NOT EXISTS prntid INT NULL, ADD COLUMN IF NOT EXISTS answid INT NULL,
    ADD COLUMN IF NOT EXISTS answprc BIT(1) NULL, ADD COLUMN IF NOT EXISTS rcdansw BIT(1) NULL, ADD COLUMN IF NOT EXISTS cbitmid INT NULL,
    ADD COLUMN IF NOT EXISTS cbitmtp INT NULL, ADD COLUMN IF NOT EXISTS cbGrpid VARCHAR(20) NULL, ADD COLUMN IF NOT EXISTS CboGrpObj BIGINT NULL,
    ADD COLUMN IF NOT EXISTS cboMlInf1 VARCHAR(20) NULL, ADD COLUMN IF NOT EXISTS cbgrpitm VARCHAR(20) NULL;
