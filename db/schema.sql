-- Tables of the data-rights module. Codes are kept in code order, so a category's parent sorts before it.
CREATE TABLE IF NOT EXISTS Person (cPsnCode varchar(30) PRIMARY KEY, cPsnName varchar(60) NOT NULL, cDepCode varchar(30) NOT NULL);
-- Customers (bVendor false) and vendors (bVendor true); cDWCCode is the category code.
CREATE TABLE IF NOT EXISTS CustomerVendor (bVendor boolean NOT NULL, cDWCode varchar(30) NOT NULL, cDWName varchar(60) NOT NULL, cDWCCode varchar(30) NOT NULL, PRIMARY KEY (bVendor, cDWCode));
CREATE TABLE IF NOT EXISTS Inventory (cInvCode varchar(30) PRIMARY KEY, cInvName varchar(60) NOT NULL, cInvCCode varchar(30) NOT NULL);
-- iType: Model.Constant.BaseRecordType (1 warehouses, 4 wage categories).
CREATE TABLE IF NOT EXISTS BaseRecord (iType int NOT NULL, cCode varchar(30) NOT NULL, cName varchar(60) NOT NULL, PRIMARY KEY (iType, cCode));
-- iType: Model.Constant.GradeBaseType (1 departments, 2 customer, 3 vendor, 7 stock categories).
CREATE TABLE IF NOT EXISTS GradeBase (iType int NOT NULL, cCode varchar(30) NOT NULL, cName varchar(60) NOT NULL, iGrade int NOT NULL, bEnd boolean NOT NULL, PRIMARY KEY (iType, cCode));
CREATE TABLE IF NOT EXISTS Users (cName varchar(30) PRIMARY KEY, bAdm boolean NOT NULL);
-- cDataPowerType: Model.Constant.DataPowerType (A01 to A11).
CREATE TABLE IF NOT EXISTS DataPower (id serial PRIMARY KEY, cDataPowerType varchar(3) NOT NULL, cUserName varchar(30) NOT NULL, cBaseCode varchar(30) NOT NULL);
CREATE TABLE IF NOT EXISTS DataPowerAll (cUserName varchar(30) NOT NULL, cDataPowerType varchar(3) NOT NULL, bAll boolean NOT NULL, PRIMARY KEY (cUserName, cDataPowerType));
