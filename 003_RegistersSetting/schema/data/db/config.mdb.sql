-- config.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE RegiConfig (
  StoreCode LONG,
  RegiCode LONG,
  StoreName TEXT,
  X DOUBLE,
  PRIMARY KEY (StoreCode, RegiCode)
);

CREATE TABLE Version (
  Type TEXT,
  Version DOUBLE,
  EditStoreCode LONG,
  EditTerminalCode LONG,
  PRIMARY KEY (Type)
);

CREATE TABLE PointConnectConfig (
  StoreCode LONG,
  PRIMARY KEY (StoreCode)
);
