-- IMD Template\Sample Plan.qaf: the plan template that File > New copies into a new plan file.
-- It holds the tables the program never creates (it creates and upgrades the others itself):
-- the section tree, the question and sample answer texts, the workbook, the header and footer
-- settings and the master report templates. @Workbook is the sample workbook that
-- MakeDatabases.vb makes; its sheet Budget is the worksheet node of the tree.

-- The tree: top-level groups (PNodeID 0) holding questions (RTF) and worksheets (WS). The
-- 'Available Sheets' group is not shown; every visible sheet of the workbook needs a WS node.
CREATE TABLE TreeNodes (NodeID INTEGER NOT NULL PRIMARY KEY, NodeName TEXT(255), Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(10), Hidden INTEGER, AllowSampTx INTEGER, HideWS INTEGER, GrpFilterID INTEGER, ReadOnlyTx BIT, NodeNameInst TEXT(255));
INSERT INTO TreeNodes (NodeID, NodeName, Depth, NodeOrder, PNodeID, NodeType) VALUES
    (1, 'Available Sheets', 0, 1, 0, 'Group'),
    (2, 'Company Overview', 0, 2, 0, 'Group'),
    (3, 'Background', 1, 1, 2, 'RTF'),
    (4, 'Products and Services', 1, 2, 2, 'RTF'),
    (5, 'Quality Policy', 0, 3, 0, 'Group'),
    (6, 'Quality Objectives', 1, 1, 5, 'RTF'),
    (7, 'Responsibilities', 1, 2, 5, 'RTF'),
    (8, 'Financials', 0, 4, 0, 'Group'),
    (9, 'Budget', 1, 1, 8, 'WS');

-- Each question's text and sample answer (RTF); UserText holds the user's answers, empty here.
CREATE TABLE DefaultText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO DefaultText (NodeID, Question, Answer) VALUES
    (3, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 How did the business start, and where does it stand today?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 The business was founded in 2010 by two engineers and now employs 25 people at one site.\par}'),
    (4, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 What products and services does the business offer?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 We make precision parts for the food industry and service the machines that use them.\par}'),
    (6, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Which quality objectives has the business set, and how are they measured?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Fewer than 1% of parts returned, measured monthly from the returns register.\par}'),
    (7, '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 Who is responsible for quality, and for what?\par}',
        '{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\f0\fs20 The quality manager owns this manual; each team leader checks the work of the team.\par}');
CREATE TABLE UserText (NodeID INTEGER NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO);
INSERT INTO UserText (NodeID, Question, Answer) SELECT NodeID, Question, '' FROM DefaultText;

-- The plan's workbook: one row, ID 1, holding the whole .xls file and its name.
CREATE TABLE SpreadSheet (ID INTEGER NOT NULL PRIMARY KEY, ExcelFile OLEOBJECT, ExcelFileName TEXT(100));
INSERT INTO SpreadSheet (ID, ExcelFile, ExcelFileName) VALUES (1, @Workbook, 'Sample Plan.xls');

-- Header, footer and page number settings: filled with their defaults when the plan is opened.
CREATE TABLE HDRFTRPgNum (ID INTEGER NOT NULL PRIMARY KEY, Item TEXT(50), InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER);

-- Master report templates (whole RTF files). The program stores each file with one extra
-- zero byte at the end and leaves it out when it reads the file back. Its merge fields are filled
-- when the report is generated: 'Sheet!Name.rtf' takes the answer of the section Name (any sheet
-- name), 'Budget!B2' the cell of the plan's workbook as shown.
CREATE TABLE MasterRTFContent (FileID INTEGER NOT NULL PRIMARY KEY, FileName TEXT(255), FileOrder INTEGER, Content OLEOBJECT, Included BIT, SecGroup TEXT(100), Hidden INTEGER);
INSERT INTO MasterRTFContent (FileID, FileName, FileOrder, Content, Included, SecGroup) VALUES
    (1, 'Title.rtf', 1, CAST('{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\qc\f0\fs48 Quality Manual\par
\pard\fs28\b Background\b0\par\fs20 {\field{\*\fldinst MERGEFIELD "Sections!Background.rtf"}{\fldrslt }}\par
\fs28\b Products and Services\b0\par\fs20 {\field{\*\fldinst MERGEFIELD "Sections!Products and Services.rtf"}{\fldrslt }}\par
\fs28\b Quality Objectives\b0\par\fs20 {\field{\*\fldinst MERGEFIELD "Sections!Quality Objectives.rtf"}{\fldrslt }}\par
\fs28\b Responsibilities\b0\par\fs20 {\field{\*\fldinst MERGEFIELD "Sections!Responsibilities.rtf"}{\fldrslt }}\par
\fs28\b Budget\b0\par\fs20 Sales: {\field{\*\fldinst MERGEFIELD Budget!B2}{\fldrslt }}\par
Costs: {\field{\*\fldinst MERGEFIELD Budget!B3}{\fldrslt }}\par
Profit: {\field{\*\fldinst MERGEFIELD Budget!B4}{\fldrslt }}\par}' || char(0) AS BLOB), 1, 'Group 1');
