SET sql_mode='ORACLE';
-- Sample data for H0553MT: company 1, stores 1..3.

INSERT INTO TENPO (KAISYA, CD, NM) VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '郊外店');
INSERT INTO TANTO (KAISYA, CD, NM, PASSWD, TLEVEL) VALUES (1, 1, '山田　太郎', 0, 9), (1, 2, '佐藤　花子', 1234, 1);
INSERT INTO MAKER (KAISYA, CD, NM) VALUES (1, 100, 'さくらアパレル'), (1, 200, 'ひかり衣料'), (1, 300, 'みどり靴下');
INSERT INTO BUMON (KAISYA, CD, NM, TAXNO, SIRTAX) VALUES (1, 10, '婦人衣料', 1, 1), (1, 20, '紳士衣料', 1, 1),
  (1, 30, '服飾雑貨', 1, 1);
INSERT INTO TAXMF (KAISYA, CD, NM, ZDATE, RITU1, RITU2) VALUES (1, 1, '消費税', 20191001, 8, 10);
-- 999/40 product store lock, 999/65 rounding (0 cut), 999/188 slip codes: VALUE1 price cut, VALUE2 rise.
INSERT INTO SNAME (KAISYA, MAIN, SUB, NM, VALUE1, VALUE2) VALUES (1, 999, 40, '商品店舗ロック', 0, 0),
  (1, 999, 65, '端数処理', 0, 0), (1, 999, 188, '売変処理区分', 41, 42);
INSERT INTO HINWANM (KAISYA, TENPO, CD, NM) VALUES (1, 1, 1, '１割引'), (1, 1, 2, '２割引'), (1, 1, 3, '半額');

-- Products (the same item in every store, stock differs per store).
CREATE TEMPORARY TABLE W_ITEM (CD NUMBER(13), MAKER NUMBER(6), HINBAN VARCHAR2(20), NM VARCHAR2(40),
  UKINS NUMBER(9), UKIN NUMBER(9), BUMON NUMBER(4), SIIRE NUMBER(6), KISETU NUMBER(2),
  COLONO NUMBER(4), COLOR VARCHAR2(20), SIZENO NUMBER(4), SSIZE VARCHAR2(20), Z1 NUMBER(9), Z2 NUMBER(9), Z3 NUMBER(9));
INSERT INTO W_ITEM VALUES
  (4900100000015, 100, 'A-1001', 'ブラウス', 1100, 1000, 10, 1001, 1, 1, '白', 2, 'M',  5,  3, 0),
  (4900100000022, 100, 'A-1001', 'ブラウス', 1100, 1000, 10, 1001, 1, 1, '白', 3, 'L',  2,  0, 4),
  (4900100000039, 100, 'A-1001', 'ブラウス', 1100, 1000, 10, 1001, 1, 2, '黒', 2, 'M',  7,  1, 2),
  (4900100000046, 100, 'A-1002', 'スカート', 3300, 3000, 10, 1001, 1, 3, '紺', 1, 'S',  1,  2, 3),
  (4900100000053, 100, 'A-1002', 'スカート', 3300, 3000, 10, 1001, 1, 3, '紺', 2, 'M',  0,  0, 6),
  (4900200000014, 200, 'B-200',  'シャツ',   2200, 2000, 20, 2001, 2, 1, '白', 9, 'F', 10,  5, 0),
  (4900200000021, 200, 'B-200',  'シャツ',   2200, 2000, 20, 2001, 2, 4, '青', 9, 'F',  4,  4, 4),
  (4900200000038, 200, 'B-300',  'パンツ',   4400, 4000, 20, 2001, 2, 2, '黒', 2, 'M',  3,  0, 1),
  (4900200000045, 200, 'B-300',  'パンツ',   4400, 4000, 20, 2001, 2, 2, '黒', 3, 'L',  0,  2, 2),
  (4900300000013, 300, 'S-01',   '靴下',      550,  500, 30, 3001, 0, 2, '黒', 9, 'F', 20, 12, 8),
  (4900300000020, 300, 'S-01',   '靴下',      550,  500, 30, 3001, 0, 1, '白', 9, 'F', 15,  0, 9);
INSERT INTO SYOHN (KAISYA, TENPO, CD, MAKER, HINBAN, NM, UKINS, UKIN, BUMON, ZKOSU, SIIRE, ITAK, SIRTAX,
  COLONO, SIZENO, KISETU, COLOR, SSIZE)
  SELECT 1, T.CD, W.CD, W.MAKER, W.HINBAN, W.NM, W.UKINS, W.UKIN, W.BUMON,
    CASE T.CD WHEN 1 THEN W.Z1 WHEN 2 THEN W.Z2 ELSE W.Z3 END, W.SIIRE, 0, 1,
    W.COLONO, W.SIZENO, W.KISETU, W.COLOR, W.SSIZE
  FROM W_ITEM W, TENPO T WHERE T.KAISYA = 1;
DROP TEMPORARY TABLE W_ITEM;
