CREATE TABLE tblMaster (masterkey INTEGER PRIMARY KEY AUTOINCREMENT, masterID INTEGER, bunrui TEXT, title TEXT, detail TEXT, x REAL DEFAULT 0, y REAL DEFAULT 0, z TEXT, external TEXT, dummy TEXT);
CREATE TABLE tblSetting (title TEXT, content TEXT);
INSERT INTO tblSetting (title, content) VALUES ('licence_ver', '1');
INSERT INTO tblSetting (title, content) VALUES ('licence_key', '');
INSERT INTO tblSetting (title, content) VALUES ('pcname', '');
INSERT INTO tblSetting (title, content) VALUES ('date_activated', '');
