-- memberPrice.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MemberPriceMaster (
  StoreCode LONG,
  MemberPriceCode LONG,
  Caption TEXT,
  DayOfWeek LONG,
  StartPeriod DATETIME,
  EndPeriod DATETIME,
  StartTime DATETIME,
  EndTime DATETIME,
  Disenabled BIT,
  PRIMARY KEY (MemberPriceCode)
);

CREATE TABLE MemberPriceGoods (
  MemberPriceCode LONG,
  GoodsCode DOUBLE,
  Idx LONG,
  Price DOUBLE,
  CasePrice DOUBLE,
  Point LONG,
  CasePoint LONG,
  ProPrice DOUBLE,
  ProCasePrice DOUBLE,
  ProPoint LONG,
  ProCasePoint LONG,
  MailPrice DOUBLE,
  MailCasePrice DOUBLE,
  MailPoint LONG,
  MailCasePoint LONG,
  PRIMARY KEY (MemberPriceCode, GoodsCode)
);
