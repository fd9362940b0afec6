-- IMD Template\Sample Plan.cnn: the CN (Consultant Navigator) plan template that File > New copies
-- into a new plan file. Besides the tables of every plan (the section tree, the question and
-- sample answer texts, the workbook, the header and footer settings, the master report
-- templates), it holds what the Profiles screen (FrontNavigator) and the subscription forms read
-- and the program does not create itself: the profiles with their unique IDs and per-profile
-- tables, the categories, the resource folder and the sale items the profiles are sold as.
-- @Workbook is the sample workbook that MakeDatabases.vb makes (sheet Budget).

-- The tree: top-level groups (PNodeID 0) holding questions (RTF) and worksheets (WS). The
-- 'Available Sheets' group is not shown; every visible sheet of the workbook needs a WS node.
CREATE TABLE TreeNodes (NodeID INTEGER NOT NULL PRIMARY KEY, NodeName TEXT(255), Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(10), Hidden INTEGER, AllowSampTx INTEGER, HideWS INTEGER, GrpFilterID INTEGER, ReadOnlyTx BIT, NodeNameInst TEXT(255));
INSERT INTO TreeNodes (NodeID, NodeName, Depth, NodeOrder, PNodeID, NodeType) VALUES
    (1, 'Available Sheets', 0, 1, 0, 'Group'),
    (2, 'Client Situation', 0, 2, 0, 'Group'),
    (3, 'Background', 1, 1, 2, 'RTF'),
    (4, 'Key Issues', 1, 2, 2, 'RTF'),
    (5, 'Recommendations', 0, 3, 0, 'Group'),
    (6, 'Actions', 1, 1, 5, 'RTF'),
    (7, 'Financials', 0, 4, 0, 'Group'),
    (8, 'Budget', 1, 1, 7, 'WS');

CREATE TABLE DefaultText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO DefaultText (NodeID, Question, Answer) VALUES
    (3, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 What does the client''s business do, and how did it get where it is?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 A family-owned wholesaler of garden supplies, trading for 18 years from two depots.\par}'),
    (4, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Which issues did the client ask you to look at?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Falling margins, slow-paying customers and no plan for the owners'' retirement.\par}'),
    (6, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 What do you recommend, who does it and by when?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Review prices by March; the finance manager chases debts over 60 days every week.\par}');
CREATE TABLE UserText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO UserText (NodeID, Question, Answer) SELECT NodeID, Question, '' FROM DefaultText;

CREATE TABLE SpreadSheet (ID INTEGER NOT NULL PRIMARY KEY, ExcelFile OLEOBJECT, ExcelFileName TEXT(100));
INSERT INTO SpreadSheet (ID, ExcelFile, ExcelFileName) VALUES (1, @Workbook, 'Sample Plan.xls');

CREATE TABLE HDRFTRPgNum (ID INTEGER NOT NULL PRIMARY KEY, Item TEXT(50), InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER);
INSERT INTO HDRFTRPgNum (ID, Item, InsChecked, InsText, CompanyFormat) VALUES
    (1, 'Header', 1, 'Report Prepared For:', 1),
    (2, 'Footer', 1, 'Copyright. All Rights Reserved.', 4),
    (3, 'PageNum', 1, NULL, NULL);

CREATE TABLE MasterRTFContent (FileID INTEGER NOT NULL PRIMARY KEY, FileName TEXT(255), FileOrder INTEGER, Content OLEOBJECT, Included BIT, SecGroup TEXT(100), Hidden INTEGER);
INSERT INTO MasterRTFContent (FileID, FileName, FileOrder, Content, Included, SecGroup) VALUES
    (1, 'Title.rtf', 1, CAST('{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\qc\f0\fs48 Consulting Report\par}' || char(0) AS BLOB), 1, 'Group 1');

-- The profiles (kinds of engagement). UniqueID is the module key that sub.dat's SubsInfo and
-- activation go by; SaleItemID is the sale item the profile is sold as (none yet for succession
-- planning, which the Price Manager can put in a new one).
CREATE TABLE Profile (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT, Hidden BIT, UniqueID TEXT(100), SaleItemID TEXT(50), Description MEMO);
INSERT INTO Profile (ProfileID, ProfileName, ProfileOrder, DefaultProfile, Hidden, UniqueID, SaleItemID, Description) VALUES
    (1, 'Business Health Check', 1, 0, 0, 'HC', 'SI1', 'A first look at the whole business.'),
    (2, 'Succession Planning', 2, 0, 0, 'SP', NULL, 'Handing the business on.'),
    (3, 'Marketing Review', 3, 0, 0, 'MR', 'SI2', 'Markets, customers and prices.');

