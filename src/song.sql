-- Schema of song.mdb, the song database (SQLite behind the Jet stand-in in stubs/OleDb.vb).
-- Tbl_Song has the 14 columns of the first release; the program's first start adds
-- Song_LastPlay and creates the view qty_SongNew (initData). Dates are "yyyy-MM-dd HH:mm:ss".
CREATE TABLE Tbl_Singer (
    Singer_ID INTEGER PRIMARY KEY,
    Singer_Name TEXT NOT NULL DEFAULT '',
    Singer_Sex INTEGER NOT NULL DEFAULT 1,      -- 0 female, 1 male, 2 group
    Singer_Stroke INTEGER NOT NULL DEFAULT 0,
    Singer_Juyin TEXT NOT NULL DEFAULT ''
);
CREATE TABLE Tbl_Song (
    Song_ID TEXT PRIMARY KEY,                   -- the number a user types
    Song_Word INTEGER NOT NULL DEFAULT 0,
    Song_Title TEXT NOT NULL DEFAULT '',
    Song_Type INTEGER NOT NULL DEFAULT 1,       -- the language, menuLanguage n1..n9
    Song_Volume INTEGER NOT NULL DEFAULT 100,
    Song_Channel INTEGER NOT NULL DEFAULT 1,    -- 1: track 1 is music, 2: track 1 is vocal, else stereo
    Song_Singer INTEGER NOT NULL DEFAULT 0,
    Song_SingerList TEXT NOT NULL DEFAULT '',   -- singers joined by '、'
    Song_Path TEXT NOT NULL DEFAULT '',         -- '' or '<EXT>': search the SongPath folders
    Song_FileName TEXT NOT NULL DEFAULT '',
    Song_Count INTEGER NOT NULL DEFAULT 0,
    Song_CreateDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    Song_Stroke INTEGER NOT NULL DEFAULT 0,
    Song_Juyin TEXT NOT NULL DEFAULT ''
);
CREATE TABLE Tbl_Value (
    ID TEXT PRIMARY KEY,
    Value TEXT NOT NULL DEFAULT ''
);
