-- goodsPriceOld.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE 商品マスタ (
  GoodsCode DOUBLE,
  Capacity DOUBLE,
  CaseAmount LONG,
  PRIMARY KEY (GoodsCode)
);
