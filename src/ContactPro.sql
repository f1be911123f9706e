-- ContactPro database: the schema and the rows the program needs at start (SQLite).
-- Stands in for the Access file ContactPro.dat; opened through stubs/OleDb.vb.
-- Types as Jet had them: AutoNumber = INTEGER PRIMARY KEY AUTOINCREMENT, Long = INTEGER,
-- Text/Memo = TEXT COLLATE NOCASE (Jet compares text case-insensitively),
-- Yes/No = BOOLEAN (never Null, default No), Date/Time = DATETIME.
-- Column order matters where a grid or a SELECT * reader goes by position
-- (dgKeyword hides columns 0-2 and toggles column 3, bSelected; dgContact toggles column 3).
-- One statement per line; the whole file also runs as one command text.

CREATE TABLE tblValue (sCategory TEXT COLLATE NOCASE, sGroup TEXT COLLATE NOCASE, sDesc TEXT COLLATE NOCASE, sValue TEXT COLLATE NOCASE, iValue INTEGER);
CREATE TABLE tblCountry (iCountryId INTEGER PRIMARY KEY AUTOINCREMENT, sCountry TEXT COLLATE NOCASE);
CREATE TABLE tblCategory (iCategoryId INTEGER PRIMARY KEY AUTOINCREMENT, sCategory TEXT COLLATE NOCASE, iCountryId INTEGER);
CREATE TABLE tblKeywordList (iKeywordListId INTEGER PRIMARY KEY AUTOINCREMENT, iCategoryId INTEGER, sKeywordListName TEXT COLLATE NOCASE);
CREATE TABLE tblKeyword (iKeywordId INTEGER PRIMARY KEY AUTOINCREMENT, iCategoryId INTEGER, iKeywordListId INTEGER, bSelected BOOLEAN NOT NULL ON CONFLICT REPLACE DEFAULT 0, sKeyword TEXT COLLATE NOCASE, iLength INTEGER, iVolume INTEGER, iBid INTEGER, sUsedStatus TEXT COLLATE NOCASE, oUsedStatusDate DATETIME, sNote TEXT COLLATE NOCASE, iContactListId INTEGER, sGoogle TEXT COLLATE NOCASE, dLastUpdatedGoogle DATETIME, sYahoo TEXT COLLATE NOCASE, dLastUpdatedYahoo DATETIME, sBing TEXT COLLATE NOCASE, dLastUpdatedBing DATETIME);
CREATE TABLE tblContactList (iContactListId INTEGER PRIMARY KEY AUTOINCREMENT, iCategoryId INTEGER, sContactListName TEXT COLLATE NOCASE);
CREATE TABLE tblContact (iContactId INTEGER PRIMARY KEY AUTOINCREMENT, iCategoryId INTEGER, iContactListId INTEGER, bSelected BOOLEAN NOT NULL ON CONFLICT REPLACE DEFAULT 0, sUrl TEXT COLLATE NOCASE, sUsedStatus TEXT COLLATE NOCASE, oUsedStatusDate DATETIME, sKeyword TEXT COLLATE NOCASE, sSearchEngine TEXT COLLATE NOCASE, iPage INTEGER, iAlexa INTEGER, dAlexaUpdated DATETIME, sNote TEXT COLLATE NOCASE, sGender TEXT COLLATE NOCASE, sType TEXT COLLATE NOCASE, iUrlCategoryId INTEGER, iKeywordId INTEGER, sGoogle TEXT COLLATE NOCASE);
CREATE TABLE tblFindContact (iFindContactId INTEGER PRIMARY KEY AUTOINCREMENT, bSelected BOOLEAN NOT NULL ON CONFLICT REPLACE DEFAULT 0, sUrl TEXT COLLATE NOCASE, sKeyword TEXT COLLATE NOCASE, sSearchEngine TEXT COLLATE NOCASE, iPage INTEGER, sUsedStatus TEXT COLLATE NOCASE);
CREATE TABLE tblFindContactForm (iFindContactFormId INTEGER PRIMARY KEY AUTOINCREMENT, iFindContactId INTEGER, sUrl TEXT COLLATE NOCASE, sFillFormType TEXT COLLATE NOCASE, sFormName TEXT COLLATE NOCASE, sSubmitFormType TEXT COLLATE NOCASE, sSubmitValue TEXT COLLATE NOCASE);
CREATE TABLE tblFindContactFormField (iFindContactFormFieldId INTEGER PRIMARY KEY AUTOINCREMENT, iFindContactFormId INTEGER, sFieldName TEXT COLLATE NOCASE, sFieldValue TEXT COLLATE NOCASE);
CREATE TABLE tblContactForm (iContactFormId INTEGER PRIMARY KEY AUTOINCREMENT, iContactListId INTEGER, sUrl TEXT COLLATE NOCASE, sFillFormType TEXT COLLATE NOCASE, sFormName TEXT COLLATE NOCASE, sSubmitFormType TEXT COLLATE NOCASE, sSubmitValue TEXT COLLATE NOCASE, sTestStatus TEXT COLLATE NOCASE, sUsedStatus TEXT COLLATE NOCASE, sReviewStatus TEXT COLLATE NOCASE, oTestDate DATETIME, oReviewDate DATETIME, oStartDate DATETIME);
CREATE TABLE tblContactFormField (iContactFormFieldId INTEGER PRIMARY KEY AUTOINCREMENT, iContactFormId INTEGER, sFieldName TEXT COLLATE NOCASE, sFieldValue TEXT COLLATE NOCASE);
CREATE TABLE tblFindTarget (sTarget TEXT COLLATE NOCASE, sBaseUrl TEXT COLLATE NOCASE, sUsedStatus1 TEXT COLLATE NOCASE);
CREATE TABLE tblSettingExclude (iExcludeId INTEGER PRIMARY KEY AUTOINCREMENT, sExclude TEXT COLLATE NOCASE);
CREATE TABLE tblSettingReport (iReportId INTEGER PRIMARY KEY AUTOINCREMENT, sName TEXT COLLATE NOCASE, iKeywordColumn INTEGER, iVolumeColumn INTEGER, iBidColumn INTEGER, iStartRow INTEGER);
CREATE TABLE tblContactCategory (iUrlCategoryId INTEGER PRIMARY KEY AUTOINCREMENT, sUrlCategory TEXT COLLATE NOCASE, iCategoryId INTEGER);
CREATE TABLE tblMessageList (iMessageListId INTEGER PRIMARY KEY AUTOINCREMENT, iCategoryId INTEGER, sMessageListName TEXT COLLATE NOCASE, sName TEXT COLLATE NOCASE, sLastName TEXT COLLATE NOCASE, sCompany TEXT COLLATE NOCASE, sPhone TEXT COLLATE NOCASE, sEmail TEXT COLLATE NOCASE, sAddress TEXT COLLATE NOCASE, sCity TEXT COLLATE NOCASE, sZip TEXT COLLATE NOCASE, sState TEXT COLLATE NOCASE, sCountry TEXT COLLATE NOCASE, sSubject TEXT COLLATE NOCASE, sUrl TEXT COLLATE NOCASE, sMessage TEXT COLLATE NOCASE);
CREATE TABLE tblMessage (iMessageListId INTEGER, iCategoryId INTEGER, sUrl TEXT COLLATE NOCASE);

