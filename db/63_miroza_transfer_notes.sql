-- miroZa: the host and agent of the station at an extension, for the urgent note of a transfer
-- (FindExtensionHostNameAgentID, Modgrl.ExtensionHostAndOrderLookup.vb; the two-argument spGet70101HstNmFromAgntExt serves FindExtensionHostName).

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

DELIMITER //

-- miroZa: FindExtensionHostNameAgentID (Modgrl.ExtensionHostAndOrderLookup.vb)
CREATE PROCEDURE spGet70101HstNmAgntIdFromExt(IN pusrExt VARCHAR(30))
BEGIN
    SELECT hstnm, slsmId FROM dtLmSttn70101 WHERE usrExt = pusrExt ORDER BY id;
END //

DELIMITER ;
