-- goodsCostPrice.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE GoodsCostPrice (
  StoreCode LONG,
  GoodsCode DOUBLE,
  CostPrice DOUBLE,
  CostPrice2 DOUBLE,
  CostCasePrice DOUBLE,
  CostCasePrice2 DOUBLE,
  PRIMARY KEY (StoreCode, GoodsCode)
);
