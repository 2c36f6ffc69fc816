-- memberAccessLog.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MemberAccessLog (
  MemberCode DOUBLE,
  AccessDateTime DATETIME,
  ConnectCode TEXT,
  EditPoint DOUBLE,
  MoveFlag LONG,
  PRIMARY KEY (MemberCode, AccessDateTime)
);
