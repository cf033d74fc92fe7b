-- Orders (L26-L32): what the order header read by ShowLastOrderPizza (frmLanneRo.62.vb) needs beyond the
-- columns of 02_tables.sql: the ready date and time and the driver dispatch of the order, in the current
-- headers and in the history headers.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

ALTER TABLE dtSoRtOh20109 ADD COLUMN IF NOT EXISTS dtRdyTm DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrID BIGINT NULL,
    ADD COLUMN IF NOT EXISTS drvrDtIni DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrDtEnd DATETIME NULL;
ALTER TABLE dtSoRhRh20199 ADD COLUMN IF NOT EXISTS dtRdyTm DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrID BIGINT NULL,
    ADD COLUMN IF NOT EXISTS drvrDtIni DATETIME NULL, ADD COLUMN IF NOT EXISTS drvrDtEnd DATETIME NULL;
