CREATE TABLE UserAccounts (UserID INTEGER PRIMARY KEY, FirstName NVARCHAR(100), Surname NVARCHAR(100), EmailAddress NVARCHAR(255), Enabled BIT, UserIsAdministrator BIT);
CREATE TABLE PasswordLists (PasswordListID INTEGER PRIMARY KEY, PasswordList NVARCHAR(255));
CREATE TABLE PasswordListPermissions (PasswordListID INTEGER, UserID INTEGER);
CREATE TABLE Passwords (PasswordID INTEGER PRIMARY KEY, PasswordListID INTEGER, Title NVARCHAR(255));
CREATE TABLE EmailTemplates (EmailCategory NVARCHAR(100), EmailSubject NVARCHAR(255), EmailBody NVARCHAR(4000));
CREATE TABLE SystemSettings (MailServer NVARCHAR(255), MailServerPort NVARCHAR(10), MailTLS NVARCHAR(5), MB_SendViaMB NVARCHAR(5), MB_DomainName NVARCHAR(255), MB_UserName NVARCHAR(255), MB_Password NVARCHAR(255), MB_SMTPAddress NVARCHAR(255), SendSelfDestructFromUser NVARCHAR(5), HideEmailsInPermalinks NVARCHAR(5), PassiveNode NVARCHAR(5), SiteURL NVARCHAR(255), Version NVARCHAR(20), CSSStyling NVARCHAR(4000));
CREATE TABLE DebugInfo (DebugDate DATETIME DEFAULT CURRENT_TIMESTAMP, DebugType NVARCHAR(100), DebugDetails NVARCHAR(4000), DebugLevel NVARCHAR(50));

INSERT INTO EmailTemplates (EmailCategory, EmailSubject, EmailBody) VALUES ('Permalink - Password', 'Password Permalink', '[FromUser] has sent you a link to the password [Title] in the password list [PasswordList]:<br /><br />[PermalinkURL]<br /><br />Sent from [SiteURL] (version [Version])');
INSERT INTO SystemSettings (MailServer, MailServerPort, MailTLS, MB_SendViaMB, MB_DomainName, MB_UserName, MB_Password, MB_SMTPAddress, SendSelfDestructFromUser, HideEmailsInPermalinks, PassiveNode, SiteURL, Version, CSSStyling) VALUES ('', '25', 'False', 'False', '', '', '', '', 'False', 'False', 'False', '', '1.0', '');
