-- Stand-in for GoogleCalenderDB.mdb (Jet): the sqlite3 command turns this into the SQLite file
-- that stubs/OleDb opens. Flags are BOOLEAN; dates are TEXT "yyyy/MM/dd HH:mm:ss".
CREATE TABLE GoogleAccountMst (AccountID TEXT, AccountPass TEXT, CalenderID TEXT, RemFg BOOLEAN,
    RemMethod TEXT, RemTime TEXT, RemUnit TEXT, DivideNo TEXT, YukoFg BOOLEAN);
CREATE TABLE ActionDate (Upddt TEXT, DivideNo TEXT);
INSERT INTO GoogleAccountMst VALUES ('sato@example.com', 'sample01', 'sato@example.com', TRUE, '2', '10', '0', '', TRUE);
INSERT INTO GoogleAccountMst VALUES ('suzuki@example.com', 'sample02', 'suzuki.shop@example.com', FALSE, '', '', '', '', FALSE);
INSERT INTO GoogleAccountMst VALUES ('takahashi@example.com', 'sample03', 'takahashi@example.com', FALSE, '', '', '', '2', TRUE);
