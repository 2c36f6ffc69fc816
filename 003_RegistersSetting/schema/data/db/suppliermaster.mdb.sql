-- suppliermaster.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE SupplierMaster (
  SupplierCode LONG,
  StoreCode LONG,
  Name TEXT,
  NameKana TEXT,
  Post TEXT,
  Address TEXT,
  Address2 TEXT,
  PhoneNumber TEXT,
  Fax TEXT,
  Email TEXT,
  PayDay1 LONG,
  PayDay2 LONG,
  PayDay3 LONG,
  Rounding LONG,
  TaxCalc LONG,
  TaxConfig LONG,
  AcceptDateTime DATETIME,
  ModifyDateTime DATETIME,
  PRIMARY KEY (SupplierCode)
);
