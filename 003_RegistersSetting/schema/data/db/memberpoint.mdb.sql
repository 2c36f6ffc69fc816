-- memberpoint.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MemberPointMaster (
  MemberCode DOUBLE,
  Point DOUBLE,
  PRIMARY KEY (MemberCode)
);
