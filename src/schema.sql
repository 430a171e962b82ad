-- Tables of the local database CytatroLocal. The build creates the file beside the exe from this
-- script when none is there.
CREATE TABLE tblStatistics (Id INTEGER PRIMARY KEY, NumOfSearches INTEGER NOT NULL DEFAULT 0, NumOfSearchesTemp INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulSearches INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulSearchesTemp INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulFileSearches INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulFileSearchesTemp INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulDownloads INTEGER NOT NULL DEFAULT 0, NumOfSuccessfulDownloadsTemp INTEGER NOT NULL DEFAULT 0, NumOfApplicationRuns INTEGER NOT NULL DEFAULT 0, NumOfApplicationRunsTemp INTEGER NOT NULL DEFAULT 0);
INSERT INTO tblStatistics (Id) VALUES (1);
CREATE TABLE tblCategories (Id INTEGER, Title TEXT, TitleTemp TEXT, Path TEXT, PathTemp TEXT, OrderInList INTEGER, OrderInListTemp INTEGER, IsDefault BOOLEAN, IsActive BOOLEAN, IsActiveTemp BOOLEAN, IsTemp BOOLEAN);
CREATE TABLE tblSupportedSites (Id INTEGER, Name TEXT, CodeName TEXT, Address TEXT, NumOfUses INTEGER);
CREATE TABLE tblMatchStrings (Id INTEGER, SupportedSiteId INTEGER, PublisherId INTEGER, Type TEXT, Regex TEXT, StartRange INTEGER, EndRange INTEGER, NumOfUses INTEGER);
CREATE TABLE tblServers (Id INTEGER, URL TEXT, SpecialString1 TEXT, SpecialString2 TEXT, NumOfUses INTEGER, OrderInList INTEGER, IsActive BOOLEAN);
CREATE TABLE tblMirrors (Id INTEGER, ServerId INTEGER, OptionalPrefix TEXT, RegEx TEXT, NumOfUses INTEGER, OrderInList INTEGER, IsActive BOOLEAN);
CREATE TABLE tblPublishers (Id INTEGER PRIMARY KEY, Name TEXT);
CREATE TABLE tblJournalsAndConferences (Id INTEGER PRIMARY KEY, Name TEXT, URL TEXT, Journal BOOLEAN, Conference BOOLEAN);
CREATE TABLE tblPapers (Id INTEGER PRIMARY KEY, URL TEXT, PublisherId INTEGER, DOI TEXT, Title TEXT, Abstract TEXT, Volume TEXT, Issue TEXT, FirstPage TEXT, LastPage TEXT, JournalAndConfreneceId INTEGER, ISSN TEXT, ISBN TEXT, DateYear TEXT, DateMonth TEXT, FileName TEXT, Category TEXT, InsertDate TEXT, IsSynced INTEGER);
CREATE TABLE tblFailedSearches (Id INTEGER PRIMARY KEY, URL TEXT, IsBadURL INTEGER, IsValidPublisherButBadURL INTEGER, IsInvalidPublisher INTEGER);
CREATE TABLE tblAuthors (Id INTEGER PRIMARY KEY, Name TEXT);
CREATE TABLE tblAuthorsMaps (Id INTEGER PRIMARY KEY, AuthorId INTEGER, PaperId INTEGER);
