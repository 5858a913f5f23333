-- Sample data for the README's start command. Order dates lie around the day it is loaded.
INSERT INTO TENPO (KAISYA, CD, NM) VALUES (1, 1, '本店'), (1, 2, '駅前店');
INSERT INTO BUMON (KAISYA, CD, NM) VALUES (1, 10, '紳士服'), (1, 20, '婦人服'), (1, 30, '靴');
INSERT INTO SIIRE (KAISYA, CD, NM, SOUGAKU, CHOAI) VALUES
 (1, 100, '東京アパレル', 0, 0), (1, 200, '大阪繊維', 1, 1), (1, 300, '神戸シューズ', 0, 0);
INSERT INTO MAKER (KAISYA, CD, NM) VALUES (1, 1000, 'ブルーライン'), (1, 2000, 'サクラ'), (1, 3000, 'ウォーク');
INSERT INTO TANTO (KAISYA, CD, NM) VALUES (1, 1, '山田太郎'), (1, 42, '鈴木花子');
INSERT INTO SNAME (KAISYA, MAIN, SUB, NM, VALUE1) VALUES
 (1, 3, 1, '春夏', 0), (1, 3, 2, '秋冬', 0),
 (1, 8, 1, 'ホワイト', 0), (1, 8, 2, 'ブラック', 0), (1, 8, 3, 'ネイビー', 0),
 (1, 6, 1, 'S', 0), (1, 6, 2, 'M', 0), (1, 6, 3, 'L', 0), (1, 6, 4, 'XL', 0),
 (1, 6, 220, '22.0', 0), (1, 6, 230, '23.0', 0), (1, 6, 240, '24.0', 0), (1, 6, 250, '25.0', 0),
 (1, 6, 260, '26.0', 0),
 (1, 701, 1, 'S', 1), (1, 701, 2, 'M', 2), (1, 701, 3, 'L', 3), (1, 701, 4, 'XL', 4),
 (1, 702, 1, '22.0', 220), (1, 702, 2, '23.0', 230), (1, 702, 3, '24.0', 240), (1, 702, 4, '25.0', 250),
 (1, 702, 5, '26.0', 260);

-- Slip lines: store, days before today, kubn, slip, line, supplier, brand, department, staff,
-- hahou, tokubai, taxkubn, itak, hinban, colour, pattern, season, cost, price; then one order
-- line per size position of the pattern with a quantity.
INSERT INTO HACHU_M (KAISYA, TENPO, S_DATE, NDATE, KUBN, DENP, MGYO, GYO, SIIRE, MAKER, BUMON, TANTO,
    HAHOU, TOKUBAI, TAXKUBN, ITAK, HINBAN, COLOR, SIZEPAT, MPOS, SIZENO, KOSU, DKIN, UKIN, DKINS, UKINS, KISETU)
SELECT 1, l.tenpo, to_char(current_date - l.days, 'YYYYMMDD')::integer,
       to_char(current_date - l.days + 7, 'YYYYMMDD')::integer, l.kubn, l.denp, l.mgyo, p.pos,
       l.siire, l.maker, l.bumon, l.tanto, l.hahou, l.tokubai, l.taxkubn, l.itak, l.hinban, l.color,
       l.sizepat, p.pos, s.VALUE1::integer, l.kosu + p.pos, l.dkin, l.ukin, round(l.dkin / 1.1), round(l.ukin / 1.1), l.kisetu
FROM (VALUES
 (1, 0, 1, 10001, 1, 100, 1000, 10, 1, 0, 0, 0, 0, 'BL-1001', 'ホワイト', 701, 1, 1, 1500, 2980),
 (1, 0, 1, 10001, 2, 100, 1000, 10, 1, 0, 0, 0, 0, 'BL-1002', 'ネイビー', 701, 1, 2, 1800, 3980),
 (1, 0, 1, 10002, 1, 200, 2000, 20, 42, 1, 1, 1, 0, 'SK-2001', 'ブラック', 701, 2, 1, 2400, 4980),
 (1, 1, 2, 10003, 1, 100, 1000, 10, 1, 2, 0, 0, 1, 'BL-1001', 'ホワイト', 701, 1, 1, 1500, 2980),
 (2, 0, 1, 20001, 1, 300, 3000, 30, 42, 0, 0, 0, 0, 'WK-3001', 'ブラック', 702, 2, 1, 3200, 6800),
 (2, 0, 1, 20001, 2, 300, 3000, 30, 42, 0, 0, 0, 0, 'WK-3002', 'ホワイト', 702, 1, 2, 2900, 5800),
 (2, 2, 1, 20002, 1, 200, 2000, 20, 1, 1, 0, 1, 0, 'SK-2002', 'ネイビー', 701, 2, 3, 2600, 5400),
 (2, 5, 2, 20003, 1, 300, 3000, 30, 1, 2, 0, 0, 0, 'WK-3001', 'ブラック', 702, 2, 1, 3200, 6800)
) AS l (tenpo, days, kubn, denp, mgyo, siire, maker, bumon, tanto, hahou, tokubai, taxkubn, itak,
        hinban, color, sizepat, kisetu, kosu, dkin, ukin)
JOIN SNAME s ON s.KAISYA = 1 AND s.MAIN = l.sizepat
CROSS JOIN LATERAL (SELECT s.SUB::integer AS pos) p;