-- Each profile's own order and visibility of the sections, report templates and header/footer.
CREATE TABLE TreeNodesInst (NodeID INTEGER NOT NULL, NodeOrder INTEGER, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (NodeID, ProfileID));
INSERT INTO TreeNodesInst (NodeID, NodeOrder, Hidden, ProfileID) SELECT NodeID, NodeOrder, 0, ProfileID FROM TreeNodes, Profile;
CREATE TABLE MasterRTFContentInst (FileID INTEGER NOT NULL, FileOrder INTEGER, Included BIT, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (FileID, ProfileID));
INSERT INTO MasterRTFContentInst (FileID, FileOrder, Included, ProfileID) SELECT FileID, FileOrder, Included, ProfileID FROM MasterRTFContent, Profile;
CREATE TABLE HDRFTRPgNumInst (ID INTEGER NOT NULL, Item TEXT(50) NOT NULL, InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (ID, ProfileID));
INSERT INTO HDRFTRPgNumInst (ID, Item, InsChecked, InsText, CompanyFormat, ProfileID) SELECT ID, Item, InsChecked, InsText, CompanyFormat, ProfileID FROM HDRFTRPgNum, Profile;

-- The Profiles screen: its tables are kept when NewNavigationAssocTables marks them as current.
-- The first category button lists Strategy's profiles and resources, Display All the resource
-- root; the initial assessment lists the health check, the client's workflow starts empty.
CREATE TABLE NewNavigationAssocTables (NewNavigationAssocTablesID AUTOINCREMENT PRIMARY KEY);
CREATE TABLE Category (CategoryID AUTOINCREMENT PRIMARY KEY, CategoryName TEXT(200), CategoryOrder INTEGER, ImageFileName TEXT(200), ImageFile OLEOBJECT, ResourceSubPath TEXT(200));
INSERT INTO Category (CategoryID, CategoryName, CategoryOrder, ResourceSubPath) VALUES
    (1, 'Strategy', 1, 'Resources\Strategy'),
    (2, 'Marketing', 2, 'Resources\Marketing');
CREATE TABLE ProfileCategory (ProfileCategoryID AUTOINCREMENT PRIMARY KEY, ProfileID INTEGER, CategoryID INTEGER);
INSERT INTO ProfileCategory (ProfileID, CategoryID) VALUES (1, 1), (2, 1), (3, 2);
CREATE TABLE InitialClientAssessment (InitialClientAssessmentID AUTOINCREMENT PRIMARY KEY, ProfileID INTEGER);
INSERT INTO InitialClientAssessment (ProfileID) VALUES (1);
CREATE TABLE ClientWorkFlow (ClientWorkFlowID AUTOINCREMENT PRIMARY KEY, ProfileID INTEGER);
CREATE TABLE ResourceRootDirPath (ResourceRootDirPathID AUTOINCREMENT PRIMARY KEY, DirPath MEMO);
INSERT INTO ResourceRootDirPath (DirPath) VALUES ('Resources');

-- The modules are sold by subscription (SubsVersion marks the plan so): a profile opens once
-- sub.dat holds it as activated, or in author mode.
CREATE TABLE SubsVersion (Version INTEGER);
INSERT INTO SubsVersion (Version) VALUES (1);
CREATE TABLE PriceGroups (PriceGroupID TEXT(50), PriceGroupName TEXT(50), Price INTEGER);
INSERT INTO PriceGroups (PriceGroupID, PriceGroupName, Price) VALUES ('PG1', 'A', 495), ('PG2', 'B', 295);
CREATE TABLE SaleItems (SaleItemID TEXT(50), SaleItemName TEXT(100), PriceGroupID TEXT(50));
INSERT INTO SaleItems (SaleItemID, SaleItemName, PriceGroupID) VALUES ('SI1', 'Strategy Pack', 'PG1'), ('SI2', 'Marketing Pack', 'PG2');
CREATE TABLE ResourceFiles (ResourceFilesID AUTOINCREMENT PRIMARY KEY, ResTitle TEXT(100), ResFilePath MEMO, UniqueID TEXT(50), SaleItemID TEXT(50), Description MEMO);
INSERT INTO ResourceFiles (ResTitle, ResFilePath, UniqueID, SaleItemID, Description) VALUES
    ('Marketing Kit', 'Resources\Marketing', 'MK', 'SI2', 'Checklists for the marketing review.');
