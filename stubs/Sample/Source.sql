-- Host data: one sample source company, kept as the source program keeps it (see SampleData.vb). The maker
-- runs this on SQLite with the company database attached as comp, its year databases as y2024 (the year the
-- sample imports) and y2025 (a later year whose configuration differs from the target). Dates are text
-- 'yyyy-MM-dd HH:mm:ss' and yes/no values -1/0, as the ADODB stand-in keeps them; each table has the columns
-- the import tool reads.

-- Company database (db.BDS): the name FrmLoadCompany lists, the users the sign-in checks.
CREATE TABLE comp.Company (Name TEXT COLLATE NOCASE);
INSERT INTO comp.Company VALUES ('Sample Busy Co');
CREATE TABLE comp.Users (Name TEXT COLLATE NOCASE, Password TEXT);
INSERT INTO comp.Users VALUES ('Admin', 'busy');

-- Year database (db12024.bds).
CREATE TABLE y2024.Company (Name TEXT COLLATE NOCASE, FYBegin DATETIME, EnableGST BIT, ItemLevelMC BIT, NonPartyBillByBill BIT);
INSERT INTO y2024.Company VALUES ('Sample Busy Co', '2024-04-01 00:00:00', -1, 0, 0);

CREATE TABLE y2024.Master1 (Code INTEGER, MasterType INTEGER, Name TEXT COLLATE NOCASE DEFAULT '', Alias TEXT DEFAULT '',
  PrintName TEXT DEFAULT '', ParentGrp INTEGER DEFAULT 0, HSNCode TEXT DEFAULT '',
  C1 TEXT DEFAULT '', C2 TEXT DEFAULT '', C3 TEXT DEFAULT '', C4 TEXT DEFAULT '', C5 TEXT DEFAULT '', C6 TEXT DEFAULT '',
  CM1 INTEGER DEFAULT 0, CM2 INTEGER DEFAULT 0, CM3 INTEGER DEFAULT 0, CM4 INTEGER DEFAULT 0, CM5 INTEGER DEFAULT 0,
  CM6 INTEGER DEFAULT 0, CM7 INTEGER DEFAULT 0, CM8 INTEGER DEFAULT 0, CM9 INTEGER DEFAULT 0, CM10 INTEGER DEFAULT 0,
  CM11 INTEGER DEFAULT 0, I1 INTEGER DEFAULT 0, I2 INTEGER DEFAULT 0, I3 INTEGER DEFAULT 0, I4 INTEGER DEFAULT 0,
  I5 INTEGER DEFAULT 0, I6 INTEGER DEFAULT 0, I7 INTEGER DEFAULT 0, I8 INTEGER DEFAULT 0, I14 INTEGER DEFAULT 0,
  D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D4 DOUBLE DEFAULT 0, D9 DOUBLE DEFAULT 0,
  D10 DOUBLE DEFAULT 0, D11 DOUBLE DEFAULT 0, D16 DOUBLE DEFAULT 0, D17 DOUBLE DEFAULT 0, D21 DOUBLE DEFAULT 0,
  D22 DOUBLE DEFAULT 0, D23 DOUBLE DEFAULT 0, B1 BIT DEFAULT 0, B2 BIT DEFAULT 0, B3 BIT DEFAULT 0, B4 BIT DEFAULT 0,
  B5 BIT DEFAULT 0, B6 BIT DEFAULT 0, B9 BIT DEFAULT 0, B10 BIT DEFAULT 0, B11 BIT DEFAULT 0, B12 BIT DEFAULT 0,
  B13 BIT DEFAULT 0, B14 BIT DEFAULT 0, B15 BIT DEFAULT 0, B16 BIT DEFAULT 0, B17 BIT DEFAULT 0, B18 BIT DEFAULT 0,
  B19 BIT DEFAULT 0, B20 BIT DEFAULT 0, B21 BIT DEFAULT 0, B22 BIT DEFAULT 0, B25 BIT DEFAULT 0, B26 BIT DEFAULT 0,
  B28 BIT DEFAULT 0, B31 BIT DEFAULT 0, B35 BIT DEFAULT 0, B36 BIT DEFAULT 0, B37 BIT DEFAULT 0);
