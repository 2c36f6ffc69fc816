-- mmt.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MmtMaster (
  StoreCode LONG,
  MmtCode LONG,
  MmtType LONG,
  Amount DOUBLE,
  Price DOUBLE,
  Point DOUBLE,
  TaxConfig LONG,
  Caption TEXT,
  DayOfWeek LONG,
  StartPeriod DATETIME,
  EndPeriod DATETIME,
  StartTime DATETIME,
  EndTime DATETIME,
  Disenabled BIT,
  PRIMARY KEY (MmtCode)
);

CREATE TABLE MmtGoods (
  MmtCode LONG,
  GoodsCode DOUBLE,
  Idx LONG,
  PRIMARY KEY (MmtCode, GoodsCode)
);
