-- YA0210 発注モニター: tables, message texts and the system-master row.
CREATE TABLE MESSAGE (MSGNO integer PRIMARY KEY, MSG1 text NOT NULL);
CREATE TABLE SYSTM (KAISYA integer PRIMARY KEY, HAJIME integer NOT NULL, SIME integer NOT NULL,
    NM text NOT NULL, ADDR1 text NOT NULL, ADDR2 text NOT NULL, TEL text NOT NULL);
CREATE TABLE TENPO (KAISYA integer, CD integer, NM text NOT NULL, PRIMARY KEY (KAISYA, CD));
CREATE TABLE BUMON (KAISYA integer, CD integer, NM text NOT NULL, PRIMARY KEY (KAISYA, CD));
CREATE TABLE MAKER (KAISYA integer, CD integer, NM text NOT NULL, PRIMARY KEY (KAISYA, CD));
CREATE TABLE TANTO (KAISYA integer, CD bigint, NM text NOT NULL, PRIMARY KEY (KAISYA, CD));
-- SOUGAKU 1: 総額仕入, else 外税仕入. CHOAI 1: a 帳合 supplier.
CREATE TABLE SIIRE (KAISYA integer, CD integer, NM text NOT NULL, SOUGAKU integer NOT NULL DEFAULT 0,
    CHOAI integer NOT NULL DEFAULT 0, PRIMARY KEY (KAISYA, CD));
-- MAIN 3 季節, 6 サイズ, 8 カラー, 999 settings (VALUE1), 701-799 size patterns (SUB = position 1-10, VALUE1 = size code).
CREATE TABLE SNAME (KAISYA integer, MAIN integer, SUB bigint, NM text NOT NULL, VALUE1 numeric NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, MAIN, SUB));
CREATE TABLE SYOHN (KAISYA integer, TENPO integer, CD bigint, NM text NOT NULL, PRIMARY KEY (KAISYA, TENPO, CD));
-- Order lines: one row per size of a slip line (MGYO), MPOS its position 1-10 in the size pattern.
-- KUBN 1 仕入 2 返品; HAHOU 0 伝票 1 ＪＣＡ 2 ＦＡＸ; TAXKUBN 1 外税 (prices DKINS/UKINS).
CREATE TABLE HACHU_M (
    KAISYA integer NOT NULL, TENPO integer NOT NULL, S_DATE integer NOT NULL, NDATE integer NOT NULL,
    KUBN integer NOT NULL, DENP integer NOT NULL, MGYO integer NOT NULL, GYO integer NOT NULL,
    SIIRE integer NOT NULL, MAKER integer NOT NULL, BUMON integer NOT NULL, TANTO bigint NOT NULL,
    HAHOU integer NOT NULL, TOKUBAI integer NOT NULL DEFAULT 0, TAXKUBN integer NOT NULL DEFAULT 0,
    ITAK integer NOT NULL DEFAULT 0, HINBAN text NOT NULL, COLOR text NOT NULL DEFAULT '',
    SIZEPAT integer NOT NULL, MPOS integer NOT NULL, SIZENO integer NOT NULL, KOSU numeric NOT NULL,
    DKIN numeric NOT NULL, UKIN numeric NOT NULL, DKINS numeric NOT NULL, UKINS numeric NOT NULL,
    KISETU integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, TENPO, S_DATE, KUBN, SIIRE, DENP, MGYO, GYO));

INSERT INTO MESSAGE (MSGNO, MSG1) VALUES
 (15, '該当するデータがありません。'),
 (17, 'エラー項目があります。内容を確認してください。'),
 (20, 'ファイルの書出しに失敗しました。'),
 (21, 'ファイルの書出しを中止しました。'),
 (22, 'ファイルの種類が違います。'),
 (23, 'ファイル名が正しくありません。'),
 (24, '印刷中です。しばらくお待ちください。'),
 (25, '印刷が終了しました。'),
 (26, 'ＣＳＶファイルを書出し中です。'),
 (27, 'ＣＳＶファイルの書出しが終了しました。'),
 (28, 'ＰＤＦファイルを作成中です。'),
 (29, 'ＰＤＦファイルの書出し先が決まりました。'),
 (37, 'データを抽出中です。しばらくお待ちください。'),
 (90, '画面定義ファイルが読み込めません。プログラムを終了します。');

INSERT INTO SYSTM (KAISYA, HAJIME, SIME, NM, ADDR1, ADDR2, TEL) VALUES
 (1, 4, 31, 'サンプル商事株式会社', '東京都千代田区丸の内１－１', 'サンプルビル３Ｆ', '03-0000-0000');
