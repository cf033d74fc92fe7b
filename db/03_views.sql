SET sql_mode = 'NO_ENGINE_SUBSTITUTION';
-- Views the screens query by name.

-- Address book of frmContacts (StartQueryContact): the addresses of a phone with the customer's name.
CREATE VIEW vwDtCtAddr10105IvWhse15111 AS
SELECT a.IdAddr AS fIdAddr, a.addr AS fAddr, a.addr2 AS fAddr2, a.cty AS fCty, a.st AS fSt, a.zpcd AS fZpCd,
       a.lstdtOrd AS fLstdtOrd, a.ph AS fPh, c.nm AS fNm, a.rxcd AS fRxCd, w.rxnm AS fRxNm
FROM dtCtAddr10105 a
LEFT JOIN dtCtMstr10101 c ON c.ph = a.ph
LEFT JOIN dtIvWhse15111 w ON w.rxcd = a.rxcd;
