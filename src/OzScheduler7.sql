-- OzScheduler7.sqlite: the empty database for DB version 7, built from this script with
--   python3 -c "import sqlite3;c=sqlite3.connect('src/OzScheduler7.sqlite');c.executescript(open('src/OzScheduler7.sql',encoding='utf-8').read());c.commit()"
-- Declared types matter to System.Data.SQLite: BOOLEAN reads back as Boolean (_ChgBool needs one),
-- DATETIME/DATE as DateTime (stored as text 'yyyy-MM-dd HH:mm:ss', so Date(col) works), INTEGER as Int64.

-- Blocks of the day. ID is ROWID (never written by the code).
CREATE TABLE 予定データ (
    ID               INTEGER PRIMARY KEY,
    開始日時         DATETIME NOT NULL,
    終了日時         DATETIME NOT NULL,
    アイテムNo       INTEGER,
    開始時動作       INTEGER,
    開始時動作データ TEXT,
    予告時間         INTEGER,
    終了時動作       INTEGER,
    終了時動作データ TEXT,
    コメント         TEXT,
    アイテム補助データ TEXT
);

-- Memos over a date range. ID is read (_MemoID) but never written.
CREATE TABLE メモデータ (
    ID     INTEGER PRIMARY KEY,
    開始日 DATE,
    終了日 DATE,
    メモNo INTEGER,
    メモ   TEXT,
    データ TEXT
);

-- Template blocks; times are HHmm integers.
CREATE TABLE 予定テンプレート (
    テンプレートNo   INTEGER,
    開始時刻         INTEGER,
    終了時刻         INTEGER,
    アイテムNo       INTEGER,
    開始時動作       INTEGER,
    開始時動作データ TEXT,
    予告時間         INTEGER,
    終了時動作       INTEGER,
    終了時動作データ TEXT,
    コメント         TEXT
);

CREATE TABLE メモテンプレート (
    テンプレートNo INTEGER,
    メモNo         INTEGER,
    メモ           TEXT,
    データ         TEXT
);

CREATE TABLE テンプレートマスター (
    テンプレートNo INTEGER,
    省略時         BOOLEAN,
    テンプレート名 TEXT
);

-- Column order is the grid order of _Make_DGV_Item (columns are addressed by index).
-- Colours are KnownColor names (Color.FromName, and the grid's colour combo lists KnownColor names).
CREATE TABLE アイテムマスター (
    アイテムNo     INTEGER PRIMARY KEY,
    アイテム名     TEXT,
    背景色         TEXT,
    文字色         TEXT,
    有効           BOOLEAN,
    読みがな       TEXT,
    補助データタイプ INTEGER,
    補助データ説明 TEXT
);

-- Fixed tasks; 時間 is HHmm, the *データ columns are comma lists.
CREATE TABLE 固定タスク (
    タスクNo   INTEGER,
    タスク名   TEXT,
    時間       INTEGER,
    動作       INTEGER,
    動作データ TEXT,
    休日       BOOLEAN,
    平日       BOOLEAN,
    月末       BOOLEAN,
    曜日       BOOLEAN,
    曜日データ TEXT,
    週次データ TEXT,
    日付       BOOLEAN,
    日付データ TEXT,
    有効       BOOLEAN
);

-- Row 99 is the change marker: 動作名称 holds 'yyyy/MM/dd HH:mm:ss' (_Chk_Dirty/_Wrt_Dirty).
CREATE TABLE 動作マスター (
    動作No   INTEGER PRIMARY KEY,
    動作名称 TEXT
);

CREATE TABLE 休日マスター (
    日付 DATE,
    名称 TEXT
);

-- 日付 is MMdd as an integer (1225).
CREATE TABLE 記念日マスター (
    日付 INTEGER,
    名称 TEXT,
    読み TEXT
);

CREATE TABLE デフォルトメモ (
    ID   INTEGER PRIMARY KEY,
    メモ TEXT
);

-- The code only updates these rows. Items 1-10 are enabled; 11-20 stay disabled, so their
-- buttons are free for the day's memos (_ReadMemo uses the buttons above _VldItemCnt).
INSERT INTO アイテムマスター VALUES
    ( 1, '項目1',  'LightSkyBlue', 'Black', 1, '', 0, ''),
    ( 2, '項目2',  'LightGreen',   'Black', 1, '', 0, ''),
    ( 3, '項目3',  'Khaki',        'Black', 1, '', 0, ''),
    ( 4, '項目4',  'LightPink',    'Black', 1, '', 0, ''),
    ( 5, '項目5',  'Plum',         'Black', 1, '', 0, ''),
    ( 6, '項目6',  'PeachPuff',    'Black', 1, '', 0, ''),
    ( 7, '項目7',  'Aquamarine',   'Black', 1, '', 0, ''),
    ( 8, '項目8',  'LightSalmon',  'Black', 1, '', 0, ''),
    ( 9, '項目9',  'Thistle',      'Black', 1, '', 0, ''),
    (10, '項目10', 'Wheat',        'Black', 1, '', 0, ''),
    (11, '', 'White', 'Black', 0, '', 0, ''),
    (12, '', 'White', 'Black', 0, '', 0, ''),
    (13, '', 'White', 'Black', 0, '', 0, ''),
    (14, '', 'White', 'Black', 0, '', 0, ''),
    (15, '', 'White', 'Black', 0, '', 0, ''),
    (16, '', 'White', 'Black', 0, '', 0, ''),
    (17, '', 'White', 'Black', 0, '', 0, ''),
    (18, '', 'White', 'Black', 0, '', 0, ''),
    (19, '', 'White', 'Black', 0, '', 0, ''),
    (20, '', 'White', 'Black', 0, '', 0, '');

INSERT INTO 動作マスター VALUES (99, '2000/01/01 00:00:00');
