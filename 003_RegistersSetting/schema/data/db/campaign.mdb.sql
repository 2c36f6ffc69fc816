-- campaign.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE CampaignMaster (
  StoreCode LONG,
  CampaignCode LONG,
  Caption TEXT,
  DayOfWeek LONG,
  StartPeriod DATETIME,
  EndPeriod DATETIME,
  StartTime DATETIME,
  EndTime DATETIME,
  Disenabled BIT,
  PRIMARY KEY (CampaignCode)
);

CREATE TABLE CampaignGoods (
  StoreCode LONG,
  CampaignCode LONG,
  GoodsCode DOUBLE,
  Idx LONG,
  Price DOUBLE,
  CasePrice DOUBLE,
  Point LONG,
  CasePoint LONG,
  PRIMARY KEY (CampaignCode, GoodsCode)
);
