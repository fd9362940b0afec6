-- sub.dat: the subscription database, opened by SubsDbFile from the folder of QA.exe for every
-- product. Adding a profile or a resource file writes SubsInfo and reads SubsInfo and BatchInfo,
-- so both are shipped (the program creates them itself only for the CN product).
CREATE TABLE SubsInfo (SubsInfoID AUTOINCREMENT PRIMARY KEY, UniqueID TEXT(50), ModuleType TEXT(50), Activated BIT, UnlockCode TEXT(50), IsBatchUnlockCode BIT);
CREATE TABLE BatchInfo (BatchInfoID AUTOINCREMENT PRIMARY KEY, UniqueID TEXT(50), QuoteNumber TEXT(100), UnlockCode TEXT(100));
