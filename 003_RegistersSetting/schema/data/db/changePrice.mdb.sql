-- changePrice.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE ChangePriceMaster (
  StoreCode LONG,
  ChangePriceCode LONG,
  Caption TEXT,
  StartPeriod DATETIME,
  ActionDay DATETIME,
  Disenabled BIT,
  PRIMARY KEY (ChangePriceCode)
);

CREATE TABLE ChangePriceGoods (
  ChangePriceCode LONG,
  GoodsCode DOUBLE,
  Idx LONG,
  Price DOUBLE,
  CasePrice DOUBLE,
  Point LONG,
  CasePoint LONG,
  TaxConfig LONG,
  Del BIT,
  PRIMARY KEY (ChangePriceCode, GoodsCode)
);
