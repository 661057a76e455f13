-- The phone's contacts database (contacts2.db): its contacts and its call log.
CREATE TABLE raw_contacts (_id INTEGER PRIMARY KEY, display_name TEXT, deleted INTEGER NOT NULL DEFAULT 0);
CREATE TABLE mimetypes (_id INTEGER PRIMARY KEY, mimetype TEXT NOT NULL);
CREATE TABLE data (_id INTEGER PRIMARY KEY, raw_contact_id INTEGER NOT NULL, mimetype_id INTEGER NOT NULL,
    is_primary INTEGER NOT NULL DEFAULT 0, is_super_primary INTEGER NOT NULL DEFAULT 0, data1 TEXT, data2 TEXT, data3 TEXT);
CREATE TABLE calls (_id INTEGER PRIMARY KEY, number TEXT, date INTEGER, duration INTEGER, type INTEGER, new INTEGER,
    name TEXT, numbertype INTEGER, numberlabel TEXT);
INSERT INTO mimetypes VALUES (1, 'vnd.android.cursor.item/name'), (2, 'vnd.android.cursor.item/phone_v2'), (3, 'vnd.android.cursor.item/email_v2');
INSERT INTO raw_contacts VALUES (1, 'Ann Lee', 0), (2, 'Bob Stone', 0), (3, 'Old Friend', 1);
-- name: data1 display name, data2 given, data3 family; phone and email: data1, data2 type
INSERT INTO data (raw_contact_id, mimetype_id, data1, data2, data3) VALUES
    (1, 1, 'Ann Lee', 'Ann', 'Lee'), (1, 2, '+15550100', '2', NULL), (1, 3, 'ann@example.com', '1', NULL),
    (2, 1, 'Bob Stone', 'Bob', 'Stone'), (2, 2, '+15550111', '3', NULL),
    (3, 1, 'Old Friend', 'Old', 'Friend'), (3, 2, '+15550199', '2', NULL);
-- type 1 incoming, 2 outgoing, 3 missed; date in milliseconds since 1970 (UTC)
INSERT INTO calls (number, date, duration, type, new, name, numbertype, numberlabel) VALUES
    ('+15550100', 1275382800000, 120, 2, 0, 'Ann Lee', 2, NULL),
    ('+15550111', 1275469200000, 45, 1, 0, 'Bob Stone', 3, NULL),
    ('+15550177', 1275472800000, 0, 3, 1, NULL, 0, NULL);