-- Account groups (1); a ParentGrp of 0 is a primary group.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, ParentGrp) VALUES
  (101, 1, 'Current Assets', 'Current Assets', 0), (102, 1, 'Sundry Debtors', 'Sundry Debtors', 101),
  (103, 1, 'Sundry Creditors', 'Sundry Creditors', 0), (104, 1, 'Cash-in-hand', 'Cash-in-hand', 101),
  (105, 1, 'Bank Accounts', 'Bank Accounts', 101), (106, 1, 'Sales Accounts', 'Sales Accounts', 0),
  (107, 1, 'Purchase Accounts', 'Purchase Accounts', 0), (108, 1, 'Duties & Taxes', 'Duties & Taxes', 0),
  (109, 1, 'Expenses (Indirect)', 'Expenses (Indirect)', 0);
-- Accounts (2): B2 bill by bill, I1/I2 credit days, I5 tax type (2 registered dealer), CM3 salesman, CM6/CM7
-- default sale/purchase type.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, ParentGrp, B2, I1, I2, I5, CM3, CM6, CM7) VALUES
  (201, 2, 'Cash', 'Cash', 104, 0, 0, 0, 0, 0, 0, 0), (202, 2, 'State Bank', 'State Bank', 105, 0, 0, 0, 0, 0, 0, 0),
  (203, 2, 'Alpha Traders', 'Alpha Traders', 102, -1, 0, 30, 2, 1101, 1001, 0),
  (204, 2, 'Beta Supplies', 'Beta Supplies', 103, -1, 15, 0, 2, 0, 0, 1002),
  (205, 2, 'Sales', 'Sales', 106, 0, 0, 0, 0, 0, 0, 0), (206, 2, 'Purchase', 'Purchase', 107, 0, 0, 0, 0, 0, 0, 0),
  (207, 2, 'CGST', 'CGST', 108, 0, 0, 0, 0, 0, 0, 0), (208, 2, 'SGST', 'SGST', 108, 0, 0, 0, 0, 0, 0, 0),
  (209, 2, 'IGST', 'IGST', 108, 0, 0, 0, 0, 0, 0, 0), (210, 2, 'Rent', 'Rent', 109, 0, 0, 0, 0, 0, 0, 0),
  (211, 2, 'Freight Charges', 'Freight Charges', 109, 0, 0, 0, 0, 0, 0, 0);
-- Item group (5), units (8; C2-C4 the GST return, e-way bill and e-invoice unit names), material centre group
-- (10) and material centre (11; CM2 stock account, B1 shown in the balance sheet).
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, ParentGrp, C2, C3, C4, B1) VALUES
  (301, 5, 'General Goods', 'General Goods', 0, '', '', '', 0), (401, 8, 'Pcs', 'Pcs', 0, 'PCS-PIECES', 'PCS', 'PCS', 0),
  (402, 8, 'Box', 'Box', 0, 'BOX-BOX', 'BOX', 'BOX', 0), (701, 10, 'Stores', 'Stores', 0, '', '', '', 0),
  (601, 11, 'Main Store', 'Main Store', 701, '', '', '', -1);
-- Items (6): CM1/CM2 main/alternate unit, D1 units per alternate unit, D2 MRP, D3 sale and D4 purchase price,
-- CM3/CM4 sales/purchase account, CM8 tax category.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, ParentGrp, HSNCode, CM1, CM2, CM3, CM4, CM8, D1, D2, D3, D4) VALUES
  (501, 6, 'Widget', 'Widget', 301, '8471', 401, 402, 205, 206, 801, 10, 120, 100, 80),
  (502, 6, 'Gadget', 'Gadget', 301, '8473', 401, 0, 205, 206, 801, 0, 300, 250, 200);
