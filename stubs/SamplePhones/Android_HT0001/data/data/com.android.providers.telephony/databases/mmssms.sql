-- The phone's messages database (mmssms.db). type 1 is the inbox, 2 sent; date in milliseconds since 1970 (UTC).
CREATE TABLE sms (_id INTEGER PRIMARY KEY, thread_id INTEGER, address TEXT, person INTEGER, date INTEGER,
    protocol INTEGER, read INTEGER DEFAULT 0, status INTEGER DEFAULT -1, type INTEGER, subject TEXT, body TEXT);
INSERT INTO sms (thread_id, address, person, date, read, type, body) VALUES
    (1, '+15550100', 1, 1275388200000, 1, 1, 'See you at noon'),
    (1, '+15550100', 1, 1275388500000, 1, 2, 'OK, at the station'),
    (2, '+15550111', 2, 1275474600000, 0, 1, 'Call me back');
