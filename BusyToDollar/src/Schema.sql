CREATE TABLE DollarCompConfig (SoftwareID Long, DbType Long, C1 Text(255), C2 Text(255), C3 Text(255), C4 Text(255), C5 Text(255), C6 Text(255), C7 Text(255), C8 Text(255));
INSERT INTO DollarCompConfig (SoftwareID, DbType, C1, C2, C3, C4, C5, C6, C7, C8) VALUES (1, 1, '', '', '', '', '', '', '', '');
INSERT INTO DollarCompConfig (SoftwareID, DbType, C1, C2, C3, C4, C5, C6, C7, C8) VALUES (2, 1, '', '', '', '', '', '', '', '');
CREATE TABLE DollarTBSummary (FormID Text(20), RecType Long, C1 Text(255), C2 Text(255), C3 Text(255), CStatus Memo);