-- Bill sundry (9): I1 0 additive, I3 2 on the gross value, CM1/CM2 special sale/purchase account.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, I1, I3, B1, B2, CM1, CM2) VALUES
  (901, 9, 'Freight', 'Freight', 0, 2, -1, -1, 211, 211);
-- Tax category (25; I1 1 goods, rates in MasterSupport), sale (13) and purchase (14) types (D1 CGST = IGST and
-- D4 SGST rate, CM1 goods account, CM7/CM8/CM10 CGST/SGST/IGST accounts, C1 invoice heading, B18 local).
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, I1) VALUES (801, 25, 'GST 18%', 'GST 18%', 1);
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, D1, D4, CM1, CM7, CM8, CM10, C1, B18) VALUES
  (1001, 13, 'GST Local Sale', 'GST Local Sale', 9, 9, 205, 207, 208, 209, 'Tax Invoice', -1),
  (1002, 14, 'GST Local Purchase', 'GST Local Purchase', 9, 9, 206, 207, 208, 209, 'Purchase Invoice', -1);
-- Salesman (19; D1 commission, I1 1 per cent of value) and bill of material (15; makes one Gadget from two Widgets
-- in Main Store: CM1 item, CM2 unit, CM3/CM4 centres, D1 quantity; consumption in MasterSupport).
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName, D1, I1, CM1, CM2, CM3, CM4) VALUES
  (1101, 19, 'Ravi Kumar', 'Ravi Kumar', 2, 1, 0, 0, 0, 0), (1201, 15, 'Gadget Kit', 'Gadget Kit', 1, 0, 502, 401, 601, 601);
-- Voucher series (MasterType 251, the type FrmLogin hands GetVchConfigXML): the tool drops the first two
-- characters of the name, so each stands for the target's series 'Main' of its voucher type.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName) VALUES (1301, 251, 'SLMain', 'SLMain'),
  (1302, 251, 'PUMain', 'PUMain'), (1303, 251, 'RCMain', 'RCMain'), (1304, 251, 'PYMain', 'PYMain'), (1305, 251, 'JRMain', 'JRMain');
-- Country and state, found by name only.
INSERT INTO y2024.Master1 (Code, MasterType, Name, PrintName) VALUES (1401, 55, 'India', 'India'), (1402, 56, 'Delhi', 'Delhi');

CREATE TABLE y2024.MasterAddressInfo (MasterCode INTEGER, Address1 TEXT DEFAULT '', Address2 TEXT DEFAULT '',
  Address3 TEXT DEFAULT '', Address4 TEXT DEFAULT '', OF1 TEXT DEFAULT '', OF2 TEXT DEFAULT '', OF3 TEXT DEFAULT '',
  OF4 TEXT DEFAULT '', OF5 TEXT DEFAULT '', OF6 TEXT DEFAULT '', OF7 TEXT DEFAULT '', OF8 TEXT DEFAULT '',
  OF9 TEXT DEFAULT '', OF10 TEXT DEFAULT '', PinCode TEXT DEFAULT '', Email TEXT DEFAULT '', Mobile TEXT DEFAULT '',
  TelNo TEXT DEFAULT '', WhatsAppNo TEXT DEFAULT '', DlNo TEXT DEFAULT '', DlNo2 TEXT DEFAULT '', LST TEXT DEFAULT '',
  TinNo TEXT DEFAULT '', ST37 TEXT DEFAULT '', ITPan TEXT DEFAULT '', ITWARd TEXT DEFAULT '', Contact TEXT DEFAULT '',
  GSTNo TEXT DEFAULT '', Transport TEXT DEFAULT '', Station TEXT DEFAULT '', Accno TEXT DEFAULT '', C3 TEXT DEFAULT '',
  C4 TEXT DEFAULT '', C5 TEXT DEFAULT '', CountryCodeLong INTEGER DEFAULT 0, StateCodeLong INTEGER DEFAULT 0,
  CityCodeLong INTEGER DEFAULT 0, Distance DOUBLE DEFAULT 0);
