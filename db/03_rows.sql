SET sql_mode = 'NO_ENGINE_SUBSTITUTION';
-- The lookup rows a start needs to show its combos: one company, one store, the order types and a city.
INSERT INTO dtLCfgQu70215 (CpnyID, CpnyNm, mnuGrp, SttnNo) VALUES (1, 'Main Company', '', 1);
INSERT INTO dtIvWhse15111 (rxcd, rxnm, cty, ph, locno, rdyTm, codeID, CpnyID) VALUES ('001', 'Main Store', 'Main City', '', 1, 30, 1, 1);
INSERT INTO dtCfSdlv35150 (CodeId, DlvryNm, DlvryTp, pymathzd, CpnyID) VALUES (1, 'Delivery', 1, 0, 1), (2, 'Pick Up', 2, 0, 1);
INSERT INTO dtCrCty060203 (cd, nm) VALUES ('01', 'Main City');
-- The signs of a dial plan (frmSipSettingslte ProcessDialPlan): <prefix>, (subscriber number), {trunk}, and the
-- dial plan fields each one fills.
INSERT INTO dtSpDSrc92002 (src, leng, result, rdy, FldSrc, FldRes, FldLng) VALUES
    ('<|>', 0, '', 0, 'strpre', 'pre', 'prelng'),
    ('(|)', 0, '', 0, 'strsb', 'sb', 'sblng'),
    ('{|}', 0, '', 0, 'strtrk', 'trk', 'trklng');
