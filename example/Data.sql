INSERT INTO UserAccounts (UserID, FirstName, Surname, EmailAddress, Enabled, UserIsAdministrator) VALUES
 (1, 'Alice', 'Admin', 'alice@example.com', 1, 1),
 (2, 'Bob', 'O''Neil & Sons', 'bob@example.com', 1, 0),
 (3, 'Carol', 'Disabled', 'carol@example.com', 0, 0),
 (4, 'Dave', 'Noaddress', '', 1, 0),
 (5, 'Eve', NULL, 'eve@example.com', 1, 0);
INSERT INTO PasswordLists (PasswordListID, PasswordList) VALUES (1, 'Infrastructure'), (2, 'Finance');
INSERT INTO PasswordListPermissions (PasswordListID, UserID) VALUES (1, 1), (1, 2), (1, 4), (2, 1);
INSERT INTO Passwords (PasswordID, PasswordListID, Title) VALUES (10, 1, 'Core <router> & switches'), (11, 2, 'Payroll');
UPDATE SystemSettings SET MailServer = '127.0.0.1', MailServerPort = '2525', SiteURL = 'http://127.0.0.1:8080', MB_SMTPAddress = 'passwords@example.com';
