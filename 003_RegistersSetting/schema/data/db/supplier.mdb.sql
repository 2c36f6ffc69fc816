-- supplier.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE SupplierCostMaster (
  StoreCode LONG,
  SupplierCode LONG,
  GoodsCode DOUBLE,
  Price DOUBLE,
  CasePrice DOUBLE,
  Special BIT,
  CaseSpecial BIT,
  TaxConfig LONG,
  RegisteredDay DATETIME,
  ModifyDateTime DATETIME,
  PRIMARY KEY (StoreCode, SupplierCode, GoodsCode)
);

CREATE TABLE SupplierGoodsCodeMaster (
  SupplierCode LONG,
  SupplierGoodsCode TEXT,
  GoodsCode DOUBLE,
  PRIMARY KEY (SupplierCode, SupplierGoodsCode)
);

CREATE TABLE Pre (
  StoreCode LONG,
  SupplierCode LONG,
  FixedDay DATETIME,
  PreTotal DOUBLE,
  PreIn DOUBLE,
  PreDiscount DOUBLE,
  PRIMARY KEY (StoreCode, SupplierCode, FixedDay)
);
