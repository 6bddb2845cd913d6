-- Sample database of customer DEMO01 for the ElroLor stand-in: the tables and columns POD6 reads,
-- with made-up rows. Flags the program tests as True are "bit" (read back as Boolean); the
-- barcode table's MasterDeliveryPoint is read as text, so it holds 0 or 1.

CREATE TABLE tblSystem (SyncDeliveries bit, CourierRequired bit, ServiceLevelRequired bit,
  PackageTypeRequired bit, SenderRequired bit, CourierIsUsed bit, ServiceLevelIsUsed bit,
  PackageTypeIsUsed bit, SenderIsUsed bit);
INSERT INTO tblSystem VALUES (1, 1, 0, 1, 0, 1, 1, 1, 1);

CREATE TABLE TBLUSER (UserID int PRIMARY KEY, Username nvarchar(50), Password nvarchar(50));
INSERT INTO TBLUSER VALUES (1, 'postman', '1234');
INSERT INTO TBLUSER VALUES (2, 'clerk', '5678');

CREATE TABLE tblPDAUserAccess (UserID int, OfficeID int);
INSERT INTO tblPDAUserAccess VALUES (1, 1);
INSERT INTO tblPDAUserAccess VALUES (2, 1);

-- Types: L location, M mail room, T tenant, U a person (a USR barcode; UserID is its user).
CREATE TABLE tbllocation (LocationID int PRIMARY KEY, FullPath nvarchar(255), LocationName nvarchar(100),
  LocationType nvarchar(1), ParentID int, OfficeID int, Map nvarchar(255), UserID nvarchar(10));
INSERT INTO tbllocation VALUES (1, 'Head Office', 'Head Office', 'L', 0, 1, NULL, NULL);
INSERT INTO tbllocation VALUES (2, 'Head Office > Post Room', 'Post Room', 'M', 1, 1, NULL, NULL);
INSERT INTO tbllocation VALUES (3, 'Head Office > Floor 1', 'Floor 1', 'L', 1, 1, NULL, NULL);
INSERT INTO tbllocation VALUES (4, 'Head Office > Floor 1 > Acme Ltd', 'Acme Ltd', 'T', 3, 1, NULL, NULL);
INSERT INTO tbllocation VALUES (5, 'Head Office > Floor 1 > Reception', 'Reception', 'L', 3, 1, NULL, NULL);
INSERT INTO tbllocation VALUES (6, 'Head Office > Postman Pat', 'Postman Pat', 'U', 1, 1, NULL, '1');
INSERT INTO tbllocation VALUES (7, 'Branch', 'Branch', 'L', 0, 2, NULL, NULL);

CREATE TABLE tblRecipient (RecipientID int PRIMARY KEY, FirstName nvarchar(50), LastName nvarchar(50),
  Location nvarchar(100), Phone nvarchar(20), Email nvarchar(100), LocationCode nvarchar(10),
  OfficeID int, Tenant nvarchar(100), BadgeNo nvarchar(20));
INSERT INTO tblRecipient VALUES (1, 'Jane', 'Smith', 'Floor 1', '555-0101', 'jane.smith@example.com', 'LOC3', 1, '', 'B10001');
INSERT INTO tblRecipient VALUES (2, 'John', 'Brown', 'Reception', '555-0102', 'john.brown@example.com', 'LOC5', 1, '', 'B10002');
INSERT INTO tblRecipient VALUES (3, 'Amy', 'Lee', 'Acme Ltd', '555-0103', 'amy.lee@example.com', 'TEN4', 1, 'Acme Ltd', 'B10003');
INSERT INTO tblRecipient VALUES (4, 'Max', 'Stone', 'Branch', '555-0104', 'max.stone@example.com', 'LOC7', 2, '', 'B10004');

CREATE TABLE tblCourier (CourierID int PRIMARY KEY, CourierName nvarchar(50));
INSERT INTO tblCourier VALUES (4, '');
INSERT INTO tblCourier VALUES (1, 'DHL');
INSERT INTO tblCourier VALUES (2, 'UPS');
INSERT INTO tblCourier VALUES (3, 'Royal Mail');

CREATE TABLE tblServiceLevel (ServiceLevelID int PRIMARY KEY, ServiceLevelName nvarchar(50));
INSERT INTO tblServiceLevel VALUES (1, 'Standard');
INSERT INTO tblServiceLevel VALUES (2, 'Next Day');

CREATE TABLE tblPackageType (PackageTypeID int PRIMARY KEY, PackageType nvarchar(50));
INSERT INTO tblPackageType VALUES (1, 'Letter');
INSERT INTO tblPackageType VALUES (2, 'Parcel');

CREATE TABLE tblSender (SenderID int PRIMARY KEY, SenderName nvarchar(50));
INSERT INTO tblSender VALUES (1, 'Online Shop');
INSERT INTO tblSender VALUES (2, 'Stationers');

CREATE TABLE tblMrp (LocationID int PRIMARY KEY, LocationName nvarchar(100));
INSERT INTO tblMrp VALUES (2, 'Post Room');

CREATE TABLE tblfailreason (FailReasonID int PRIMARY KEY, FailReason nvarchar(100));
INSERT INTO tblfailreason VALUES (1, 'Recipient absent');
INSERT INTO tblfailreason VALUES (2, 'Refused');

-- Items booked in and waiting: where they are, whom they are for and which postman carries them.
CREATE TABLE tblBarcodeLocation (BarCode nvarchar(50), Status nvarchar(20), ReceivedLocation nvarchar(10),
  CurrentLocation nvarchar(10), RecipientLocationID nvarchar(10), PackageType nvarchar(50),
  UserID nvarchar(10), UserBarcode nvarchar(10), MasterDeliveryPoint int, OfficeID int);
INSERT INTO tblBarcodeLocation VALUES ('PKG1001', 'Received', 'MRP2', 'MRP2', 'LOC3', 'Parcel', '1', 'LOC03', 0, 1);
INSERT INTO tblBarcodeLocation VALUES ('PKG1002', 'Received', 'MRP2', 'MRP2', 'LOC5', 'Letter', '1', 'LOC05', 0, 1);
INSERT INTO tblBarcodeLocation VALUES ('PKG1003', 'Received', 'MRP2', 'MRP2', 'TEN4', 'Parcel', '2', 'TEN04', 0, 1);
