-- Tables that the page and its libraries read
CREATE TABLE IF NOT EXISTS staffpermission (
  staffroleid INT NOT NULL,
  permissionitemid INT NOT NULL,
  PRIMARY KEY (staffroleid, permissionitemid)
);
CREATE TABLE IF NOT EXISTS shop_data (
  ShopID INT NOT NULL PRIMARY KEY,
  ShopName VARCHAR(100) NOT NULL
);
CREATE TABLE IF NOT EXISTS staffroleshop (
  StaffRoleID INT NOT NULL,
  ShopID INT NOT NULL,
  PRIMARY KEY (StaffRoleID, ShopID)
);
CREATE TABLE IF NOT EXISTS formatparam (
  LangID INT NOT NULL PRIMARY KEY,
  DateFormat VARCHAR(20) NOT NULL,
  NumberFormat VARCHAR(20) NOT NULL
);
CREATE TABLE IF NOT EXISTS requestbatch (
  BatchID INT NOT NULL,
  ShopID INT NOT NULL,
  DocumentTypeID INT NOT NULL,
  BatchNumber VARCHAR(50) NOT NULL,
  BatchDate DATETIME NOT NULL,
  BatchStatus INT NOT NULL,
  BatchNote VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (BatchID, ShopID)
);
