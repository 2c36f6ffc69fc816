-- master.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE SectionMaster (
  SectionCode LONG,
  SectionName TEXT,
  TaxConfig LONG,
  Point DOUBLE,
  PRIMARY KEY (SectionCode)
);

CREATE TABLE LiquorSection (
  SectionCode LONG,
  SectionName TEXT,
  LiquorSection TEXT,
  PRIMARY KEY (SectionCode)
);

CREATE TABLE PointConfigMaster (
  Type LONG,
  X DOUBLE,
  Y DOUBLE,
  PRIMARY KEY (Type)
);

CREATE TABLE TaxMaster (
  StartPeriod DATETIME,
  TaxPercent DOUBLE,
  PRIMARY KEY (StartPeriod)
);

CREATE TABLE UserMaster (
  UserCode LONG,
  UserName TEXT,
  NameKana TEXT,
  NameReceipt TEXT,
  PasswordText TEXT,
  Rank BYTE,
  Notes1 TEXT,
  RegisteredDay DATETIME,
  DeleteDay DATETIME,
  PRIMARY KEY (UserCode)
);
