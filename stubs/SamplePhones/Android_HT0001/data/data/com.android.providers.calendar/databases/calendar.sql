-- The phone's calendar database (calendar.db). dtstart and dtend in milliseconds since 1970 (UTC).
CREATE TABLE Calendars (_id INTEGER PRIMARY KEY, name TEXT, displayName TEXT, color INTEGER, timezone TEXT, selected INTEGER DEFAULT 1);
CREATE TABLE Events (_id INTEGER PRIMARY KEY, calendar_id INTEGER NOT NULL, title TEXT, eventLocation TEXT, description TEXT,
    dtstart INTEGER, dtend INTEGER, allDay INTEGER NOT NULL DEFAULT 0, eventTimezone TEXT, rrule TEXT, deleted INTEGER NOT NULL DEFAULT 0);
INSERT INTO Calendars VALUES (1, 'Phone', 'My calendar', -14069085, 'UTC', 1);
INSERT INTO Events (calendar_id, title, eventLocation, description, dtstart, dtend, allDay, eventTimezone) VALUES
    (1, 'Dentist', 'Main Street 5', NULL, 1275472800000, 1275476400000, 0, 'UTC'),
    (1, 'Holiday', NULL, 'Whole day off', 1275955200000, 1276041600000, 1, 'UTC'),
    (1, 'Cancelled meeting', NULL, NULL, 1275400000000, 1275403600000, 0, 'UTC');
UPDATE Events SET deleted = 1 WHERE title = 'Cancelled meeting';
