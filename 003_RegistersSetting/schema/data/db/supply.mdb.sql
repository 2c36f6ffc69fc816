-- supply.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE SupplySlipMaster (
  StoreCode LONG,
  RegiCode LONG,
  SupplySlipCode LONG,
  SupplierCode LONG,
  SupplierSlipCode TEXT,
  SlipDateTime DATETIME,
  RegisterDateTime DATETIME,
  SalesDateTime DATETIME,
  Type LONG,
  UserName TEXT,
  SalesTotal DOUBLE,
  PRIMARY KEY (StoreCode, RegiCode, SupplySlipCode)
);

CREATE TABLE SupplySlipItemMaster (
  StoreCode LONG,
  RegiCode LONG,
  SupplySlipCode LONG,
  SlipIndex DOUBLE,
  GoodsCode DOUBLE,
  GoodsName TEXT,
  SupplierGoodsCode TEXT,
  GoodsPrice DOUBLE,
  GoodsQuantity LONG,
  GoodsCaseQuantity LONG,
  GoodsAmount DOUBLE,
  CaseAmount LONG,
  Capacity DOUBLE,
  UnitAmount DOUBLE,
  SectionCode LONG,
  SectionName TEXT,
  GoodsType LONG,
  TaxConfig LONG,
  Tax DOUBLE,
  Tegata TEXT,
  PRIMARY KEY (StoreCode, RegiCode, SupplySlipCode, SlipIndex)
);
