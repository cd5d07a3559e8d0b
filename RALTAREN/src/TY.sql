-- Schema of TY.mdb, the program's database. The Jet stand-in (stubs/JetSqlite) runs this file to
-- make TY.mdb beside RALTAREN.exe when that file is missing.

-- The music list (modTable.TMUSIC_Add, MusicListen); MID is made by IDGenerator.
CREATE TABLE TMUSIC (
    MID      VARCHAR(50) NOT NULL PRIMARY KEY,
    MName    VARCHAR(255),
    MSinger  VARCHAR(255),
    MLrc     VARCHAR(255),
    MAlbum   VARCHAR(255),
    MSize    VARCHAR(50),
    MType    VARCHAR(50),
    MLocal   VARCHAR(255),
    MRemote  VARCHAR(255),
    MStatus  VARCHAR(50),
    MFlag    VARCHAR(50),
    MDate    VARCHAR(50)
);

-- Code lists (modTable.TSYS_DATA_DEFINITION_Add).
CREATE TABLE TSYS_DATA_DEFINITION (
    SDD_COL         VARCHAR(50),
    SDD_VALUE       VARCHAR(50),
    SDD_NAME        VARCHAR(255),
    SDD_ORDER       VARCHAR(50),
    SDD_DESCRIPTION VARCHAR(255)
);

-- Key counters of IDGenerator: the next key of IDF_COL is
-- IDF_PREFIX + (IDF_VALUE + IDF_STEP) padded with zeros to IDF_LENGTH + IDF_SUFFIX.
CREATE TABLE TIDF (
    IDF_COL    VARCHAR(50) NOT NULL PRIMARY KEY,
    IDF_PREFIX VARCHAR(20),
    IDF_SUFFIX VARCHAR(20),
    IDF_LENGTH INTEGER NOT NULL,
    IDF_VALUE  INTEGER NOT NULL,
    IDF_STEP   INTEGER NOT NULL
);

INSERT INTO TIDF (IDF_COL, IDF_PREFIX, IDF_SUFFIX, IDF_LENGTH, IDF_VALUE, IDF_STEP) VALUES ('MID', '', '', 8, 0, 1);
