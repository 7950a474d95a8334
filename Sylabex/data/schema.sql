-- The tables of a garden file (.mdb), as the program's SQL and Item(...) calls name them.
-- Names are kept in half width: the Jet stand-in folds ＪＡＮコード to JANコード.
CREATE TABLE 菜園台帳 (菜園 INTEGER, 菜園名 TEXT, 住所 TEXT, 菜園区分 INTEGER);
CREATE TABLE 畑台帳 (畑番号 INTEGER, 畑名 TEXT, 横幅 INTEGER, 畦高 INTEGER, 畦色 INTEGER, 畝数 INTEGER);
CREATE TABLE 畝台帳 (畑番号 INTEGER, 畝番号 INTEGER, 畝幅 INTEGER, 畝高 INTEGER, 畦間 INTEGER);
CREATE TABLE 区画台帳 (連番 INTEGER PRIMARY KEY AUTOINCREMENT, 畑番号 INTEGER, 畝番号 INTEGER, 区画番号 INTEGER,
    JANコード TEXT, 開始日 INTEGER, 終了日 INTEGER, 連作間隔 INTEGER, 施肥 TEXT, 農薬 TEXT, メモ TEXT,
    陳列面 INTEGER, 積畝数 INTEGER);
CREATE TABLE 品名台帳 (JANコード TEXT, 品名 TEXT, 品名カナ TEXT, 大分類 INTEGER, 収穫日数 INTEGER, 連作間隔 INTEGER,
    提供 INTEGER, コメント TEXT, イメージ TEXT, 野菜名 TEXT, メーカー INTEGER, 横 INTEGER, 縦 INTEGER, 奥 INTEGER,
    売価 INTEGER, 原価 INTEGER, 売上数量 INTEGER, 売上金額 INTEGER, 粗利益 INTEGER, 中分類 INTEGER,
    野菜コード1 TEXT, 野菜コード2 TEXT, 野菜コード3 TEXT, 発注点 INTEGER, 発注単位 INTEGER,
    予備1 TEXT, 予備2 TEXT, 予備3 TEXT);
CREATE TABLE 大分類 (大分類 INTEGER, 大分類名 TEXT);
CREATE TABLE 中分類 (中分類 INTEGER, 中分類名 TEXT);
CREATE TABLE メーカー台帳 (メーカー INTEGER, メーカー名 TEXT);
