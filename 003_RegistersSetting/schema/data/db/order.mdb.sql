-- order.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE OrderSlipMaster (
  OrderSlipCode LONG,
  CustomerCode LONG,
  TableNumber TEXT,
  MainTableNumber LONG,
  MoveTable LONG,
  OrderDateTime DATETIME,
  UserName TEXT,
  Man LONG,
  Woman LONG,
  Child LONG,
  SubTotal DOUBLE,
  Total DOUBLE,
  Printer LONG,
  PrintOut LONG,
  Checked BIT,
  PRIMARY KEY (OrderSlipCode)
);

CREATE TABLE OrderSlipItemMaster (
  OrderSlipCode LONG,
  OrderIndex LONG,
  GoodsCode DOUBLE,
  GoodsName TEXT,
  GoodsPrice DOUBLE,
  GoodsQuantity LONG,
  GoodsAmount DOUBLE,
  NonDiscount LONG,
  NonPoint LONG,
  PRIMARY KEY (OrderSlipCode, OrderIndex)
);
