-- The add-in's database: the tables and columns its code names, in the plainest form that works.
-- The add-in keeps its data in an Access file; under Linux the OleDb stand-in (stubs/OleDb) opens
-- the same file with SQLite, so this schema is written for SQLite with Access's type names
-- (LONG, VARCHAR(n), MEMO, CURRENCY, DATETIME); INTEGER PRIMARY KEY AUTOINCREMENT is an AutoNumber.
-- The new-database templates Resources/BinaryResource03.bin and BinaryResource04.bin are this file
-- applied to an empty database:   sqlite3 BinaryResource03.bin < schema.sql
--
-- Table and column names are the ones in the code, placeholders included (C_b … Counter are the
-- names ColumnMetadataImporter.OpenAndSave.vb looks up). Every table the data layer loads has a primary key.

PRAGMA page_size = 1024;

-- The settings row (OpenConnection requires exactly one row). The document-number columns hold
-- the next number of each numbered record kind, the list columns the default entry of each list
-- (ColumnMetadataImporter.OpenAndSave.vb: the _detailValues/_columnValues and _columnNames collections).
CREATE TABLE C_b (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    C_c LONG, C_a LONG, C_f LONG, C_h LONG, C_k LONG, C_n LONG,
    C_e VARCHAR(50), C_ax VARCHAR(50), C_z VARCHAR(50), C_w VARCHAR(50), C_v VARCHAR(50)
);
INSERT INTO C_b (C_c, C_a, C_f, C_h, C_k, C_n, C_e, C_ax, C_z, C_w, C_v)
    VALUES (1, 1, 1, 1, 1, 1, '', '', '', '', '');

-- The other tables the data layer indexes (ColumnMetadataImporter.OpenAndSave.vb), each with the table-index
-- names the forms use for it (ColumnMetadataImporter.SchemaLookups.vb) and the columns the code names for it.
-- Where the code names no key column (its name is a blanked literal) the key is ID: text for the
-- numbered record kinds and the lists opened with LookupRecord(table, ""), an AutoNumber for the
-- tables opened with LookupRecord(table, -1).

