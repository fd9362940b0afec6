-- IMD Template\Sample Plan.pln: MP's plan template, copied by File > New. Like Template_QA.sql it
-- holds the tables the program never creates; @Workbook is MP's workbook that MakeDatabases.vb
-- makes (the sheets the Preliminary Setup Wizard and Write the Plan read).

-- The tree: each group is shown by the toolbar button whose MPButtonList row has the group's
-- GrpFilterID; every sheet of the workbook has a WS node.
CREATE TABLE TreeNodes (NodeID INTEGER NOT NULL PRIMARY KEY, NodeName TEXT(255), Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(10), Hidden INTEGER, AllowSampTx INTEGER, HideWS INTEGER, GrpFilterID INTEGER, ReadOnlyTx BIT, NodeNameInst TEXT(255));
INSERT INTO TreeNodes (NodeID, NodeName, Depth, NodeOrder, PNodeID, NodeType, GrpFilterID) VALUES
    (1, 'Available Sheets', 0, 1, 0, 'Group', NULL),
    (2, 'Business Plan', 0, 2, 0, 'Group', 1),
    (3, 'Executive Summary', 1, 1, 2, 'RTF', NULL),
    (4, 'The Business', 1, 2, 2, 'RTF', NULL),
    (5, 'Client Overview', 1, 3, 2, 'WS', NULL),
    (6, 'Milestones', 0, 3, 0, 'Group', 2),
    (7, 'Key Milestones', 1, 1, 6, 'RTF', NULL),
    (8, 'Long Forecast', 1, 2, 6, 'WS', NULL),
    (9, 'Financials', 0, 4, 0, 'Group', 3),
    (10, 'Financial Options', 1, 1, 9, 'WS', NULL),
    (11, 'Historical Financials', 1, 2, 9, 'WS', NULL),
    (12, 'Revenue', 1, 3, 9, 'WS', NULL),
    (13, 'Statement', 1, 4, 9, 'WS', NULL),
    (14, 'LTForecasts', 1, 5, 9, 'WS', NULL),
    (15, 'Strategic Overview', 0, 5, 0, 'Group', 4),
    (16, 'Strategy', 1, 1, 15, 'RTF', NULL),
    (17, 'Product Overview', 1, 2, 15, 'WS', NULL),
    (18, 'Competitor Positioning', 1, 3, 15, 'WS', NULL);

-- The group buttons: a toolbar or Navigate item whose caption is ButtonName opens its group.
CREATE TABLE MPButtonList (ButtonID AUTOINCREMENT PRIMARY KEY, ButtonName TEXT(50) NOT NULL, ButtonOrder INTEGER NOT NULL, GrpFilterID INTEGER);
INSERT INTO MPButtonList (ButtonName, ButtonOrder, GrpFilterID) VALUES
    ('Business Plan', 1, 1), ('Milestones', 2, 2), ('Financials', 3, 3), ('Strategic Overview', 4, 4);

-- Profiles: none, so the plan opens on its own tree (the program adds the Hidden column).
CREATE TABLE Profile (ProfileID AUTOINCREMENT PRIMARY KEY, ProfileName TEXT(100), ProfileOrder INTEGER, DefaultProfile BIT);

CREATE TABLE DefaultText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO DefaultText (NodeID, Question, Answer) VALUES
    (3, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 In a few lines, what does the business do and what does this plan set out to achieve?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 We sell four products to local retailers and plan to double revenue in three years.\par}'),
    (4, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Who owns the business, and where does it trade?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 The two founders own the business, which trades from one warehouse.\par}'),
    (7, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Which milestones must be reached, and by when?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 A second sales person by June; a new product line by the end of next year.\par}'),
    (16, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 How will the business compete?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 On delivery times and service rather than on price.\par}');
CREATE TABLE UserText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO UserText (NodeID, Question, Answer) SELECT NodeID, Question, '' FROM DefaultText;

CREATE TABLE SpreadSheet (ID INTEGER NOT NULL PRIMARY KEY, ExcelFile OLEOBJECT, ExcelFileName TEXT(100));
INSERT INTO SpreadSheet (ID, ExcelFile, ExcelFileName) VALUES (1, @Workbook, 'Sample Plan.xls');

CREATE TABLE HDRFTRPgNum (ID INTEGER NOT NULL PRIMARY KEY, Item TEXT(50), InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER);

CREATE TABLE MasterRTFContent (FileID INTEGER NOT NULL PRIMARY KEY, FileName TEXT(255), FileOrder INTEGER, Content OLEOBJECT, Included BIT, SecGroup TEXT(100), Hidden INTEGER);
INSERT INTO MasterRTFContent (FileID, FileName, FileOrder, Content, Included, SecGroup) VALUES
    (1, 'Title.rtf', 1, CAST('{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\qc\f0\fs48 Business Plan\par}' || char(0) AS BLOB), 1, 'Group 1');