INSERT INTO y2024.MasterAddressInfo (MasterCode, Address1, Address2, PinCode, Email, Mobile, GSTNo, ITPan, Contact, Transport, Station, CountryCodeLong, StateCodeLong) VALUES
  (203, '12 Market Road', 'New Delhi', '110001', 'alpha@example.com', '9800000001', '07AAAAA0000A1Z5', 'AAAAA0000A', 'Anil', 'City Transport', 'Delhi', 1401, 1402),
  (204, '4 Mill Lane', 'New Delhi', '110002', 'beta@example.com', '9800000002', '07BBBBB0000B1Z5', 'BBBBB0000B', 'Bina', '', 'Delhi', 1401, 1402),
  (601, '1 Godown Street', 'New Delhi', '110003', '', '', '', '', '', '', '', 0, 0),
  (1101, '', '', '', 'ravi@example.com', '9800000003', '', '', '', '', '', 0, 0);

-- Opening balances (accounts: D1 this year, D4 last year, negative = debit; items: D1 value, D2 alternate and
-- D3 main quantity) and item stock per material centre (Tran4: D1/D2 quantities, D3 value).
CREATE TABLE y2024.Folio1 (MasterCode INTEGER, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D4 DOUBLE DEFAULT 0);
INSERT INTO y2024.Folio1 VALUES (203, -5000, 0, 0, -5000), (204, 3000, 0, 0, 3000), (201, -10000, 0, 0, 0), (501, 1962.50, 5, 50, 0);
CREATE TABLE y2024.Tran4 (MasterCode1 INTEGER, MasterCode2 INTEGER, SrNo INTEGER, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0);
INSERT INTO y2024.Tran4 VALUES (501, 601, 1, 50, 5, 1962.50);

-- MasterSupport: tax rates (row dated up to 2000 the base rates D1 CGST, D8 SGST, D2 IGST; later rows dated
-- rates), the bill of material's consumption (I1 2: CM1 item, D1 quantity, CM2 unit) and item stock levels
-- (MasterType 6, I1 above 900: CM1 centre, D1 minimum, D2 maximum, D3 reorder quantity).
CREATE TABLE y2024.MasterSupport (MasterCode INTEGER, MasterType INTEGER DEFAULT 0, Date DATETIME, I1 INTEGER DEFAULT 0,
  I2 INTEGER DEFAULT 0, I3 INTEGER DEFAULT 0, I4 INTEGER DEFAULT 0, I5 INTEGER DEFAULT 0, CM1 INTEGER DEFAULT 0,
  CM2 INTEGER DEFAULT 0, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D7 DOUBLE DEFAULT 0,
  D8 DOUBLE DEFAULT 0, D9 DOUBLE DEFAULT 0, D10 DOUBLE DEFAULT 0, D11 DOUBLE DEFAULT 0, D13 DOUBLE DEFAULT 0,
  B1 BIT DEFAULT 0, B3 BIT DEFAULT 0);
INSERT INTO y2024.MasterSupport (MasterCode, MasterType, Date, I1, I2, CM1, CM2, D1, D2, D3, D8) VALUES
  (801, 25, '1999-12-31 00:00:00', 0, 0, 0, 0, 9, 18, 0, 9), (801, 25, '2024-04-01 00:00:00', 0, 0, 0, 0, 9, 18, 0, 9),
  (1201, 15, NULL, 2, 1, 501, 401, 2, 0, 0, 0), (501, 6, NULL, 901, 0, 601, 0, 10, 100, 20, 0);

