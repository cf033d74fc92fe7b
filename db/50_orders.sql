-- Orders: what the order header read by ShowLastOrderPizza (frmLanneRo.ShowLastOrderPizza.vb) needs beyond the
-- columns of 02_tables.sql (the ready date and time and the driver dispatch of the order, in the current
-- headers and in the history headers), the complaint reasons of the last order panel, the addresses of the
-- web navigator (vwslsm -1: shown to the agents, on this machine), the credit card types of the payment frame
-- and the BluePay answers over MySQL.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

ALTER TABLE dtSoRtOh20109 ADD COLUMN IF NOT EXISTS dtRdyTm DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrID BIGINT NULL,
    ADD COLUMN IF NOT EXISTS drvrDtIni DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrDtEnd DATETIME NULL;
ALTER TABLE dtSoRhRh20199 ADD COLUMN IF NOT EXISTS dtRdyTm DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrID BIGINT NULL,
    ADD COLUMN IF NOT EXISTS drvrDtIni DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrDtEnd DATETIME NULL;

INSERT INTO dtSoCmpl20510 (dsc) VALUES ('Late delivery'), ('Wrong order'), ('Cold food');
INSERT INTO dtAgUrls25108 (Url, vwslsm) VALUES ('http://127.0.0.1/', -1);
INSERT INTO dtCfCrTp35060 (CodeId, ds) VALUES (1, 'Visa'), (2, 'MasterCard');

-- The BluePay answers, read over MySQL by GetMySQLBluePayResponse (frmLanneRo.BluePayPaymentLink.vb) from myasdb.c2kbluepay;
-- the MySQL connection (StartConEvviTixMysql) opens on the database c2kbluepay.
DROP DATABASE IF EXISTS c2kbluepay;
CREATE DATABASE c2kbluepay;
DROP DATABASE IF EXISTS myasdb;
CREATE DATABASE myasdb;
CREATE TABLE myasdb.c2kbluepay (
    id INT AUTO_INCREMENT PRIMARY KEY,
    CUSTOM_ID VARCHAR(30) NULL,
    CUSTOM_ID2 VARCHAR(30) NULL,
    INVOICE_ID VARCHAR(30) NULL,
    PAYMENT_ACCOUNT VARCHAR(30) NULL,
    Result VARCHAR(30) NULL
);
GRANT ALL ON c2kbluepay.* TO 'evvitix'@'127.0.0.1';
GRANT ALL ON myasdb.* TO 'evvitix'@'127.0.0.1';
