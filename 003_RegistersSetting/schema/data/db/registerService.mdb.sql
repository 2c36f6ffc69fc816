-- registerService.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE RegisterServiceMaster (
  StoreCode LONG,
  ServiceCode LONG,
  ServiceType LONG,
  Caption TEXT,
  DayOfWeek LONG,
  StartPeriod DATETIME,
  EndPeriod DATETIME,
  StartTime DATETIME,
  EndTime DATETIME,
  Disenabled BIT,
  AmountType LONG,
  BaseAmount DOUBLE,
  Target LONG,
  TaxTreat LONG,
  Logo BIT,
  OutputString1 TEXT,
  OutputString2 TEXT,
  PtTreat BYTE,
  PRIMARY KEY (ServiceCode)
);
