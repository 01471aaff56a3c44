-- Stand-in for the dealing server's database: schema and demo data for stubs/FXServer.
-- Run once by the server when its database file does not exist. Every date is relative to the
-- day the database is built; prices of the past come from the generated PriceRecord bars.
-- Declared types give the column types of query results (DECIMAL, INT, BIGINT, BOOLEAN, DATE,
-- DATETIME, TEXT). Dates are TEXT: date-only 'yyyy-MM-dd', timestamps 'yyyy-MM-dd HH:mm:ss'. Booleans are 0/1.
-- Enum-valued columns (LimitOrderType, ReachStatus, Duration) hold the enum member name.

CREATE TABLE Product (ProductName TEXT PRIMARY KEY, Seq INT, Digit INT, Price DECIMAL, High DECIMAL, Low DECIMAL,
  ContractSize DECIMAL, CrossProduct TEXT, AllowDeal BOOLEAN, BackOfficeAllowDeal BOOLEAN, AllowLimitOrder BOOLEAN,
  AllowAdvancedLimitOrder BOOLEAN, AllowOneDayLimitOrder BOOLEAN, AllowOneWeekLimitOrder BOOLEAN, TimeOut INT, Safe DECIMAL,
  MarginPerLot DECIMAL);
CREATE TABLE GroupSetting (GroupName TEXT, ProductName TEXT, Spread INT, MinLotsPerDeal DECIMAL, MaxLots DECIMAL,
  LotsMultiplier DECIMAL, LimitOrderMaxAcceptRange INT, LimitOrderMinAcceptRange INT, StopLimitAcceptRange INT,
  AllowLimitOrder BOOLEAN, AllowAdvancedLimitOrder BOOLEAN, AllowOneDayLimitOrder BOOLEAN, AllowOneWeekLimitOrder BOOLEAN,
  PRIMARY KEY (GroupName, ProductName));
CREATE TABLE InterestGroupSetting (InterestGroupName TEXT, ProductName TEXT, BuyInterest DECIMAL, SellInterest DECIMAL,
  PRIMARY KEY (InterestGroupName, ProductName));
CREATE TABLE ProductAvaliableGroupSetting (GroupName TEXT, ProductName TEXT, PRIMARY KEY (GroupName, ProductName));
CREATE TABLE SystemSetting (SystemDate DATE, LimitOrderAvaliable BOOLEAN, AdvanceLimitOrderAvaliable BOOLEAN,
  OneDayLimitOrderAvaliable BOOLEAN, OneWeekLimitOrderAvaliable BOOLEAN);
CREATE TABLE ClientUser (User_id TEXT PRIMARY KEY, Password TEXT, ClientName TEXT, Agent TEXT, GroupName TEXT,
  InterestGroupName TEXT, ProductAvaliableGroupName TEXT, PreBalance DECIMAL, InDeposit DECIMAL, OutDeposit DECIMAL,
  NetAdjust DECIMAL, PandL DECIMAL, MarginRequired DECIMAL, DayCommission DECIMAL, NightCommission DECIMAL,
  DayCommissionValue DECIMAL, NightCommissionValue DECIMAL, SettingDealLots DECIMAL, SettingDealType TEXT,
  SettingLimitBuyOrSell BOOLEAN, SettingLimitLots DECIMAL, SettingLimitType INT);
CREATE TABLE ClientUserHistory (User_id TEXT, SystemDate DATE, Agent TEXT, PreBalance DECIMAL, InDeposit DECIMAL,
  OutDeposit DECIMAL, NetAdjust DECIMAL, PandL DECIMAL, Interest DECIMAL, FloatingPandL DECIMAL,
  DayCommissionValue DECIMAL, NightCommissionValue DECIMAL, MarginRequired DECIMAL, PRIMARY KEY (User_id, SystemDate));
