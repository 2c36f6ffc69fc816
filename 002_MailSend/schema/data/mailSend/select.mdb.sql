-- select.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MemberCode (
  MemberCode DOUBLE,
  PRIMARY KEY (MemberCode)
);
