-- Schema and seed data. ./start.sh makes App_Data/outagenotification.db from this file when it is missing.
DROP TABLE IF EXISTS UserAccounts;
CREATE TABLE UserAccounts (
    UserID INTEGER PRIMARY KEY,
    UserName TEXT NOT NULL,
    FirstName TEXT NOT NULL,
    Surname TEXT NOT NULL,
    EmailAddress TEXT NOT NULL DEFAULT '',
    Enabled INTEGER NOT NULL DEFAULT 1
);
INSERT INTO UserAccounts VALUES (1, 'SITE\admin', 'Alice', 'Admin', 'alice.admin@example.com', 1);
INSERT INTO UserAccounts VALUES (2, 'SITE\bob', 'Bob', 'Brown', 'bob.brown@example.com', 1);
INSERT INTO UserAccounts VALUES (3, 'SITE\carol', 'Carol', 'Clark', 'carol.clark@example.com', 1);
INSERT INTO UserAccounts VALUES (4, 'SITE\dave', 'Dave', 'Dunn', 'dave.dunn@example.com', 0);
INSERT INTO UserAccounts VALUES (5, 'SITE\erin', 'Erin', 'Evans', '', 1);

DROP TABLE IF EXISTS SecurityAdminRoles;
CREATE TABLE SecurityAdminRoles (
    UserID INTEGER NOT NULL,
    RoleName TEXT NOT NULL
);
INSERT INTO SecurityAdminRoles VALUES (1, 'PS Backups and Upgrades');

DROP TABLE IF EXISTS EmailTemplates;
CREATE TABLE EmailTemplates (
    EmailTemplateID INTEGER PRIMARY KEY,
    Category TEXT NOT NULL,
    EmailSubject TEXT NOT NULL,
    EmailBody TEXT NOT NULL,
    Enabled INTEGER NOT NULL DEFAULT 1
);
INSERT INTO EmailTemplates VALUES (1, 'Passwordstate Outage Notification', 'Planned outage',
    'Hello,<br /><br />The site at [SiteURL] (version [Version]) will be unavailable for planned maintenance.<br /><br />Thank you.', 1);

DROP TABLE IF EXISTS SystemSettings;
CREATE TABLE SystemSettings (
    SettingName TEXT PRIMARY KEY,
    SettingValue TEXT NOT NULL DEFAULT ''
);
INSERT INTO SystemSettings VALUES ('MailServer', '127.0.0.1');
INSERT INTO SystemSettings VALUES ('MailServerPort', '2525');
INSERT INTO SystemSettings VALUES ('MailTLS', 'False');
INSERT INTO SystemSettings VALUES ('MB_SendViaMB', 'False');
INSERT INTO SystemSettings VALUES ('MB_DomainName', '');
INSERT INTO SystemSettings VALUES ('MB_UserName', '');
INSERT INTO SystemSettings VALUES ('MB_Password', '');
INSERT INTO SystemSettings VALUES ('SiteURL', 'http://127.0.0.1:8080/');
INSERT INTO SystemSettings VALUES ('Version', '9.1 (Build 9100)');
INSERT INTO SystemSettings VALUES ('PassiveNode', 'False');

DROP TABLE IF EXISTS DebugInfo;
CREATE TABLE DebugInfo (
    DebugInfoID INTEGER PRIMARY KEY,
    DateTime TEXT NOT NULL,
    UserID INTEGER,
    Title TEXT NOT NULL,
    Data TEXT NOT NULL,
    Type TEXT NOT NULL
);
