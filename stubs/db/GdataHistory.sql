-- Stand-in for plugin\data\GdataHistory.mdb (Jet): the events each sync added to a calendar,
-- read back as the deletion history of the next sync. Dates are TEXT "yyyy/MM/dd".
CREATE TABLE ScheduleHistory (AccountID TEXT, CalenderID TEXT, ScheduleDate TEXT, DivideNo TEXT);
