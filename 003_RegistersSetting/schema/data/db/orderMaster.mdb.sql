-- orderMaster.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE CategoryMaster (
  Category LONG,
  CategoryName TEXT,
  PRIMARY KEY (Category)
);

CREATE TABLE MenuMaster (
  GoodsCode DOUBLE,
  GoodsName TEXT,
  Category LONG,
  [Index] LONG,
  Printer LONG,
  PRIMARY KEY (Category, [Index])
);

CREATE TABLE PriceNumberMaster (
  PriceNumber LONG,
  StartTime DATETIME,
  EndTime DATETIME,
  PRIMARY KEY (PriceNumber)
);

CREATE TABLE TableMaster (
  TableNumber TEXT,
  CustomerCode LONG,
  AcceptStatus LONG,
  ReserveStatus TEXT,
  PRIMARY KEY (TableNumber)
);

-- the order screen's tables 1 to 28 (MainForm's tiles), free: no customer, seating 1, no reservation 1
INSERT INTO TableMaster (TableNumber, CustomerCode, AcceptStatus, ReserveStatus) VALUES
  ('1', NULL, 1, '1'), ('2', NULL, 1, '1'), ('3', NULL, 1, '1'), ('4', NULL, 1, '1'), ('5', NULL, 1, '1'),
  ('6', NULL, 1, '1'), ('7', NULL, 1, '1'), ('8', NULL, 1, '1'), ('9', NULL, 1, '1'), ('10', NULL, 1, '1'),
  ('11', NULL, 1, '1'), ('12', NULL, 1, '1'), ('13', NULL, 1, '1'), ('14', NULL, 1, '1'), ('15', NULL, 1, '1'),
  ('16', NULL, 1, '1'), ('17', NULL, 1, '1'), ('18', NULL, 1, '1'), ('19', NULL, 1, '1'), ('20', NULL, 1, '1'),
  ('21', NULL, 1, '1'), ('22', NULL, 1, '1'), ('23', NULL, 1, '1'), ('24', NULL, 1, '1'), ('25', NULL, 1, '1'),
  ('26', NULL, 1, '1'), ('27', NULL, 1, '1'), ('28', NULL, 1, '1');
