-- goodsE.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE EasyRegGoodsCodeMaster (
  GoodsCode DOUBLE,
  GoodsName TEXT,
  JANCode1 TEXT,
  Price DOUBLE,
  CasePrice DOUBLE,
  SectionCode LONG,
  TaxConfig LONG,
  RegisteredDay DATETIME,
  ModifiedDay DATETIME,
  DeletedDay DATETIME,
  PRIMARY KEY (GoodsCode)
);
