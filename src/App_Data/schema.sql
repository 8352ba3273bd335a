-- Hosts Home database (SQLite stand-in for the product's SQL server).
-- Boolean settings are stored as the text 'True' / 'False'.
CREATE TABLE SystemSettings (
    PassiveNode TEXT NOT NULL,
    HostsLoadOnDemand TEXT NOT NULL,
    ClientRSL TEXT NOT NULL,
    HideRSLControls TEXT NOT NULL,
    BrowserRSL TEXT NOT NULL,
    GatewayConfigured TEXT NOT NULL,
    RecordSessions TEXT NOT NULL,
    BaseColor TEXT NOT NULL,
    BaseFontColor TEXT NOT NULL
);
CREATE TABLE UserAccounts (
    UserID TEXT PRIMARY KEY,
    HostsTabPermissions TEXT NOT NULL DEFAULT 'True',
    RemoteSessionAPIKey TEXT,
    LastHostsNavNode TEXT
);
CREATE TABLE FeaturePermissions (
    UserID TEXT NOT NULL,
    Feature TEXT NOT NULL,
    PRIMARY KEY (UserID, Feature)
);
CREATE TABLE GridSettings (
    UserID TEXT NOT NULL,
    GridName TEXT NOT NULL,
    ScreenResolution TEXT NOT NULL,
    PageSize TEXT NOT NULL,
    PRIMARY KEY (UserID, GridName, ScreenResolution)
);
-- HostType: Firewall, OutOfBand, Router, Switch, Unix, Linux or Windows.
CREATE TABLE Hosts (
    HostID INTEGER PRIMARY KEY,
    HostName TEXT NOT NULL,
    HostType TEXT NOT NULL,
    Managed TEXT NOT NULL DEFAULT 'True'
);
CREATE TABLE PasswordResets (
    ResetID INTEGER PRIMARY KEY,
    HostID INTEGER NOT NULL
);
-- DocumentType: Host or HostFolder.
CREATE TABLE HostDocuments (
    DocumentID INTEGER PRIMARY KEY,
    DocumentType TEXT NOT NULL
);
CREATE TABLE SessionRecordings (
    RecordingID INTEGER PRIMARY KEY,
    UserID TEXT NOT NULL,
    EndTime TEXT
);
CREATE TABLE PasswordLists (
    PasswordListID INTEGER PRIMARY KEY,
    TreePath TEXT NOT NULL,
    ImageFileName TEXT NOT NULL
);
CREATE TABLE PasswordListACL (
    PasswordListID INTEGER NOT NULL,
    UserID TEXT NOT NULL
);
CREATE TABLE Passwords (
    PasswordID INTEGER PRIMARY KEY,
    PasswordListID INTEGER NOT NULL,
    Title TEXT NOT NULL,
    UserName TEXT NOT NULL
);
CREATE TABLE RemoteSessionCredentials (
    CredentialID INTEGER PRIMARY KEY,
    Description TEXT NOT NULL,
    HostName TEXT NOT NULL,
    SiteLocation TEXT NOT NULL DEFAULT '',
    RemoteConnectionType TEXT NOT NULL,
    PasswordID INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE RemoteSessionCredentialsACL (
    CredentialID INTEGER NOT NULL,
    UserID TEXT NOT NULL
);
CREATE TABLE Auditing (
    AuditID INTEGER PRIMARY KEY,
    AuditDate TEXT NOT NULL DEFAULT (datetime('now', 'localtime')),
    UserID TEXT,
    Activity TEXT NOT NULL,
    Description TEXT NOT NULL
);
CREATE TABLE DebugInfo (
    DebugID INTEGER PRIMARY KEY,
    LogDate TEXT NOT NULL DEFAULT (datetime('now', 'localtime')),
    Category TEXT,
    Details TEXT,
    Level TEXT
);

INSERT INTO SystemSettings VALUES ('False', 'False', 'True', 'False', 'True', 'False', 'True', '#3C78B4', '#FFFFFF');
INSERT INTO UserAccounts (UserID) VALUES ('hostsadmin');
INSERT INTO FeaturePermissions VALUES ('hostsadmin', 'Host Permissions'), ('hostsadmin', 'Remote Session Credential Permissions');
