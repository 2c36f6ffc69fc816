-- mailSend.mdb: the tables the code reads and writes (SQLite, opened by the Jet stand-in stubs/Jet).
CREATE TABLE MailSend (
  MailNumber DOUBLE,
  SendDateTime DATETIME,
  Subject TEXT,
  Body1 MEMO,
  Body2 MEMO,
  Body3 MEMO,
  Body4 MEMO,
  Body5 MEMO,
  PRIMARY KEY (MailNumber)
);

CREATE TABLE ToAddress (
  MailNumber DOUBLE,
  Idx LONG,
  MemberCode TEXT,
  MemberName TEXT,
  Email TEXT,
  CheckState TEXT,
  ErrorMail TEXT,
  PRIMARY KEY (MailNumber, Idx)
);
