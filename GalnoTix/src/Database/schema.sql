-- GalnoTix catalogue database (SQL Server, T-SQL). Every table and column the program reads or
-- writes. Columns the program reads into String, Integer or Boolean are NOT NULL with a default,
-- so rows inserted without them still read back. The SQL Server stand-in
-- (stubs/SqlServerStandIn) runs this script, translated for SQLite, to make a new database.

CREATE TABLE Users (
    UserID int IDENTITY(1,1) PRIMARY KEY,
    Username nvarchar(15) NOT NULL DEFAULT '',
    Email nvarchar(300) NOT NULL DEFAULT '',
    Location nvarchar(30) NOT NULL DEFAULT '',
    AdminLevel int NOT NULL DEFAULT 0,
    LogCount int NOT NULL DEFAULT 0,
    LogDate datetime NULL,
    Age nvarchar(2) NOT NULL DEFAULT '',
    Gender nvarchar(6) NOT NULL DEFAULT '',
    CXDollars int NOT NULL DEFAULT 0,
    DownloadSpeed nvarchar(3) NOT NULL DEFAULT 'std',
    CXBalance int NOT NULL DEFAULT 0
);

-- One row per app; Category is what fill_apps filters on. Visible is 1 for a listed app.
CREATE TABLE MainApps (
    Recno int IDENTITY(1,1) PRIMARY KEY,
    Title nvarchar(100) NOT NULL DEFAULT '',
    Version nvarchar(50) NOT NULL DEFAULT '',
    Description nvarchar(4000) NOT NULL DEFAULT '',
    Author nvarchar(100) NOT NULL DEFAULT '',
    Pic nvarchar(300) NOT NULL DEFAULT '',
    Cablink nvarchar(300) NOT NULL DEFAULT '',
    Cabsize nvarchar(50) NOT NULL DEFAULT '',
    Platform nvarchar(50) NOT NULL DEFAULT '',
    Weblink nvarchar(300) NOT NULL DEFAULT '',
    License nvarchar(10) NOT NULL DEFAULT 'FREE',
    Visible bit NOT NULL DEFAULT 1,
    Downloads int NOT NULL DEFAULT 0,
    Rating int NOT NULL DEFAULT 0,
    Ratingamnt int NOT NULL DEFAULT 0,
    Actualrating float NOT NULL DEFAULT 0,
    subdate datetime NOT NULL DEFAULT GETDATE(),
    Category nvarchar(50) NOT NULL DEFAULT ''
);

CREATE TABLE AppComments (
    Appname nvarchar(100) NOT NULL DEFAULT '',
    Comment nvarchar(300) NOT NULL DEFAULT '',
    Subdate datetime NOT NULL DEFAULT GETDATE(),
    Name nvarchar(15) NOT NULL DEFAULT '',
    City nvarchar(30) NOT NULL DEFAULT '',
    Author nvarchar(100) NOT NULL DEFAULT ''
);

-- Feedback sent from the program; Email is the sender's.
CREATE TABLE Comments (
    Email nvarchar(300) NOT NULL DEFAULT '',
    Comment nvarchar(300) NOT NULL DEFAULT ''
);

CREATE TABLE Brokenlink (
    Title nvarchar(100) NOT NULL DEFAULT '',
    Author nvarchar(100) NOT NULL DEFAULT '',
    Comment nvarchar(300) NOT NULL DEFAULT ''
);

CREATE TABLE ForumTopics (
    TopicID int IDENTITY(1,1) PRIMARY KEY,
    Topic nvarchar(80) NOT NULL DEFAULT '',
    AdminLevel int NOT NULL DEFAULT 0,
    Name nvarchar(15) NOT NULL DEFAULT '',
    Location nvarchar(30) NOT NULL DEFAULT '',
    Views int NOT NULL DEFAULT 0,
    SubDate datetime NOT NULL DEFAULT GETDATE(),
    Prioty int NOT NULL DEFAULT 0,
    Locked bit NOT NULL DEFAULT 0,
    NoofPosts int NOT NULL DEFAULT 0,
    LastPostDate datetime NOT NULL DEFAULT GETDATE()
);

CREATE TABLE ForumPosts (
    PostID int IDENTITY(1,1) PRIMARY KEY,
    Post nvarchar(1000) NOT NULL DEFAULT '',
    Name nvarchar(15) NOT NULL DEFAULT '',
    Location nvarchar(30) NOT NULL DEFAULT '',
    TopicID int NOT NULL DEFAULT 0,
    AdminLevel int NOT NULL DEFAULT 0,
    SubDate datetime NOT NULL DEFAULT GETDATE()
);

CREATE TABLE Wallpapers (
    PaperID int IDENTITY(1,1) PRIMARY KEY,
    Description nvarchar(300) NOT NULL DEFAULT '',
    Downloads int NOT NULL DEFAULT 0,
    ImageThumb nvarchar(300) NOT NULL DEFAULT '',
    Image nvarchar(300) NOT NULL DEFAULT '',
    TSKFile nvarchar(300) NOT NULL DEFAULT '',
    Author nvarchar(100) NOT NULL DEFAULT '',
    Weblink nvarchar(300) NOT NULL DEFAULT ''
);

-- The banner ads: picture (relative to urlhead), link, and whether a tap opens the link.
CREATE TABLE Ads (
    AdPicHead nvarchar(300) NOT NULL DEFAULT '',
    AdLink nvarchar(300) NOT NULL DEFAULT '',
    Clickable bit NOT NULL DEFAULT 0
);
