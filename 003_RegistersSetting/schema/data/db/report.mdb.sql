-- report.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE SoldReportMaster (
  StoreCode LONG,
  SectionCode LONG,
  StartDay DATETIME,
  EndDay DATETIME,
  Sold DOUBLE,
  Stock DOUBLE,
  CalcDay DATETIME,
  ModifyDay DATETIME,
  PRIMARY KEY (StoreCode, SectionCode, StartDay, EndDay)
);

CREATE TABLE InOut (
  StoreCode LONG,
  SectionCode LONG,
  StartDay DATETIME,
  EndDay DATETIME,
  Capacity DOUBLE,
  Pre DOUBLE,
  Supply DOUBLE,
  Sold1 DOUBLE,
  Sold2 DOUBLE,
  Stock DOUBLE,
  CalcDay DATETIME,
  ModifyDay DATETIME,
  PRIMARY KEY (StoreCode, SectionCode, StartDay, EndDay, Capacity)
);

CREATE TABLE Supply (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  StoreCode LONG,
  SectionCode LONG,
  StartDay DATETIME,
  EndDay DATETIME,
  SupplyDay DATETIME,
  SlipCode TEXT,
  SupplierName TEXT,
  GoodsCode DOUBLE,
  GoodsName TEXT,
  Capacity DOUBLE,
  Quantity DOUBLE,
  Amount DOUBLE,
  CalcDay DATETIME,
  ModifyDay DATETIME
);
