-- goodsSub.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE GoodsSubMaster (
  GoodsSubCode DOUBLE,
  Caption TEXT,
  PRIMARY KEY (GoodsSubCode)
);

CREATE TABLE GoodsSubGoods (
  GoodsSubCode DOUBLE,
  Idx LONG,
  Code DOUBLE,
  GoodsCode DOUBLE,
  Price DOUBLE,
  CasePrice DOUBLE,
  Point LONG,
  CasePoint LONG,
  PRIMARY KEY (GoodsSubCode, Idx)
);
