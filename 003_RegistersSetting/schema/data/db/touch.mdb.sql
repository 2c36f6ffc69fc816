-- touch.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE Touch (
  Page LONG,
  Num LONG,
  Name TEXT,
  CodeType LONG,
  Code DOUBLE,
  Color LONG,
  PRIMARY KEY (Page, Num)
);
