-- Customer jobs of the order screen and of frmContacts: what they need beyond the customer and
-- contact objects of 07_contacts.sql and 09_customers.sql.

SET sql_mode = 'NO_ENGINE_SUBSTITUTION';

-- The captions of frmContacts' custom labels for language "01": Load shows them (DisplayLabelDataTableOdbc) and
-- btnSaveNewLabel_Click changes them (UpdateTableDictionaryOdbc updates the row of the label's field).
INSERT INTO dtDcMstr45101 (IdLngge, fldnm, dsc) VALUES
    ('01', 'UsrdfndFld1', 'User Defined:'), ('01', 'UsrdfndFld2', 'User Defined:'), ('01', 'UsrdfndFld3', 'User Defined:'),
    ('01', 'UsrdfndFld4', 'User Defined:'), ('01', 'UsrdfndFld5', 'User Defined:'), ('01', 'UsrdfndFld6', 'User Defined:'),
    ('01', 'UsrdfndFldMto1', 'User Defined:'), ('01', 'UsrdfndFldMto2', 'User Defined:'), ('01', 'UsrdfndFldMto3', 'User Defined:'),
    ('01', 'UsrdfndFldMto4', 'User Defined:'), ('01', 'UsrdfndFldMto5', 'User Defined:'), ('01', 'UsrdfndFldMto6', 'User Defined:');
