-- goodsPrice.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE GoodsPrice (
  StoreCode LONG,
  GoodsCode DOUBLE,
  Price DOUBLE,
  CasePrice DOUBLE,
  MemberPrice DOUBLE,
  MemberCasePrice DOUBLE,
  MailMemberPrice DOUBLE,
  MailMemberCasePrice DOUBLE,
  Point LONG,
  CasePoint LONG,
  PRIMARY KEY (StoreCode, GoodsCode)
);
