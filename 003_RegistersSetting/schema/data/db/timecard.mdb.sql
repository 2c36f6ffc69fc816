-- timecard.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE TimecardMaster (
  UserCode LONG,
  RecordTime DATETIME,
  DelDT BIT,
  DeleteDay DATETIME,
  PRIMARY KEY (UserCode, RecordTime)
);
