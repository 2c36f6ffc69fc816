-- customer.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE CustomerPriceMaster (
  StoreCode LONG,
  CustomerCode LONG,
  GoodsCode DOUBLE,
  Price DOUBLE,
  CasePrice DOUBLE,
  Special BIT,
  CaseSpecial BIT,
  TaxConfig LONG,
  RegisteredDay DATETIME,
  ModifyDateTime DATETIME,
  PRIMARY KEY (StoreCode, CustomerCode, GoodsCode)
);

CREATE TABLE Pre (
  StoreCode LONG,
  CustomerCode LONG,
  FixedDay DATETIME,
  PreTotal DOUBLE,
  PreIn DOUBLE,
  PreDiscount DOUBLE,
  PRIMARY KEY (StoreCode, CustomerCode, FixedDay)
);
