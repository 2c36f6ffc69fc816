-- orderCustomer.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE CustomerMaster (
  CustomerCode LONG,
  MainTableNumber LONG,
  UserName TEXT,
  Man LONG,
  Woman LONG,
  Child LONG,
  Total DOUBLE,
  PracticeMode TEXT,
  ReceiptSlipCode LONG,
  AcceptDateTime DATETIME,
  NewOrderDateTime DATETIME,
  CheckDateTime DATETIME,
  PRIMARY KEY (CustomerCode)
);
