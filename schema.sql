-- The tables that the three programs read and write, in a form that both SQL Server and SQLite take.
CREATE TABLE a_1st_info (siteid nvarchar(50), dbSERVER nvarchar(100), dbNAME nvarchar(100), dbID nvarchar(50), dbPW nvarchar(50),
    runpg nvarchar(100), RunFolder nvarchar(260), pgver nvarchar(20), loginexe nvarchar(100));
CREATE TABLE A_1st_UpdateList (UPFILENAME nvarchar(100), extfrom nvarchar(10), extto nvarchar(10), downurl nvarchar(260),
    upfolder nvarchar(100), downfolder nvarchar(100));
CREATE TABLE A_USER_INFO (UserID nvarchar(50), UserPW nvarchar(50), LoginPC nvarchar(100));
CREATE TABLE A_USER_LOGIN_HISTORY (UserID nvarchar(50), LoginKind nvarchar(100), LoginPC nvarchar(100), LoginTime nvarchar(50));
CREATE TABLE CompanyInfo (cid nvarchar(50), remoteip nvarchar(100));
