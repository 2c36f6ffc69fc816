-- memberOld.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE OldMemberMaster (
  MemberCode DOUBLE,
  PRIMARY KEY (MemberCode)
);