-- Vouchers (Tran1): a sale (9), a purchase (2), a receipt (14), a payment (19) and a journal (16). MasterCode1
-- party, MasterCode2 material centre, CM1 sale/purchase type, CM4 salesman, CM5 currency (0 = base), D1 set to
-- Stamp once imported.
CREATE TABLE y2024.Tran1 (VchCode INTEGER, VchType INTEGER, VchSeriesCode INTEGER, Date DATETIME, VchNo TEXT DEFAULT '',
  MasterCode1 INTEGER DEFAULT 0, MasterCode2 INTEGER DEFAULT 0, CM1 INTEGER DEFAULT 0, CM4 INTEGER DEFAULT 0,
  CM5 INTEGER DEFAULT 0, CurConRate DOUBLE DEFAULT 1, VchAmtBaseCur DOUBLE DEFAULT 0, GSTRecType INTEGER DEFAULT 0,
  GSTRepBasis INTEGER DEFAULT 0, TranType INTEGER DEFAULT 0, StockUpdationDate DATETIME, BrokerageMode INTEGER DEFAULT 0,
  Brokerage DOUBLE DEFAULT 0, BrokerageAmt DOUBLE DEFAULT 0, D1 DOUBLE DEFAULT 0, Stamp DOUBLE DEFAULT 0);
INSERT INTO y2024.Tran1 (VchCode, VchType, VchSeriesCode, Date, VchNo, MasterCode1, MasterCode2, CM1, CM4, VchAmtBaseCur, StockUpdationDate, BrokerageMode, Brokerage, BrokerageAmt, Stamp) VALUES
  (1, 9, 1301, '2024-05-10 00:00:00', '1', 203, 601, 1001, 1101, 1280, '2024-05-10 00:00:00', 1, 2, 20, 101),
  (2, 2, 1302, '2024-04-20 00:00:00', 'P-1', 204, 601, 1002, 0, 1888, '2024-04-20 00:00:00', 0, 0, 0, 102),
  (3, 14, 1303, '2024-06-01 00:00:00', 'R-1', 203, 0, 0, 0, 1280, '2024-06-01 00:00:00', 0, 0, 0, 103),
  (4, 19, 1304, '2024-06-05 00:00:00', 'PY-1', 204, 0, 0, 0, 1888, '2024-06-05 00:00:00', 0, 0, 0, 104),
  (5, 16, 1305, '2024-06-30 00:00:00', 'J-1', 210, 0, 0, 0, 5000, '2024-06-30 00:00:00', 0, 0, 0, 105);

-- Voucher lines (Tran2): RecType 1 account lines (Value1 negative = debit; I2 instrument, C2 its number),
-- 2 item lines (Value1/Value2 main/alternate quantity, negative when goods go out; CM3 unit; D4 list and D2 net
-- price, D3 alternate price, D5 amount with tax and Value3 without, D14/D34 CGST/SGST amount) and 3 bill sundries
-- (Value3 amount).
CREATE TABLE y2024.Tran2 (VchCode INTEGER, RecType INTEGER, SrNo INTEGER, MasterCode1 INTEGER DEFAULT 0,
  MasterCode2 INTEGER DEFAULT 0, CM3 INTEGER DEFAULT 0, Value1 DOUBLE DEFAULT 0, Value2 DOUBLE DEFAULT 0,
  Value3 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D4 DOUBLE DEFAULT 0, D5 DOUBLE DEFAULT 0,
  D14 DOUBLE DEFAULT 0, D34 DOUBLE DEFAULT 0, I2 INTEGER DEFAULT 0, C2 TEXT DEFAULT '', ShortNar TEXT DEFAULT '');
INSERT INTO y2024.Tran2 (VchCode, RecType, SrNo, MasterCode1, MasterCode2, CM3, Value1, Value2, Value3, D2, D3, D4, D5, D14, D34) VALUES
  (1, 2, 1, 501, 601, 401, -10, -1, 1000, 100, 1000, 100, 1180, 90, 90),
  (2, 2, 1, 501, 601, 401, 20, 2, 1600, 80, 800, 80, 1888, 144, 144);
