-- tana.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE StockMaster (
  ID1 INTEGER PRIMARY KEY AUTOINCREMENT,
  [商品コード] DOUBLE,
  [商品名] TEXT,
  [容量] TEXT,
  [メーカー] TEXT,
  [入数] TEXT,
  [仕入単価] TEXT,
  [部門コード] TEXT,
  [店頭売価] DOUBLE,
  [在庫数] DOUBLE,
  [ＪＡＮコード] TEXT,
  DT DATETIME
);
