-- DATA.db: the data set (users and rights, bills, cashier, base data, logs). The build makes
-- ini/DATA.db from this file and ini/tempdb.db as a copy (the blank data set that "new account
-- set" copies). Jet types as SQLite declares them: AutoNumber = INTEGER PRIMARY KEY AUTOINCREMENT,
-- Yes/No = BOOLEAN (-1/0), Date/Time = DATETIME holding ISO text 'yyyy-MM-dd[ HH:mm:ss]' (a
-- value that is no date is refused, as Jet refuses it), Currency/Double = DOUBLE.
CREATE TABLE S_AutoID (
  FGuid TEXT,
  FNoteID TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  sValue TEXT
);
CREATE TABLE S_BaseFiled (
  ClassID INTEGER,
  FieldID INTEGER,
  FieldName TEXT,
  FieldShowName TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  IsKey INTEGER
);
CREATE TABLE S_BillDrawer (
  City TEXT,
  District TEXT,
  FDec TEXT,
  FNumber TEXT,
  FTel TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  LinkMan TEXT,
  Province TEXT,
  UserAccount TEXT,
  UserAddress TEXT,
  UserBank TEXT,
  UserName TEXT
);
CREATE TABLE S_BillManager (
  BillState INTEGER,
  FDate DATETIME CHECK (FDate IS NULL OR FDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FGetDate DATETIME CHECK (FGetDate IS NULL OR FGetDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FJournalID INTEGER,
  FNoteID TEXT,
  FNoteNum TEXT,
  FRDate DATETIME CHECK (FRDate IS NULL OR FRDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FRJE DOUBLE,
  FRuleID INTEGER,
  FSource TEXT,
  FState INTEGER,
  FWho TEXT,
  FWhoNewBill TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  InfoID INTEGER
);
CREATE TABLE S_BillNum (
  FNoteID TEXT,
  FNoteNum TEXT
);
CREATE TABLE S_BillRelate (
  FChildNoteID TEXT,
  FNoteID TEXT
);
CREATE TABLE S_BillRule (
  FBillName TEXT,
  FNoteFiled TEXT,
  FNoteFiledID TEXT,
  FNoteID TEXT,
  FNoteLimitMoney DOUBLE,
  FNoteName TEXT,
  FState INTEGER,
  FUser TEXT,
  FUserID INTEGER,
  ID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_BillUse (
  Context TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_CNAccountScheme (
  FAcctID INTEGER,
  FBTypeGuid TEXT,
  FCashierNumGuid TEXT,
  FCheckProjectGuid TEXT,
  FCreditMoneyGuid TEXT,
  FDateGuid TEXT,
  FDebitMoneyGuid TEXT,
  FDepartMentGuid TEXT,
  FNoteGuid TEXT,
  FOpposite TEXT,
  FPostUserGuid TEXT,
  FSettlementGuid TEXT,
  FSettlementNumGuid TEXT,
  FSummaryGuid TEXT,
  FVoucherNumGuid TEXT
);
CREATE TABLE S_CNAcct (
  FAcctName TEXT,
  FAcctType INTEGER,
  FBankBalance DOUBLE,
  FBuildBank TEXT,
  FBuildDate DATETIME CHECK (FBuildDate IS NULL OR FBuildDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FCloseDate DATETIME CHECK (FCloseDate IS NULL OR FCloseDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FCurrencyID INTEGER,
  FDayBalance DOUBLE,
  FDayCbAccumulate DOUBLE,
  FDayDbAccumulate DOUBLE,
  FEnable INTEGER DEFAULT 0,
  FFreeze INTEGER,
  FID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_CNBankAutoCheck (
  FClearingForm BOOLEAN,
  FDate BOOLEAN,
  FSettlement BOOLEAN,
  FSummary BOOLEAN
);
CREATE TABLE S_CNBankInfo (
  FBank TEXT,
  FBankAcct TEXT,
  FCity TEXT,
  FCompany TEXT,
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FProvince TEXT
);
CREATE TABLE S_CNBankStateMent (
  FAcctID INTEGER,
  FClearingForm TEXT,
  FCreditMoney DOUBLE,
  FDate DATETIME CHECK (FDate IS NULL OR FDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FDebitMoney DOUBLE,
  FDirection TEXT,
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FIdentify INTEGER DEFAULT 0,
  FIfDate DATETIME CHECK (FIfDate IS NULL OR FIfDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FMakers TEXT,
  FOutStandEntry INTEGER DEFAULT 0,
  FRemarks TEXT,
  FSettlement TEXT,
  FSummary TEXT,
  IsPost INTEGER DEFAULT 0
);
CREATE TABLE S_CNBillVoucher (
  FNoteID TEXT,
  FType INTEGER
);
CREATE TABLE S_CNCashCount (
  FAcctID INTEGER,
  FBalance DOUBLE,
  FCardMoney TEXT,
  FCashAccount DOUBLE,
  FDate DATETIME CHECK (FDate IS NULL OR FDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FHundredMoney TEXT,
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FInventoryAccount DOUBLE,
  FIsPost INTEGER DEFAULT 0,
  FMaker TEXT,
  FOneMoney TEXT,
  FSummary TEXT,
  FTime TEXT,
  FUser TEXT
);
CREATE TABLE S_CNCashierManager (
  FAccountNotReach INTEGER,
  FAcctID INTEGER,
  FBalanceReport INTEGER,
  FBankStatement INTEGER,
  FCash INTEGER,
  FCashReport INTEGER,
  FDayNoteAdd INTEGER,
  FDayNoteCheck INTEGER,
  FDayNoteDel INTEGER,
  FDayNoteEdit INTEGER,
  FDayNoteReport INTEGER,
  FMonthClose INTEGER,
  FPrint INTEGER,
  FUnMonthClose INTEGER
);
CREATE TABLE S_CNConnectSys (
  FDBName TEXT,
  FGroupAddress TEXT,
  FGroupPwd TEXT,
  FLoginName TEXT,
  FLoginPwd TEXT,
  FSysAddress TEXT,
  FType INTEGER
);
CREATE TABLE S_CNConnectSysBill (
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FNoteID TEXT,
  FType INTEGER
);
CREATE TABLE S_CNConnectSysField (
  FBTypeGuid TEXT,
  FCashierNumGuid TEXT,
  FCheckProjectGuid TEXT,
  FConnectID INTEGER,
  FCreditMoneyGuid TEXT,
  FDateGuid TEXT,
  FDebitMoneyGuid TEXT,
  FDepartMentGuid TEXT,
  FNoteGuid TEXT,
  FOppositeGuid TEXT,
  FPostUserGuid TEXT,
  FSettlementGuid TEXT,
  FSettlementNumGuid TEXT,
  FSummaryGuid TEXT,
  FVoucherNumGuid TEXT
);
CREATE TABLE S_CNCurrency (
  FBaseCurrency INTEGER,
  FChSign TEXT,
  FCurrency TEXT,
  FEnSign TEXT,
  FExchange DOUBLE,
  FID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_CNDBSet (
  Fbm INTEGER,
  Fcnbh INTEGER,
  FcnbhAuto INTEGER,
  Fcnbhlx INTEGER,
  Fcnpzlx INTEGER,
  Ffkr INTEGER,
  Fhsxm INTEGER,
  Fjsfs INTEGER,
  Fjsh INTEGER,
  Fpzh INTEGER,
  Fwldw INTEGER,
  Fwldwlx INTEGER,
  Fyhdzd INTEGER,
  Fzhtsjz INTEGER,
  Fzy INTEGER
);
CREATE TABLE S_CNDepartment (
  FDepartMent TEXT,
  FID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_CNItem (
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FItem TEXT
);
CREATE TABLE S_CNJournal (
  AddDate DATETIME CHECK (AddDate IS NULL OR AddDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  BType TEXT,
  BulidUser TEXT,
  CashierNum TEXT,
  CheckProject TEXT,
  CreditMoney DOUBLE,
  DebitMoney DOUBLE,
  DepartMent TEXT,
  Exchange DOUBLE,
  FAcctID INTEGER,
  FFjzs TEXT,
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FIdentify INTEGER DEFAULT 0,
  FIfDate DATETIME CHECK (FIfDate IS NULL OR FIfDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FInsertID TEXT,
  FOutStandEntry INTEGER DEFAULT 0,
  IsPost INTEGER DEFAULT 0,
  JouranalType INTEGER,
  Opposite TEXT,
  Personnel TEXT,
  PostUser TEXT,
  Settlement TEXT,
  SettlementNum TEXT,
  Summary TEXT,
  VoucherNum TEXT
);
CREATE TABLE S_CNKingdeeVoucher (
  FGuid TEXT,
  FName TEXT
);
CREATE TABLE S_CNPersonal (
  FDepartID INTEGER,
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FPerName TEXT,
  FPerNum TEXT,
  FRemark TEXT
);
CREATE TABLE S_CNSettlement (
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FSettlement TEXT
);
CREATE TABLE S_CNVoucher (
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FVoucher TEXT
);
CREATE TABLE S_CobMachine (
  CertigierID TEXT,
  CertigierPwd TEXT,
  CobMachineName TEXT,
  Port TEXT,
  SignerID TEXT,
  SignerPwd TEXT,
  VerifierID TEXT,
  VerifierPwd TEXT
);
CREATE TABLE S_Consignee (
  City TEXT,
  District TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  Province TEXT,
  UserAddress TEXT,
  UserCompany TEXT,
  UserMoblie TEXT,
  UserName TEXT,
  UserTel TEXT
);
CREATE TABLE S_Consignor (
  City TEXT,
  District TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  Province TEXT,
  UserAddress TEXT,
  UserCompany TEXT,
  UserMoblie TEXT,
  UserName TEXT,
  UserTel TEXT
);
CREATE TABLE S_Data (
  DataType INTEGER,
  FContext TEXT,
  FGuid TEXT,
  FIntContext DOUBLE,
  FIsShow INTEGER DEFAULT 0,
  FName TEXT,
  FNoteID TEXT,
  InfoID INTEGER,
  TypeName TEXT
);
CREATE TABLE S_DataBridge (
  FDataBase TEXT,
  FDataBaseType TEXT,
  FDataPassWord TEXT,
  FNoteID TEXT,
  FPassWord TEXT,
  FServer TEXT,
  FSystemDB TEXT,
  FTable TEXT,
  FUser TEXT
);
CREATE TABLE S_DataBridge_Mapping (
  FInnerFieldName TEXT,
  FNoteID TEXT,
  FOuterFieldName TEXT
);
CREATE TABLE S_DisPlay (
  ColumnName TEXT,
  ColumnWidth TEXT,
  DisPlayIndex INTEGER,
  IsDisPlay BOOLEAN,
  NoteID TEXT,
  OrderColumn TEXT
);
CREATE TABLE S_Info (
  FNoteID TEXT,
  InfoID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_LevelClass (
  ClassID INTEGER PRIMARY KEY AUTOINCREMENT,
  ClassName TEXT,
  IsDef INTEGER,
  TableName TEXT
);
CREATE TABLE S_Log (
  FAction TEXT,
  FComputer TEXT,
  FDate DATETIME CHECK (FDate IS NULL OR FDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FStatus INTEGER,
  FSystem TEXT,
  FUser TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_NoteLink (
  FCaption TEXT,
  FFileName TEXT,
  FGuid TEXT,
  FImage INTEGER,
  FOrderID INTEGER,
  FParent TEXT DEFAULT '-1',
  FState TEXT DEFAULT '1',
  FType INTEGER
);
CREATE TABLE S_NoteName (
  FNoteID TEXT,
  FNoteName TEXT
);
CREATE TABLE S_Payee (
  City TEXT,
  District TEXT,
  FDec TEXT,
  FNumber TEXT,
  FTel TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  LinkMan TEXT,
  Province TEXT,
  UserAccount TEXT,
  UserAddress TEXT,
  UserBank TEXT,
  UserName TEXT
);
CREATE TABLE S_PayPassword (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  FNoteID TEXT,
  FGuid TEXT
);
CREATE TABLE S_RelateBridge_Mapping (
  FInnerFieldName TEXT,
  FName TEXT,
  FNoteID TEXT,
  FOuterFieldName TEXT
);
CREATE TABLE S_Repeat (
  FBegDate DATETIME CHECK (FBegDate IS NULL OR FBegDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FDateGuid TEXT,
  FEndDate DATETIME CHECK (FEndDate IS NULL OR FEndDate GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9]*'),
  FMoney DOUBLE,
  FMoneyGuid TEXT,
  FNoteID TEXT
);
CREATE TABLE S_Role (
  FID INTEGER PRIMARY KEY AUTOINCREMENT,
  FInfo TEXT,
  FRoleLimit TEXT,
  FRoleName TEXT
);
CREATE TABLE S_RoleNote (
  FState TEXT,
  NoteID TEXT,
  RoleID INTEGER
);
CREATE TABLE S_Solution (
  S_FiledCountName TEXT,
  SolutionID INTEGER PRIMARY KEY AUTOINCREMENT,
  SolutionName TEXT
);
CREATE TABLE S_Solution_Column (
  FColumnID INTEGER PRIMARY KEY AUTOINCREMENT,
  FColumnName TEXT,
  SolutionID INTEGER
);
CREATE TABLE S_Solution_ColumnValue (
  FColumnID INTEGER,
  FGuidID TEXT,
  FName TEXT,
  FRowID INTEGER,
  SolutionID INTEGER
);
CREATE TABLE S_Solution_Note (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  NoteID TEXT,
  NoteName TEXT,
  SolutionID INTEGER
);
CREATE TABLE S_Summary (
  Context TEXT,
  ID INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE S_UserNote (
  FState TEXT DEFAULT '1',
  NoteID TEXT,
  UserID INTEGER
);
CREATE TABLE S_Users (
  AddBill INTEGER,
  CancelBill INTEGER,
  CanPrint INTEGER,
  DeleteBill INTEGER,
  DeleteNote INTEGER,
  DeleteRule INTEGER,
  Description TEXT,
  FilterRule INTEGER,
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  IsManager INTEGER,
  NewBill INTEGER,
  NewNote INTEGER,
  NewRule INTEGER,
  ShowOwnBill INTEGER,
  UpdateBill INTEGER,
  UpdateNote INTEGER,
  UpdateRule INTEGER,
  UserName TEXT,
  UserPwd TEXT
);
CREATE TABLE S_Version (
  Version TEXT
);

-- The custom base-data classes 1-15 (S_LevelClass slots, named when the user adds a class;
-- fields FItem0 code, FItem1 name, FItem2-9 named as the user adds them in S_BaseFiled).
CREATE TABLE S_BaseData1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData2 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData3 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData4 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData5 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData6 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData7 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData8 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData9 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData10 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData11 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData12 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData13 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData14 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);
CREATE TABLE S_BaseData15 (ID INTEGER PRIMARY KEY AUTOINCREMENT, FItem0 TEXT, FItem1 TEXT, FItem2 TEXT, FItem3 TEXT, FItem4 TEXT, FItem5 TEXT, FItem6 TEXT, FItem7 TEXT, FItem8 TEXT, FItem9 TEXT);

-- Saved queries BillManager joins to S_BillRule: bills per template by state
-- (BillState 0 issued, 1 printed, 2 voided).
CREATE VIEW V_NewBillState AS SELECT FNoteID, COUNT(*) AS NewStates FROM S_BillManager WHERE BillState=0 GROUP BY FNoteID;
CREATE VIEW V_PrintState AS SELECT FNoteID, COUNT(*) AS PrintStates FROM S_BillManager WHERE BillState=1 GROUP BY FNoteID;
CREATE VIEW V_CancelBillState AS SELECT FNoteID, COUNT(*) AS CancelStates FROM S_BillManager WHERE BillState=2 GROUP BY FNoteID;
CREATE VIEW V_CountsState AS SELECT FNoteID, COUNT(*) AS CountStates FROM S_BillManager GROUP BY FNoteID;

-- Seed rows the program needs to start.
INSERT INTO S_Version (Version) VALUES ('1.0.0');

-- The first user: super manager "Admin" with an empty password, as the login screen's hint says
-- (UserPwd Null: the login compares iif(isnull(UserPwd),'',UserPwd) with the encoded password,
-- and mdlBase64.Encode of an empty password is empty).
INSERT INTO S_Users (UserName, UserPwd, Description, IsManager, NewNote, UpdateNote, DeleteNote, NewRule, UpdateRule, DeleteRule, FilterRule, NewBill, UpdateBill, DeleteBill, CancelBill, CanPrint, ShowOwnBill, AddBill)
  VALUES ('Admin', NULL, '超级管理员', -1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 0, 1);

-- Base-data classes: 1-15 free custom slots (empty ClassName), 16-19 the fixed tables.
WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 15)
  INSERT INTO S_LevelClass (ClassID, ClassName, TableName, IsDef) SELECT i, '', 'S_BaseData' || i, 1 FROM n;
INSERT INTO S_LevelClass (ClassID, ClassName, TableName, IsDef) VALUES
  (16, '收款人', 'S_Payee', 0), (17, '出票人', 'S_BillDrawer', 0), (18, '用途', 'S_BillUse', 0), (19, '摘要', 'S_Summary', 0);
WITH RECURSIVE c(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM c WHERE i < 15),
               f(j) AS (SELECT 0 UNION ALL SELECT j + 1 FROM f WHERE j < 9)
  INSERT INTO S_BaseFiled (ClassID, FieldID, FieldName, FieldShowName, IsKey)
  SELECT i, j, 'FItem' || j, '', CASE WHEN j = 0 THEN 1 ELSE 0 END FROM c, f ORDER BY i, j;

-- The manager's cashier rights (1 = granted, as FrmCNManager writes them).
INSERT INTO S_CNCashierManager (FAcctID, FDayNoteAdd, FDayNoteEdit, FDayNoteDel, FDayNoteCheck, FPrint, FCash, FBankStatement, FMonthClose, FUnMonthClose, FCashReport, FDayNoteReport, FAccountNotReach, FBalanceReport)
  VALUES (1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1);

-- The base currency the cashier forms expect (FBaseCurrency 1; FrmCNCurrency will not delete it).
INSERT INTO S_CNCurrency (FCurrency, FChSign, FEnSign, FExchange, FBaseCurrency) VALUES ('人民币', '￥', 'RMB', 1, 1);

-- The payment-password device row frmPayPassword updates (no device in use).
INSERT INTO S_CobMachine (CobMachineName, Port, SignerID, SignerPwd, VerifierID, VerifierPwd, CertigierID, CertigierPwd)
  VALUES ('不使用密码器', '', '', '', '', '', '', '');