INSERT INTO y2024.Tran2 (VchCode, RecType, SrNo, MasterCode1, Value3) VALUES (1, 3, 1, 901, 100);
INSERT INTO y2024.Tran2 (VchCode, RecType, SrNo, MasterCode1, Value1, I2, C2, ShortNar) VALUES
  (3, 1, 1, 203, 1280, 0, '', 'Against bill 1'), (3, 1, 2, 202, -1280, 1, 'CHQ-1001', ''),
  (4, 1, 1, 204, -1888, 0, '', 'Against bill B-77'), (4, 1, 2, 201, 1888, 0, '', ''),
  (5, 1, 1, 210, -5000, 0, '', 'Rent for June'), (5, 1, 2, 201, 5000, 0, '', '');

-- Bill references (Tran3 RecType 1; VchType 1 with VchCode 0 are opening bills; Method 1 new, 2 against) and
-- batches (RecType 2, none here).
CREATE TABLE y2024.Tran3 (VchCode INTEGER DEFAULT 0, VchType INTEGER DEFAULT 0, RecType INTEGER, MasterCode1 INTEGER DEFAULT 0,
  MasterCode2 INTEGER DEFAULT 0, ItemSrNo INTEGER DEFAULT 0, SrNo INTEGER DEFAULT 0, Method INTEGER DEFAULT 0,
  No TEXT DEFAULT '', Date DATETIME, DueDate DATETIME, MfgDate DATETIME, Value1 DOUBLE DEFAULT 0,
  Value2 DOUBLE DEFAULT 0, Balance2 DOUBLE DEFAULT 0, Balance3 DOUBLE DEFAULT 0, NewrefAmount DOUBLE DEFAULT 0,
  Narration TEXT DEFAULT '', BrokerCode INTEGER DEFAULT 0, Status INTEGER DEFAULT 0);
INSERT INTO y2024.Tran3 (VchCode, VchType, RecType, MasterCode1, ItemSrNo, SrNo, Method, No, Date, DueDate, Value1, NewrefAmount) VALUES
  (0, 1, 1, 203, 0, 1, 1, 'OB-1', '2024-03-15 00:00:00', '2024-04-14 00:00:00', -5000, -5000),
  (0, 1, 1, 204, 0, 1, 1, 'OB-2', '2024-03-20 00:00:00', '2024-04-04 00:00:00', 3000, 3000),
  (1, 9, 1, 203, 1, 1, 1, '1', '2024-05-10 00:00:00', '2024-06-09 00:00:00', -1280, -1280),
  (2, 2, 1, 204, 1, 1, 1, 'B-77', '2024-04-20 00:00:00', '2024-05-05 00:00:00', 1888, 1888),
  (3, 14, 1, 203, 1, 1, 2, '1', '2024-05-10 00:00:00', '2024-06-09 00:00:00', 1280, 0),
  (4, 19, 1, 204, 1, 1, 2, 'B-77', '2024-04-20 00:00:00', '2024-05-05 00:00:00', -1888, 0);

-- GST summary of the item lines (LocType 0 local: TaxRate/TaxAmt CGST, TaxRate1/TaxAmt1 SGST).
CREATE TABLE y2024.VchGSTSumItemWise (VchCode INTEGER, ItemSrNo INTEGER, PartyCode INTEGER DEFAULT 0,
  PartyStateCode INTEGER DEFAULT 0, LocType INTEGER DEFAULT 0, OrgVchNo TEXT DEFAULT '', OrgVchDate TEXT DEFAULT '',
  TaxableAmt DOUBLE DEFAULT 0, TaxRate DOUBLE DEFAULT 0, TaxRate1 DOUBLE DEFAULT 0, TaxAmt DOUBLE DEFAULT 0,
  TaxAmt1 DOUBLE DEFAULT 0, D1 DOUBLE DEFAULT 0, HSNCode TEXT DEFAULT '', CM1 INTEGER DEFAULT 0, I1 INTEGER DEFAULT 0,
  I3 INTEGER DEFAULT 0, Vchno TEXT DEFAULT '', VchDate DATETIME);
