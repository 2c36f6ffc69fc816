-- goodsStock.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE StockMaster (
  StoreCode LONG,
  GoodsCode DOUBLE,
  Stock DOUBLE,
  InputStock DOUBLE,
  ModifyDay DATETIME,
  PRIMARY KEY (StoreCode, GoodsCode)
);

CREATE TABLE StockMonthMaster (
  StoreCode LONG,
  GoodsCode DOUBLE,
  InputDay DATETIME,
  Stock DOUBLE,
  PRIMARY KEY (StoreCode, GoodsCode, InputDay)
);