CREATE TABLE "Transaction" (TransactionNumber BIGINT PRIMARY KEY, User_id TEXT, Product TEXT, BuyorSell BOOLEAN,
  Lots DECIMAL, NonSettledLots DECIMAL, Price DECIMAL, LotsPrice DECIMAL, SystemDate DATE, TransactionDate DATETIME,
  TransactionType TEXT, IsCancel BOOLEAN, StopLossLimitNumber BIGINT, StopProfitLimitNumber BIGINT,
  StopLoss DECIMAL, StopProfit DECIMAL);
CREATE TABLE TransactionNonSettledHistory (SystemDate DATE, TransactionNumber BIGINT, NonSettledLots DECIMAL,
  Price DECIMAL, Interest DECIMAL, FloatPandL DECIMAL, PRIMARY KEY (SystemDate, TransactionNumber));
CREATE TABLE SettledPosition (BuyTransactionNumber BIGINT, SellTransactionNumber BIGINT, BuyOrSellLater BOOLEAN,
  Lots DECIMAL, LotsEndPrice DECIMAL, DayCommission DECIMAL, NightCommission DECIMAL, PandL DECIMAL, SystemDate DATE);
CREATE TABLE LimitOrder (LimitOrderNumber BIGINT PRIMARY KEY, User_id TEXT, Product TEXT, BuyorSell BOOLEAN,
  Lots DECIMAL, UpperLimit DECIMAL, LowerLimit DECIMAL, StopLossLimit DECIMAL, StopProfitLimit DECIMAL,
  LimitOrderType TEXT, ReachStatus TEXT, Duration TEXT, PlaceDate DATETIME, UpdateDate DATETIME, DeleteDate DATETIME,
  ReachedDate1 DATETIME, ReachedDate2 DATETIME, PliqTransactionNumber BIGINT, FinalTransactionNumber BIGINT);
CREATE TABLE MessageToClient (MessageNumber BIGINT PRIMARY KEY, User_id TEXT, Subject TEXT, SendDate DATE, MainText TEXT);
CREATE TABLE MarginCutLots (Product TEXT, BuyLots DECIMAL, SellLots DECIMAL, NetLots DECIMAL, CutPrice DECIMAL);
CREATE TABLE PriceRecord (ProductName TEXT, Period TEXT, PriceDate DATETIME, OpenAsk DECIMAL, HighAsk DECIMAL,
  LowAsk DECIMAL, CloseAsk DECIMAL, OpenBid DECIMAL, HighBid DECIMAL, LowBid DECIMAL, CloseBid DECIMAL,
  PRIMARY KEY (ProductName, Period, PriceDate));

-- Point size, contract size, margin and the rate turning one unit of the quote currency into
-- account currency (USD), through the product's CrossProduct at its current price.
CREATE VIEW ProductCalc AS
  SELECT p.ProductName, p.Digit, 1.0 / (CASE p.Digit WHEN 0 THEN 1 WHEN 1 THEN 10 WHEN 2 THEN 100 WHEN 3 THEN 1000
    WHEN 4 THEN 10000 ELSE 100000 END) AS Point, p.ContractSize, p.MarginPerLot,
    CASE WHEN IFNULL(p.CrossProduct, '') = '' THEN 1.0 WHEN substr(p.CrossProduct, 1, 3) = 'USD' THEN 1.0 / c.Price
      ELSE c.Price END AS Rate
  FROM Product p LEFT JOIN Product c ON c.ProductName = p.CrossProduct;
CREATE VIEW DayBar AS
  SELECT ProductName, date(PriceDate) AS Day, OpenBid AS Open, CloseBid AS Close FROM PriceRecord WHERE Period = 'OneDay';

