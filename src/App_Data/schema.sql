-- The database of the re-encryption step: made by the start command with sqlite3 when it is missing.
-- Encrypted columns hold Base64 text, AES-encrypted with the key and initialisation vector in SystemSettings.

CREATE TABLE ReEncryptionStatus (StatusID INTEGER PRIMARY KEY, TableName TEXT NOT NULL, Status INTEGER NOT NULL DEFAULT 1);
-- One row for each table of the page's chain, in its order.
INSERT INTO ReEncryptionStatus (TableName) VALUES
    ('BackupSettings'),
    ('DiscoveryJobs'),
    ('DiscoveryJobsACL'),
    ('DiscoveryScripts'),
    ('HandshakeRequests'),
    ('HostsACL'),
    ('PasswordHistory'),
    ('PasswordLists'),
    ('PasswordListsACL'),
    ('PasswordListTemplates'),
    ('Passwords'),
    ('PasswordsACL'),
    ('PrivilegedAccounts'),
    ('PrivilegedAccountsACL'),
    ('RemoteSessionCredentialsACL'),
    ('Scripts'),
    ('ScriptsACL'),
    ('SecurityAdmins'),
    ('SecurityGroupsMembership'),
    ('SelfDestruct'),
    ('SystemSettings'),
    ('UserAccounts'),
    ('UserAccountPolicies'),
    ('UserAccountPoliciesACL'),
    ('ValidationScripts'),
    ('ValidationScriptsACL'),
    ('WebServers');

CREATE TABLE BackupSettings (BackupSettingsID INTEGER PRIMARY KEY, BackupPassword TEXT);
CREATE TABLE DiscoveryJobs (DiscoveryJobID INTEGER PRIMARY KEY, JobName TEXT, Description TEXT);
CREATE TABLE DiscoveryJobsACL (DiscoveryJobACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE DiscoveryScripts (DiscoveryScriptID INTEGER PRIMARY KEY, Script TEXT);
CREATE TABLE HandshakeRequests (HandshakeRequestID INTEGER PRIMARY KEY, HostName TEXT, Secret TEXT);
CREATE TABLE HostsACL (HostACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE PasswordHistory (PasswordHistoryID INTEGER PRIMARY KEY, UserName TEXT, Password TEXT);
CREATE TABLE PasswordLists (PasswordListID INTEGER PRIMARY KEY, PasswordList TEXT, Description TEXT);
CREATE TABLE PasswordListsACL (PasswordListACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE PasswordListTemplates (PasswordListTemplateID INTEGER PRIMARY KEY, Description TEXT);
CREATE TABLE Passwords (PasswordID INTEGER PRIMARY KEY, Title TEXT, UserName TEXT, Password TEXT, Notes TEXT);
CREATE TABLE PasswordsACL (PasswordACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE PrivilegedAccounts (PrivilegedAccountID INTEGER PRIMARY KEY, UserName TEXT, Password TEXT);
CREATE TABLE PrivilegedAccountsACL (PrivilegedAccountACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE RemoteSessionCredentialsACL (RemoteSessionCredentialACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE Scripts (ScriptID INTEGER PRIMARY KEY, Script TEXT);
CREATE TABLE ScriptsACL (ScriptACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE SecurityAdmins (SecurityAdminID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE SecurityGroupsMembership (SecurityGroupMembershipID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE SelfDestruct (SelfDestructID INTEGER PRIMARY KEY, Password TEXT);
CREATE TABLE SystemSettings (SystemSettingsID INTEGER PRIMARY KEY, SMTPPassword TEXT, EncryptionKey BLOB, InitialisationVector BLOB, BackgroundColour TEXT, ContentAreaColour TEXT, BorderColour TEXT, HeadingFont TEXT, HeadingFontColour TEXT);
CREATE TABLE UserAccounts (UserAccountID INTEGER PRIMARY KEY, UserName TEXT, EmailAddress TEXT);
CREATE TABLE UserAccountPolicies (UserAccountPolicyID INTEGER PRIMARY KEY, PolicySettings TEXT);
CREATE TABLE UserAccountPoliciesACL (UserAccountPolicyACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE ValidationScripts (ValidationScriptID INTEGER PRIMARY KEY, Script TEXT);
CREATE TABLE ValidationScriptsACL (ValidationScriptACLID INTEGER PRIMARY KEY, UserName TEXT);
CREATE TABLE WebServers (WebServerID INTEGER PRIMARY KEY, ServerName TEXT);

INSERT INTO SystemSettings (SMTPPassword, EncryptionKey, InitialisationVector, BackgroundColour, ContentAreaColour, BorderColour, HeadingFont, HeadingFontColour)
    VALUES ('', randomblob(32), randomblob(16), '#f4f4f4', '#ffffff', '#d6d6d6', 'Segoe UI, Arial, sans-serif', '#333333');
