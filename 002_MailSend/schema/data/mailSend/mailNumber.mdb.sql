-- mailNumber.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MailNumber (
  [E-mail] TEXT COLLATE NOCASE,
  Number DOUBLE,
  SendDay DATETIME
);