INSERT INTO y2024.VchGSTSumItemWise (VchCode, ItemSrNo, PartyCode, PartyStateCode, TaxableAmt, TaxRate, TaxRate1, TaxAmt, TaxAmt1, HSNCode, CM1, I3, Vchno, VchDate) VALUES
  (1, 1, 203, 1402, 1000, 9, 9, 90, 90, '8471', 401, 10, '1', '2024-05-10 00:00:00'),
  (2, 1, 204, 1402, 1600, 9, 9, 144, 144, '8471', 401, 10, 'P-1', '2024-04-20 00:00:00');

CREATE TABLE y2024.VchOtherInfo (VchCode INTEGER, OF1 TEXT DEFAULT '', OF2 TEXT DEFAULT '', OF3 TEXT DEFAULT '',
  OF4 TEXT DEFAULT '', OF5 TEXT DEFAULT '', OF6 TEXT DEFAULT '', OF7 TEXT DEFAULT '', OF8 TEXT DEFAULT '',
  OF9 TEXT DEFAULT '', OF10 TEXT DEFAULT '', OF11 TEXT DEFAULT '', OF12 TEXT DEFAULT '', OF13 TEXT DEFAULT '',
  OF14 TEXT DEFAULT '', OF15 TEXT DEFAULT '', OF16 TEXT DEFAULT '', OF17 TEXT DEFAULT '', OF18 TEXT DEFAULT '',
  OF19 TEXT DEFAULT '', OF20 TEXT DEFAULT '', Narration1 TEXT DEFAULT '', Narration2 TEXT DEFAULT '',
  PurchaseBillNo TEXT DEFAULT '', PurchaseBillDate DATETIME, Transport TEXT DEFAULT '', VehicleNo TEXT DEFAULT '',
  GrNO TEXT DEFAULT '', PinCode TEXT DEFAULT '', EWayBillDate DATETIME);
INSERT INTO y2024.VchOtherInfo (VchCode, Narration1, PurchaseBillNo, PurchaseBillDate, Transport, VehicleNo, GrNO, PinCode, EWayBillDate) VALUES
  (1, 'Ten widgets to Alpha', '', NULL, 'City Transport', 'DL01AB1234', 'GR-1', '110001', '2024-05-10 00:00:00'),
  (2, 'Twenty widgets from Beta', 'B-77', '2024-04-19 00:00:00', '', '', '', '', NULL),
  (5, 'June rent', '', NULL, '', '', '', '', NULL);

CREATE TABLE y2024.BillingDet (VchCode INTEGER, TypeOfDealer INTEGER DEFAULT 0, PartyName TEXT DEFAULT '',
  Address1 TEXT DEFAULT '', Address2 TEXT DEFAULT '', Address3 TEXT DEFAULT '', Address4 TEXT DEFAULT '',
  StateCode INTEGER DEFAULT 0, MobileNo TEXT DEFAULT '', Email TEXT DEFAULT '', ITPan TEXT DEFAULT '',
  GSTNo TEXT DEFAULT '', AdharNo TEXT DEFAULT '');
INSERT INTO y2024.BillingDet (VchCode, TypeOfDealer, PartyName, Address1, Address2, StateCode, MobileNo, GSTNo) VALUES
  (1, 1, 'Alpha Traders', '12 Market Road', 'New Delhi', 1402, '9800000001', '07AAAAA0000A1Z5');
CREATE TABLE y2024.ItemDesc (VchCode INTEGER, SrNo INTEGER, Desc1 TEXT DEFAULT '', Desc2 TEXT DEFAULT '',
  Desc3 TEXT DEFAULT '', Desc4 TEXT DEFAULT '', Desc5 TEXT DEFAULT '', Desc6 TEXT DEFAULT '', Desc7 TEXT DEFAULT '',
  Desc8 TEXT DEFAULT '', Desc9 TEXT DEFAULT '', Desc10 TEXT DEFAULT '');