-- Login (frmLogin): nothing remembered yet; LoginAutomatically -1 = on, 0 = off.
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Login', 'UserName', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Login', 'Password', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Login', 'Sid', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Login', 'LoginAutomatically', NULL, 0);
-- Bookmark: off, no country or category (Null reads as -1), not in filter mode (must be a number).
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'BookMark', 'IsOn', NULL, 0);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'BookMark', 'CurCountry', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'BookMark', 'CurCategory', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'BookMark', 'IsFilterMode', NULL, 0);
-- Settings: window title, exclude list off, import path.
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Setting', 'Title', 'ContactPro', NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Exclude', 'On', NULL, 0);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('General', 'Function', 'ImportPath', NULL, NULL);
-- Schedule: off, no contact list (Null reads as -1), no repeat interval, all statuses; all-time total 0.
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Schedule', 'Setting', 'On', NULL, 0);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Schedule', 'Setting', 'ContactListId', NULL, NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Schedule', 'Setting', 'Interval', NULL, 0);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Schedule', 'Setting', 'Status', 'All', NULL);
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Schedule', 'AllTimeStat', 'TotalSubmit', NULL, 0);
-- Message list: none chosen (Null reads as -1).
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Message', 'Setting', 'MessageListId', NULL, NULL);
-- Submit count: Base64 (UTF-8) of "key-N-f0-...-f22", the count at split index N+2.
-- Here "0-7-37-82-15-64-9-51-73-0-28-90-...-55": key 0, N = 7, count 0 at index 9.
-- On a new install (no UidValue in the registry) the start writes one new uid to both this
-- row and the registry, so the uid check passes. Key 0 is a uid the start practically never
-- writes (Ceiling(Rnd() * 10000) is 0 only when Rnd() is exactly 0), so this shipped row does
-- not match a uid left in the registry by an earlier install, and the check still fails then.
INSERT INTO tblValue (sCategory, sGroup, sDesc, sValue, iValue) VALUES ('Account', 'Setting', 'Count', 'MC03LTM3LTgyLTE1LTY0LTktNTEtNzMtMC0yOC05MC00Ni01LTY3LTMzLTg4LTEyLTU5LTcxLTI0LTk2LTQxLTMtNTU=', NULL);
