-- The add-in's database: the tables and columns its code names, in the plainest form that works.
-- The add-in keeps its data in an Access file; under Linux the OleDb stand-in (stubs/OleDb) opens
-- the same file with SQLite, so this schema is written for SQLite with Access's type names
-- (LONG, VARCHAR(n), MEMO, CURRENCY, DATETIME); INTEGER PRIMARY KEY AUTOINCREMENT is an AutoNumber.
-- The new-database templates Resources/BinaryResource03.bin and BinaryResource04.bin are this file
-- applied to an empty database:   sqlite3 BinaryResource03.bin < schema.sql
--
-- Table and column names are the ones in the code, placeholders included (C_b … Counter are the
-- names ColumnMetadataImporter.8.vb looks up). Every table the data layer loads has a primary key.

PRAGMA page_size = 1024;

-- The settings row (OpenConnection requires exactly one row). The document-number columns hold
-- the next number of each numbered record kind, the list columns the default entry of each list
-- (ColumnMetadataImporter.8.vb: the _detailValues/_columnValues and _columnNames collections).
CREATE TABLE C_b (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    C_c LONG, C_a LONG, C_f LONG, C_h LONG, C_k LONG, C_n LONG,
    C_e VARCHAR(50), C_ax VARCHAR(50), C_z VARCHAR(50), C_w VARCHAR(50), C_v VARCHAR(50)
);
INSERT INTO C_b (C_c, C_a, C_f, C_h, C_k, C_n, C_e, C_ax, C_z, C_w, C_v)
    VALUES (1, 1, 1, 1, 1, 1, '', '', '', '', '');

-- The other tables the data layer indexes (ColumnMetadataImporter.8.vb).
CREATE TABLE C_c (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_d (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_e (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_f (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_ff (ID INTEGER PRIMARY KEY AUTOINCREMENT, VALUE_KEY VARCHAR(50), VALUE CURRENCY);
CREATE TABLE C_g (ID INTEGER PRIMARY KEY AUTOINCREMENT, PROCESSED LONG);
CREATE TABLE C_ax (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_a (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_z (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_w (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_v (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_h (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_s (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_k (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_l (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE C_n (ID INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE TABLE Counter (ID INTEGER PRIMARY KEY AUTOINCREMENT);

-- The item record the stock handlers look up (ColumnMetadataImporter.5.vb).
CREATE TABLE ITEMS (ITEM_ID VARCHAR(50) PRIMARY KEY, LOCATION_ID VARCHAR(50));

-- The comments table OpenConnection checks and would create (ColumnMetadataImporter.8.vb).
CREATE TABLE T_Comments (C_ax INTEGER PRIMARY KEY AUTOINCREMENT, [Time] LONG NOT NULL);

-- The columns whose presence tells OpenConnection's upgrade steps that they have run
-- (ColumnMetadataImporter.Designer.vb); with them in place the steps change nothing.
CREATE TABLE UserName (Safe VARCHAR(100));
CREATE TABLE status_sign (update_date DATETIME);
CREATE TABLE DayStart (UserID LONG, Concurr_pass_status VARCHAR(100));
CREATE TABLE FontPult2 (Model_CamOther VARCHAR(100));

-- The lists whose key sizes SpecialPriceForm reads before it creates tblSpecialPrice.
CREATE TABLE tblVendors (VendorID VARCHAR(50) PRIMARY KEY);
CREATE TABLE tblUnitLevels (UnitLevel VARCHAR(50) PRIMARY KEY);

-- The tables ArchiveForm deletes from by date.
CREATE TABLE actividad (id INTEGER PRIMARY KEY AUTOINCREMENT, projdate DATETIME);
CREATE TABLE detalle_actividad (ID INTEGER PRIMARY KEY AUTOINCREMENT, id_actividad LONG);
CREATE TABLE recurso_actividad (ID INTEGER PRIMARY KEY AUTOINCREMENT, id_actividad LONG);
CREATE TABLE planificacion (id INTEGER PRIMARY KEY AUTOINCREMENT, projdate DATETIME);
CREATE TABLE detalle_planificacion (ID INTEGER PRIMARY KEY AUTOINCREMENT, id_planificacion LONG);
