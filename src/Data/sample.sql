-- Sample database for the data-service stand-in: two teams, a user in no team, call types and
-- log items dated around the current Monday to Sunday week.
CREATE TABLE Teams (TeamId INTEGER PRIMARY KEY, TeamName TEXT);
INSERT INTO Teams VALUES (1, 'Sales'), (2, 'Accounts');

CREATE TABLE Users (UserName TEXT, ShortUser TEXT, TeamId INTEGER);
INSERT INTO Users VALUES ('Anna Smith', 'AS', 1), ('Ben Jones', 'BJ', 1),
    ('Cara Brown', 'CB', 2), ('Sean O''Neil', 'O''N', 2), ('Dan Grey', 'DG', NULL);

CREATE TABLE LogNotes2 (NoteId INTEGER, NoteName TEXT, NoteType INTEGER);
INSERT INTO LogNotes2 VALUES (1, 'Billing', 1), (2, 'Complaint', 1), (3, 'Enquiry', 1), (4, 'Internal', 2);

CREATE TABLE LogItems (ShortUser TEXT, Subject TEXT, LogDate TEXT);
CREATE TEMP VIEW Week AS SELECT date('now', 'localtime', '-6 days', 'weekday 1') AS Monday;
INSERT INTO LogItems SELECT ShortUser, Subject, strftime('%Y-%m-%dT%H:%M:%S', Monday, Offset) FROM Week, (
    SELECT 'AS' AS ShortUser, 'Billing query' AS Subject, '+9 hours' AS Offset
    UNION ALL SELECT 'AS', 'Billing address', '+2 days'
    UNION ALL SELECT 'AS', 'Complaint about delay', '+3 days'
    UNION ALL SELECT 'AS', 'Internal meeting', '+1 days'
    UNION ALL SELECT 'AS', 'Billing late', '-1 seconds'
    UNION ALL SELECT 'BJ', 'Enquiry on prices', '+4 days'
    UNION ALL SELECT 'BJ', 'Enquiry on stock', '+7 days'
    UNION ALL SELECT 'CB', 'Billing error', '+1 days'
    UNION ALL SELECT 'CB', 'Complaint late reply', '+604799 seconds'
    UNION ALL SELECT 'CB', 'Enquiry on hours', '+5 days'
    UNION ALL SELECT 'O''N', 'Complaint about billing', '+2 days'
    UNION ALL SELECT 'O''N', 'Complaint about service', '+6 days'
    UNION ALL SELECT 'DG', 'Billing refund', '+3 days');