INSERT INTO y2024.ItemDesc (VchCode, SrNo, Desc1) VALUES (1, 1, 'Blue finish');

-- Tables the tool reads that this sample leaves empty: GST payments, item parameters and serial numbers, and
-- point-of-sale settlement.
CREATE TABLE y2024.GSTInfo (VchCode INTEGER, Date DATETIME, CGSTAmt DOUBLE DEFAULT 0, SGSTAmt DOUBLE DEFAULT 0,
  IGSTAmt DOUBLE DEFAULT 0, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D6 DOUBLE DEFAULT 0,
  D7 DOUBLE DEFAULT 0, D8 DOUBLE DEFAULT 0, D11 DOUBLE DEFAULT 0, D12 DOUBLE DEFAULT 0, D13 DOUBLE DEFAULT 0,
  ChallanNo TEXT DEFAULT '', ChallanDate TEXT DEFAULT '', ChequeNo TEXT DEFAULT '', ChequeDate TEXT DEFAULT '',
  BankName TEXT DEFAULT '', BankCode INTEGER DEFAULT 0);
CREATE TABLE y2024.ItemParamDet (VchCode INTEGER DEFAULT 0, VchType INTEGER DEFAULT 0, VchItemSn INTEGER DEFAULT 0,
  ItemCode INTEGER DEFAULT 0, MCCode INTEGER DEFAULT 0, SrNo INTEGER DEFAULT 0, Date DATETIME, Value1 DOUBLE DEFAULT 0,
  Value2 DOUBLE DEFAULT 0, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0, D3 DOUBLE DEFAULT 0, D4 DOUBLE DEFAULT 0,
  D5 DOUBLE DEFAULT 0, C1 TEXT DEFAULT '', C2 TEXT DEFAULT '', C3 TEXT DEFAULT '', BCN TEXT DEFAULT '');
CREATE TABLE y2024.ItemSerialNo (VchCode INTEGER DEFAULT 0, VchType INTEGER DEFAULT 0, VchItemSN INTEGER DEFAULT 0,
  ItemCode INTEGER DEFAULT 0, MCCode INTEGER DEFAULT 0, GridSN INTEGER DEFAULT 0, Date DATETIME,
  SerialNo TEXT DEFAULT '', Value1 DOUBLE DEFAULT 0, Value2 DOUBLE DEFAULT 0, D1 DOUBLE DEFAULT 0, D2 DOUBLE DEFAULT 0,
  D3 DOUBLE DEFAULT 0);
CREATE TABLE y2024.PosDet (VchCode INTEGER, CashAccCode INTEGER DEFAULT 0, CCAccCode1 INTEGER DEFAULT 0,
  CCAccCode2 INTEGER DEFAULT 0, CCAccCode3 INTEGER DEFAULT 0, ChequeAccCode INTEGER DEFAULT 0, CashAmt DOUBLE DEFAULT 0,
  CCAmt1 DOUBLE DEFAULT 0, CCAmt2 DOUBLE DEFAULT 0, CCAmt3 DOUBLE DEFAULT 0, ChequeAmt DOUBLE DEFAULT 0,
  Cashnarr TEXT DEFAULT '', CCnarr1 TEXT DEFAULT '', CCnarr2 TEXT DEFAULT '', CCnarr3 TEXT DEFAULT '',
  Chequenarr TEXT DEFAULT '');

-- The later year (db12025.bds) keeps item-level material centres, which the target does not: a configuration
-- mismatch. It has no vouchers.
CREATE TABLE y2025.Company (Name TEXT COLLATE NOCASE, FYBegin DATETIME, EnableGST BIT, ItemLevelMC BIT, NonPartyBillByBill BIT);
INSERT INTO y2025.Company VALUES ('Sample Busy Co', '2025-04-01 00:00:00', -1, -1, 0);
CREATE TABLE y2025.Master1 AS SELECT * FROM y2024.Master1;
CREATE TABLE y2025.Tran1 AS SELECT * FROM y2024.Tran1 WHERE 0;