INSERT INTO Product VALUES
  ('EURUSD', 1, 4, 1.0852, 0, 0, 100000, '', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('USDJPY', 2, 2, 151.24, 0, 0, 100000, 'USDJPY', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('GBPUSD', 3, 4, 1.2683, 0, 0, 100000, '', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('USDCHF', 4, 4, 0.8947, 0, 0, 100000, 'USDCHF', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('AUDUSD', 5, 4, 0.6551, 0, 0, 100000, '', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('AUDJPY', 6, 2, 99.08, 0, 0, 100000, 'USDJPY', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('EURCHF', 7, 4, 0.9709, 0, 0, 100000, 'USDCHF', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('EURJPY', 8, 2, 164.13, 0, 0, 100000, 'USDJPY', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('GBPJPY', 9, 2, 191.82, 0, 0, 100000, 'USDJPY', 1, 1, 1, 1, 1, 1, 10, 40, 1000),
  ('USDCAD', 10, 4, 1.3618, 0, 0, 100000, 'USDCAD', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('EURGBP', 11, 4, 0.8556, 0, 0, 100000, 'GBPUSD', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('NZDUSD', 12, 4, 0.6012, 0, 0, 100000, '', 1, 1, 1, 1, 1, 1, 10, 30, 1000),
  ('LLGUSD', 13, 2, 2345.60, 0, 0, 100, '', 1, 1, 1, 1, 1, 1, 8, 300, 2000),
  ('LLSUSD', 14, 3, 29.450, 0, 0, 5000, '', 1, 1, 1, 1, 1, 1, 8, 300, 1500),
  ('LKGRMB', 15, 2, 545.80, 0, 0, 1000, '', 1, 1, 1, 0, 1, 0, 8, 300, 5000);

INSERT INTO GroupSetting VALUES
  ('A', 'EURUSD', 3, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'USDJPY', 3, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'GBPUSD', 4, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'USDCHF', 4, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'AUDUSD', 4, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'AUDJPY', 5, 0.1, 30, 0.1, 500, 15, 15, 1, 1, 1, 1),
  ('A', 'EURCHF', 5, 0.1, 30, 0.1, 500, 15, 15, 1, 1, 1, 1),
  ('A', 'EURJPY', 5, 0.1, 30, 0.1, 500, 15, 15, 1, 1, 1, 1),
  ('A', 'GBPJPY', 7, 0.1, 30, 0.1, 600, 20, 20, 1, 1, 1, 1),
  ('A', 'USDCAD', 5, 0.1, 50, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'EURGBP', 4, 0.1, 30, 0.1, 400, 10, 10, 1, 1, 1, 1),
  ('A', 'NZDUSD', 5, 0.1, 30, 0.1, 500, 10, 10, 1, 1, 1, 1),
  ('A', 'LLGUSD', 50, 0.1, 50, 0.1, 5000, 100, 100, 1, 1, 1, 1),
  ('A', 'LLSUSD', 40, 0.1, 50, 0.1, 3000, 50, 50, 1, 1, 1, 1),
  ('A', 'LKGRMB', 80, 1, 10, 1, 3000, 80, 80, 1, 0, 1, 0);
INSERT INTO GroupSetting SELECT 'B', ProductName, Spread + (Spread + 1) / 2, MinLotsPerDeal, MaxLots / 2, LotsMultiplier,
  LimitOrderMaxAcceptRange, LimitOrderMinAcceptRange * 2, StopLimitAcceptRange * 2, AllowLimitOrder, 0,
  AllowOneDayLimitOrder, AllowOneWeekLimitOrder FROM GroupSetting WHERE GroupName = 'A';

INSERT INTO InterestGroupSetting VALUES
  ('IG1', 'EURUSD', -4.20, 1.10), ('IG1', 'USDJPY', 6.80, -12.50), ('IG1', 'GBPUSD', -3.10, 0.60),
  ('IG1', 'USDCHF', 5.20, -11.00), ('IG1', 'AUDUSD', -1.50, -2.20), ('IG1', 'AUDJPY', 3.90, -9.60),
  ('IG1', 'EURCHF', 1.20, -6.30), ('IG1', 'EURJPY', 2.10, -8.40), ('IG1', 'GBPJPY', 4.40, -11.80),
  ('IG1', 'USDCAD', 1.80, -6.90), ('IG1', 'EURGBP', -2.70, 0.40), ('IG1', 'NZDUSD', -1.10, -2.60),
  ('IG1', 'LLGUSD', -5.60, 2.10), ('IG1', 'LLSUSD', -2.40, 0.80), ('IG1', 'LKGRMB', -3.00, 1.00);
INSERT INTO ProductAvaliableGroupSetting VALUES ('LLG', 'LLGUSD'), ('LLG', 'LLSUSD');
INSERT INTO SystemSetting VALUES (date('now', 'localtime'), 1, 1, 1, 1);

-- 300 bars per product and period, walking back from the current price (bar 0 is the current one).
WITH RECURSIVE Per(Period, F, Secs) AS (VALUES ('OneMin', 0.0002, 60), ('FiveMin', 0.0004, 300),
    ('FifteenMin', 0.0007, 900), ('ThirtyMin', 0.001, 1800), ('OneHour', 0.0014, 3600), ('OneDay', 0.006, 0),
    ('OneWeek', 0.013, 0), ('OneMonth', 0.028, 0)),
  W(ProductName, Digit, Period, F, Secs, K, C, O) AS (
    SELECT p.ProductName, p.Digit, Per.Period, Per.F, Per.Secs, 0, p.Price,
      round(p.Price * (1 + Per.F * (abs(random()) % 2001 - 1000) / 1000.0), p.Digit) FROM Product p, Per
    UNION ALL
    SELECT ProductName, Digit, Period, F, Secs, K + 1, O, round(O * (1 + F * (abs(random()) % 2001 - 1000) / 1000.0), Digit)
    FROM W WHERE K < 299),
  X AS MATERIALIZED (SELECT W.*, round(max(O, C) * (1 + F * (abs(random()) % 1000) / 2000.0), Digit) AS H,
      round(min(O, C) * (1 - F * (abs(random()) % 1000) / 2000.0), Digit) AS L,
      CASE Period WHEN 'OneDay' THEN datetime(date('now', 'localtime', '-' || K || ' day'))
        WHEN 'OneWeek' THEN datetime(date('now', 'localtime', '-6 day', 'weekday 1', '-' || (7 * K) || ' day'))
        WHEN 'OneMonth' THEN datetime(date('now', 'localtime', 'start of month', '-' || K || ' month'))
        ELSE datetime(CAST(strftime('%s', 'now', 'localtime') AS INTEGER) / Secs * Secs - K * Secs, 'unixepoch') END AS D
    FROM W)
INSERT INTO PriceRecord SELECT ProductName, Period, D, O, H, L, C, O, H, L, C FROM X;
UPDATE Product SET
  High = (SELECT HighBid FROM PriceRecord r WHERE r.ProductName = Product.ProductName AND r.Period = 'OneDay' AND r.PriceDate = datetime(date('now', 'localtime'))),
  Low = (SELECT LowBid FROM PriceRecord r WHERE r.ProductName = Product.ProductName AND r.Period = 'OneDay' AND r.PriceDate = datetime(date('now', 'localtime')));

-- PreBalance here is the balance ten days ago; it is rolled forward below.
INSERT INTO ClientUser VALUES
  ('demo', 'demo', 'Demo Trader', 'AG01', 'A', 'IG1', 'LLG', 100000, 2000, 0, 0, 0, 0, 5, 8, 0, 0, 1, 'NewStatus1', 1, 1, 0),
  ('demo2', 'demo2', 'Second Demo', 'AG02', 'B', 'IG1', 'LLG', 50000, 0, 500, 0, 0, 0, 4, 6, 0, 0, 2, 'Pliq', 0, 2, 2);

-- Deals: d = days ago, tm = time of day (minutes ago for today), side O/C = at the day's open/close.
WITH v(n, u, pr, bs, lots, d, tm, ty, side) AS (VALUES
    (1001, 'demo', 'LLGUSD', 1, 1, 9, '09:42:10', 'Auto', 'O'), (1002, 'demo', 'LLGUSD', 0, 1, 8, '15:05:32', 'Pliq', 'C'),
    (1003, 'demo', 'LLSUSD', 0, 3, 7, '10:11:05', 'New', 'O'), (1004, 'demo', 'LLSUSD', 1, 3, 5, '16:40:51', 'Pliq', 'C'),
    (1005, 'demo', 'EURUSD', 1, 2, 6, '08:30:17', 'New', 'O'), (1006, 'demo', 'EURUSD', 0, 2, 4, '14:22:48', 'Pliq', 'C'),
    (1007, 'demo', 'GBPUSD', 0, 1, 4, '09:15:00', 'New', 'O'), (1008, 'demo', 'GBPUSD', 1, 1, 3, '11:48:29', 'Pliq', 'C'),
    (1009, 'demo', 'LLGUSD', 0, 1, 2, '10:02:44', 'New', 'O'), (1010, 'demo', 'LLGUSD', 1, 1, 1, '13:37:12', 'Pliq', 'C'),
    (1011, 'demo', 'LLGUSD', 1, 2, 6, '11:20:03', 'New', 'O'),
    (1012, 'demo', 'LLSUSD', 0, 5, 3, '09:55:41', 'New', 'O'), (1013, 'demo', 'LLSUSD', 1, 2, 1, '15:12:09', 'Pliq', 'C'),
    (1014, 'demo', 'EURUSD', 1, 1, 2, '12:08:36', 'New', 'O'),
    (1015, 'demo', 'USDJPY', 0, 2, 1, '10:44:57', 'New', 'O'),
    (1016, 'demo', 'LLGUSD', 1, 1, 0, '75', 'New', 'O'),
    (1017, 'demo', 'LLSUSD', 1, 2, 0, '50', 'New', 'O'), (1018, 'demo', 'LLSUSD', 0, 2, 0, '20', 'Pliq', 'C'),
    (2001, 'demo2', 'EURUSD', 0, 3, 4, '10:30:00', 'New', 'O'),
    (2002, 'demo2', 'LLGUSD', 1, 1, 2, '14:10:27', 'New', 'O'),
    (2003, 'demo2', 'LLSUSD', 1, 2, 5, '09:05:13', 'New', 'O'), (2004, 'demo2', 'LLSUSD', 0, 2, 3, '16:01:55', 'Pliq', 'C'),
    (2005, 'demo2', 'USDCHF', 1, 1, 0, '40', 'New', 'O'))
INSERT INTO "Transaction" (TransactionNumber, User_id, Product, BuyorSell, Lots, NonSettledLots, Price, LotsPrice,
  SystemDate, TransactionDate, TransactionType, IsCancel)
SELECT n, u, pr, bs, lots, lots, px, lots * px, date('now', 'localtime', '-' || d || ' day'),
  CASE WHEN d = 0 THEN datetime('now', 'localtime', '-' || tm || ' minute')
    ELSE date('now', 'localtime', '-' || d || ' day') || ' ' || tm END, ty, 0
FROM (SELECT v.*, round(CASE side WHEN 'O' THEN b.Open ELSE b.Close END
    + (CASE WHEN bs = 1 THEN g.Spread - g.Spread / 2 ELSE -(g.Spread / 2) END) * c.Point, c.Digit) AS px
  FROM v JOIN ClientUser cu ON cu.User_id = v.u JOIN GroupSetting g ON g.GroupName = cu.GroupName AND g.ProductName = v.pr
    JOIN ProductCalc c ON c.ProductName = v.pr
    JOIN DayBar b ON b.ProductName = v.pr AND b.Day = date('now', 'localtime', '-' || v.d || ' day'));

-- Settled pairs (later = 1: the buy closed the position).
WITH v(b, s, later) AS (VALUES (1001, 1002, 0), (1004, 1003, 1), (1005, 1006, 0), (1008, 1007, 1), (1010, 1009, 1),
    (1013, 1012, 1), (1017, 1018, 0), (2003, 2004, 0))
INSERT INTO SettledPosition
SELECT v.b, v.s, v.later, cl.Lots, cl.Lots * cl.Price,
  CASE WHEN op.SystemDate = cl.SystemDate THEN cl.Lots * cu.DayCommission ELSE 0 END,
  CASE WHEN op.SystemDate = cl.SystemDate THEN 0 ELSE cl.Lots * cu.NightCommission END,
  round((sl.Price - bu.Price) * cl.Lots * c.ContractSize * c.Rate, 2), cl.SystemDate
FROM v JOIN "Transaction" bu ON bu.TransactionNumber = v.b JOIN "Transaction" sl ON sl.TransactionNumber = v.s
  JOIN "Transaction" cl ON cl.TransactionNumber = CASE v.later WHEN 1 THEN v.b ELSE v.s END
  JOIN "Transaction" op ON op.TransactionNumber = CASE v.later WHEN 1 THEN v.s ELSE v.b END
  JOIN ClientUser cu ON cu.User_id = bu.User_id JOIN ProductCalc c ON c.ProductName = bu.Product;
UPDATE "Transaction" SET NonSettledLots = Lots - IFNULL((SELECT SUM(sp.Lots) FROM SettledPosition sp
  WHERE sp.BuyTransactionNumber = "Transaction".TransactionNumber OR sp.SellTransactionNumber = "Transaction".TransactionNumber), 0);

-- Limit orders: pending, pending with stops, a stop loss on 1011, one filled (made 1001), one cancelled.
WITH v(n, u, pr, bs, lots, up, lo, sl, sp, ty, st, du, pd, pliq, fin) AS (VALUES
    (5001, 'demo', 'LLGUSD', 1, 1, NULL, -2000, NULL, NULL, 'AutoNewPliq', 'Price1ReachedandPrice1NotReached', 'GoodTillCancel', 1, NULL, NULL),
    (5002, 'demo', 'LLSUSD', 0, 2, 400, NULL, 700, -200, 'NewPliq', 'Price1ReachedandPrice1NotReached', 'GoodTillCancel', 0, NULL, NULL),
    (5003, 'demo', 'LLGUSD', 0, 2, NULL, -1500, NULL, NULL, 'PliqLimitOrder', 'T_WaitingToBeReached', 'T_GoodTillCancel', 5, 1011, NULL),
    (5004, 'demo', 'LLGUSD', 1, 1, NULL, 0, NULL, NULL, 'AutoNewPliq', 'Reached', 'GoodTillCancel', 10, NULL, 1001),
    (5005, 'demo', 'LLSUSD', 1, 1, 800, NULL, NULL, NULL, 'AutoNewPliq', 'Deleted', 'GoodTillCancel', 3, NULL, NULL),
    (5006, 'demo2', 'LLGUSD', 0, 1, 2500, NULL, NULL, NULL, 'AutoNewPliq', 'Price1ReachedandPrice1NotReached', 'GoodTillCancel', 1, NULL, NULL))
INSERT INTO LimitOrder
SELECT n, u, pr, bs, v.lots, round(p.Price + up * c.Point, c.Digit),
  CASE WHEN fin IS NULL THEN round(p.Price + lo * c.Point, c.Digit) ELSE t.Price END,
  round(p.Price + sl * c.Point, c.Digit), round(p.Price + sp * c.Point, c.Digit), ty, st, du,
  CASE WHEN pd = 0 THEN datetime('now', 'localtime', '-35 minute') ELSE date('now', 'localtime', '-' || pd || ' day') || ' 09:30:00' END,
  CASE st WHEN 'Deleted' THEN date('now', 'localtime', '-2 day') || ' 10:12:40' WHEN 'Reached' THEN t.TransactionDate END,
  CASE st WHEN 'Deleted' THEN date('now', 'localtime', '-2 day') || ' 10:12:40' END,
  t.TransactionDate, NULL, pliq, fin
FROM v JOIN Product p ON p.ProductName = v.pr JOIN ProductCalc c ON c.ProductName = v.pr
  LEFT JOIN "Transaction" t ON t.TransactionNumber = v.fin;
UPDATE "Transaction" SET StopLossLimitNumber = 5003, StopLoss = (SELECT LowerLimit FROM LimitOrder WHERE LimitOrderNumber = 5003)
  WHERE TransactionNumber = 1011;

-- Daily history of open positions: lots open that evening, closing price, accrued interest, floating P&L.
WITH RECURSIVE days(k) AS (SELECT 1 UNION ALL SELECT k + 1 FROM days WHERE k < 10),
  op AS (SELECT t.*, date('now', 'localtime', '-' || k || ' day') AS Day FROM "Transaction" t, days
    WHERE t.SystemDate <= date('now', 'localtime', '-' || k || ' day') AND NOT EXISTS (SELECT 1 FROM SettledPosition sp
      WHERE (sp.BuyOrSellLater = 1 AND sp.BuyTransactionNumber = t.TransactionNumber)
         OR (sp.BuyOrSellLater = 0 AND sp.SellTransactionNumber = t.TransactionNumber))),
  ol AS (SELECT op.*, op.Lots - IFNULL((SELECT SUM(sp.Lots) FROM SettledPosition sp WHERE sp.SystemDate <= op.Day
      AND (sp.BuyTransactionNumber = op.TransactionNumber OR sp.SellTransactionNumber = op.TransactionNumber)), 0) AS OpenLots
    FROM op)
INSERT INTO TransactionNonSettledHistory
SELECT ol.Day, ol.TransactionNumber, ol.OpenLots, b.Close,
  round((julianday(ol.Day) - julianday(ol.SystemDate) + 1) * ol.OpenLots * CASE WHEN ol.BuyorSell THEN ig.BuyInterest ELSE ig.SellInterest END, 2),
  round((b.Close - ol.Price) * CASE WHEN ol.BuyorSell THEN 1 ELSE -1 END * ol.OpenLots * c.ContractSize * c.Rate, 2)
FROM ol JOIN DayBar b ON b.ProductName = ol.Product AND b.Day = ol.Day JOIN ProductCalc c ON c.ProductName = ol.Product
  JOIN ClientUser cu ON cu.User_id = ol.User_id
  JOIN InterestGroupSetting ig ON ig.InterestGroupName = cu.InterestGroupName AND ig.ProductName = ol.Product
WHERE ol.OpenLots > 0;

-- Account history for each of the last ten days, from the cash movements below and the rows above.
WITH RECURSIVE days(k) AS (SELECT 1 UNION ALL SELECT k + 1 FROM days WHERE k < 10),
  cash(u, k, i, o, a) AS (VALUES ('demo', 10, 20000, 0, 0), ('demo', 6, 0, 3000, 0), ('demo', 3, 5000, 0, -120),
    ('demo2', 9, 10000, 0, 0), ('demo2', 2, 0, 1500, 35)),
  h AS (SELECT cu.User_id AS u, cu.Agent, days.k, date('now', 'localtime', '-' || days.k || ' day') AS Day FROM ClientUser cu, days),
  sp AS (SELECT s.*, t.User_id FROM SettledPosition s JOIN "Transaction" t ON t.TransactionNumber = s.BuyTransactionNumber),
  tn AS (SELECT n.*, t.User_id, CASE WHEN t.BuyorSell THEN ig.BuyInterest ELSE ig.SellInterest END AS Rate, c.MarginPerLot
    FROM TransactionNonSettledHistory n JOIN "Transaction" t ON t.TransactionNumber = n.TransactionNumber
      JOIN ClientUser cu ON cu.User_id = t.User_id JOIN ProductCalc c ON c.ProductName = t.Product
      JOIN InterestGroupSetting ig ON ig.InterestGroupName = cu.InterestGroupName AND ig.ProductName = t.Product)
INSERT INTO ClientUserHistory
SELECT h.u, h.Day, h.Agent, 0,
  IFNULL((SELECT i FROM cash WHERE cash.u = h.u AND cash.k = h.k), 0),
  IFNULL((SELECT o FROM cash WHERE cash.u = h.u AND cash.k = h.k), 0),
  IFNULL((SELECT a FROM cash WHERE cash.u = h.u AND cash.k = h.k), 0),
  IFNULL((SELECT SUM(PandL) FROM sp WHERE sp.User_id = h.u AND sp.SystemDate = h.Day), 0),
  IFNULL((SELECT round(SUM(NonSettledLots * Rate), 2) FROM tn WHERE tn.User_id = h.u AND tn.SystemDate = h.Day), 0),
  IFNULL((SELECT SUM(FloatPandL) FROM tn WHERE tn.User_id = h.u AND tn.SystemDate = h.Day), 0),
  IFNULL((SELECT SUM(DayCommission) FROM sp WHERE sp.User_id = h.u AND sp.SystemDate = h.Day), 0),
  IFNULL((SELECT SUM(NightCommission) FROM sp WHERE sp.User_id = h.u AND sp.SystemDate = h.Day), 0),
  IFNULL((SELECT SUM(NonSettledLots * MarginPerLot) FROM tn WHERE tn.User_id = h.u AND tn.SystemDate = h.Day), 0)
FROM h;
UPDATE ClientUserHistory SET PreBalance = (SELECT PreBalance FROM ClientUser cu WHERE cu.User_id = ClientUserHistory.User_id)
  + IFNULL((SELECT SUM(InDeposit - OutDeposit + NetAdjust + PandL - DayCommissionValue - NightCommissionValue)
    FROM ClientUserHistory h2 WHERE h2.User_id = ClientUserHistory.User_id AND h2.SystemDate < ClientUserHistory.SystemDate), 0);
UPDATE ClientUser SET
  PreBalance = PreBalance + (SELECT IFNULL(SUM(InDeposit - OutDeposit + NetAdjust + PandL - DayCommissionValue - NightCommissionValue), 0)
    FROM ClientUserHistory h WHERE h.User_id = ClientUser.User_id),
  PandL = (SELECT IFNULL(SUM(s.PandL), 0) FROM SettledPosition s JOIN "Transaction" t ON t.TransactionNumber = s.BuyTransactionNumber
    WHERE t.User_id = ClientUser.User_id AND s.SystemDate = date('now', 'localtime')),
  DayCommissionValue = (SELECT IFNULL(SUM(s.DayCommission), 0) FROM SettledPosition s JOIN "Transaction" t ON t.TransactionNumber = s.BuyTransactionNumber
    WHERE t.User_id = ClientUser.User_id AND s.SystemDate = date('now', 'localtime')),
  NightCommissionValue = (SELECT IFNULL(SUM(s.NightCommission), 0) FROM SettledPosition s JOIN "Transaction" t ON t.TransactionNumber = s.BuyTransactionNumber
    WHERE t.User_id = ClientUser.User_id AND s.SystemDate = date('now', 'localtime')),
  MarginRequired = (SELECT IFNULL(SUM(t.NonSettledLots * c.MarginPerLot), 0) FROM "Transaction" t
    JOIN ProductCalc c ON c.ProductName = t.Product WHERE t.User_id = ClientUser.User_id AND t.IsCancel = 0);

INSERT INTO MessageToClient VALUES
  (1, NULL, 'Holiday trading hours', date('now', 'localtime', '-6 day'), 'Precious metals close one hour early on Friday; forex trading is not affected.'),
  (2, NULL, 'Margin requirement for LLGUSD', date('now', 'localtime', '-1 day'), 'From next week the margin per lot of London gold rises to 2500 USD.'),
  (3, 'demo', 'Deposit received', date('now', 'localtime'), 'Your deposit of 2000.00 USD has been credited to your account today.'),
  (4, 'demo2', 'Withdrawal processed', date('now', 'localtime', '-2 day'), 'Your withdrawal of 1500.00 USD has been sent to your bank.');