-- C_c: customers (_c1, CustomerColumn; CustomerForm).
CREATE TABLE C_c (
    CustomerID VARCHAR(20) PRIMARY KEY, CustomerName VARCHAR(100), Category VARCHAR(50), Status LONG,
    Address VARCHAR(255), CityState VARCHAR(100), Zip VARCHAR(20), Country VARCHAR(50),
    Email VARCHAR(100), Phone VARCHAR(50), Notes MEMO
);
-- C_d: the customers' sales and CustomerEditForm's table (_31, TableId; CustomerForm.vb:98,
-- CustomerEditForm.vb:134-139).
CREATE TABLE C_d (
    ID INTEGER PRIMARY KEY AUTOINCREMENT, CustomerID VARCHAR(20), SaleDate DATETIME,
    Name VARCHAR(100), Address VARCHAR(255), CityState VARCHAR(100), ZIP VARCHAR(20), Country VARCHAR(50),
    Contact VARCHAR(100), Contact_Mobile VARCHAR(50), Client_Phone VARCHAR(50), Job_Address VARCHAR(255),
    Job_WebPage VARCHAR(255), Contact_PhoneNumber VARCHAR(50), Primary_Contact VARCHAR(100)
);
-- C_e: payment terms (_vL, PaymentTypeColumn; PaymentForm.vb:245-246, CustomFieldsForm).
CREATE TABLE C_e (
    ID VARCHAR(50) PRIMARY KEY, _WH VARCHAR(50), name VARCHAR(100), address VARCHAR(255), Job_WebPage VARCHAR(255),
    Client_Contact_Person VARCHAR(100), Contact_PhoneNumber VARCHAR(50), Contact_Mobile VARCHAR(50)
);
-- C_f: invoices (_q1, InvoiceColumn; InvoiceEditForm).
CREATE TABLE C_f (
    InvoiceId VARCHAR(20) PRIMARY KEY, Type LONG, StatusTwo LONG, Balance CURRENCY, CompanyCode VARCHAR(50),
    InvoiceDate DATETIME, ShipDate DATETIME, SalesRepName VARCHAR(50), PaymentTerm VARCHAR(50), DueDate DATETIME,
    ShipVia VARCHAR(50), OrderId VARCHAR(50), CustomerId VARCHAR(20), CustomerName VARCHAR(100),
    CustomerAddress VARCHAR(255), CustomerCityState VARCHAR(100), CustomerZip VARCHAR(20), CustomerCountry VARCHAR(50),
    CustomerEmail VARCHAR(100), CustomerPhone VARCHAR(50), ShipName VARCHAR(100), ShipAddress VARCHAR(255),
    ShipCityState VARCHAR(100), ShipZip VARCHAR(20), ShipCountry VARCHAR(50), ShipContact VARCHAR(100), Notes MEMO
);
-- C_ff (_qA); the value columns the stock handlers read from it (ColumnMetadataImporter.StockUpdates.vb).
CREATE TABLE C_ff (ID INTEGER PRIMARY KEY AUTOINCREMENT, VALUE_KEY VARCHAR(50), VALUE CURRENCY);
-- C_g: invoice lines (_IS, EntryKind; InvoiceItemForm), with the columns the stock handlers use.
CREATE TABLE C_g (
    LineId INTEGER PRIMARY KEY AUTOINCREMENT, InvoiceId VARCHAR(20), ID VARCHAR(50), Product_ID VARCHAR(50),
    Amount CURRENCY, PROCESSED LONG, VALUE_KEY VARCHAR(50), VALUE CURRENCY
);
-- C_ax: product categories (_TL, ProductCategoryColumn; ProductEditForm, CustomFieldsForm).
CREATE TABLE C_ax (
    ID VARCHAR(50) PRIMARY KEY, name VARCHAR(100), address VARCHAR(255), Job_WebPage VARCHAR(255),
    Client_Contact_Person VARCHAR(100), Contact_PhoneNumber VARCHAR(50), Contact_Mobile VARCHAR(50)
);
-- C_a: products (_us, ProductColumn; ProductEditForm).
CREATE TABLE C_a (ID VARCHAR(20) PRIMARY KEY, ProductCategory VARCHAR(50), Stock DOUBLE, IsTaxable YESNO);
-- C_z: customer categories (_4bA, CustomerCategoryColumn; CustomerForm.vb:308).
CREATE TABLE C_z (CategoryID INTEGER PRIMARY KEY AUTOINCREMENT, Category VARCHAR(50));
-- C_w: shipping options (_Y3, ShipOptionColumn).
CREATE TABLE C_w (ID INTEGER PRIMARY KEY AUTOINCREMENT);
-- C_v: sales reps (_YDA, SalesRepColumn; CustomFieldsForm).
CREATE TABLE C_v (
    ID VARCHAR(50) PRIMARY KEY, name VARCHAR(100), address VARCHAR(255), Job_WebPage VARCHAR(255),
    Client_Contact_Person VARCHAR(100), Contact_PhoneNumber VARCHAR(50), Contact_Mobile VARCHAR(50)
);
-- C_h: quotes (_pb, QuoteColumn), opened in CustomerEditForm.
CREATE TABLE C_h (
    ID VARCHAR(20) PRIMARY KEY, Name VARCHAR(100), Address VARCHAR(255), CityState VARCHAR(100), ZIP VARCHAR(20),
    Country VARCHAR(50), Contact VARCHAR(100)
);
-- C_s: payments (PaymentColumn; PaymentForm, InvoiceEditForm).
CREATE TABLE C_s (
    ID INTEGER PRIMARY KEY AUTOINCREMENT, InvoiceID VARCHAR(20), PaymentDate DATETIME, PaymentTerm VARCHAR(50),
    CheckNumber VARCHAR(50), Amount CURRENCY, AppliedAmount CURRENCY, EntryDate DATETIME, InUse LONG, Notes MEMO,
    SALE_INVOICES VARCHAR(50), IName VARCHAR(50), INotes VARCHAR(255)
);
-- C_k: purchase orders (_Su, PurchaseOrderColumn).
CREATE TABLE C_k (ID VARCHAR(20) PRIMARY KEY);
-- C_l: custom fields (_88; CustomFieldsForm).
CREATE TABLE C_l (
    ID VARCHAR(50) PRIMARY KEY, name VARCHAR(100), address VARCHAR(255), Job_WebPage VARCHAR(255),
    Client_Contact_Person VARCHAR(100), Contact_PhoneNumber VARCHAR(50), Contact_Mobile VARCHAR(50)
);
-- C_n: suppliers (SupplierColumn; SupplierEditForm).
CREATE TABLE C_n (ID VARCHAR(20) PRIMARY KEY);
-- Counter (CounterColumn).
CREATE TABLE Counter (ID INTEGER PRIMARY KEY AUTOINCREMENT);

-- The item record the stock handlers look up (ColumnMetadataImporter.StockUpdates.vb).
CREATE TABLE ITEMS (ITEM_ID VARCHAR(50) PRIMARY KEY, LOCATION_ID VARCHAR(50));

-- The comments table OpenConnection checks and would create (ColumnMetadataImporter.OpenAndSave.vb).
CREATE TABLE T_Comments (C_ax INTEGER PRIMARY KEY AUTOINCREMENT, [Time] LONG NOT NULL);

-- The columns whose presence tells OpenConnection's upgrade steps that they have run
-- (ColumnMetadataImporter.SchemaUpgrades.vb); with them in place the steps change nothing.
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
