-- orderMaster.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE CategoryMaster (
  Category LONG,
  CategoryName TEXT,
  PRIMARY KEY (Category)
);

CREATE TABLE MenuMaster (
  GoodsCode DOUBLE,
  GoodsName TEXT,
  Category LONG,
  [Index] LONG,
  Printer LONG,
  PRIMARY KEY (Category, [Index])
);

CREATE TABLE PriceNumberMaster (
  PriceNumber LONG,
  StartTime DATETIME,
  EndTime DATETIME,
  PRIMARY KEY (PriceNumber)
);

CREATE TABLE TableMaster (
  TableNumber TEXT,
  CustomerCode LONG,
  AcceptStatus LONG,
  ReserveStatus TEXT,
  PRIMARY KEY (TableNumber)
);
