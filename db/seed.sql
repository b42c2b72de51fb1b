-- Seed data: a security administrator holding every role, a user with none, the site settings and
-- a few rows for each page.
INSERT INTO users (userid, firstname, surname, emailaddress, adpassword, temppincode, screenresolution, usercultureinfo, googleauthsecret, requestaccess) VALUES
    ('admin', 'Site', 'Admin', 'admin@example.com', 'Passw0rd!', '123456', '1920x1080', '', 'JBSWY3DPEHPK3PXP', true),
    ('user1', 'First', 'User', 'user1@example.com', 'Passw0rd!', '654321', '1920x1080', '', '', false);

INSERT INTO securityadminroles (userid, rolename) VALUES
    ('admin', 'PS Email Notification Groups'),
    ('admin', 'PS License Information'),
    ('admin', 'PS Remote Sessions'),
    ('admin', 'PS PowerShell Scripts'),
    ('admin', 'PS Passwords Recycle Bin');

INSERT INTO settings (pagetitle, customlogofilename, cultureinfo, screenresolution, passivenode, fipsmode, cssstyling, gatewayhostname, gatewayport, recordingsfolder) VALUES
    ('Back end', '', 'en-US', '1920x1080', false, false,
     'body, input, select, textarea { font-family: "Segoe UI", Arial, sans-serif; font-size: 13px; }',
     'gateway.example.com', 7273, '/tmp/backend-recordings');

INSERT INTO licenses (licensetype, registrationname, nolicenses, displaylabel, supportexpires, registrationkey, trialperiod) VALUES
    ('Client Access Licenses', 'Trial License', 5, '', '', '', ''),
    ('Annual Support', 'Trial License', 0, 'Not Applicable', '31/12/2027', '', ''),
    ('Password Reset Portal', '', 0, 'Not Licensed', '', '', ''),
    ('Remote Site Locations', '', 0, 'Not Licensed', '', '', ''),
    ('High Availability', 'Trial License', 0, 'Not Licensed', '31/12/2027', '', '');

INSERT INTO notifications (notificationtype, description) VALUES
    ('Trial Days', 'Your trial ends in 30 days.'),
    ('Maintenance', 'Annual support ends soon.');

INSERT INTO emailnotificationgroups (groupname, description) VALUES
    ('Help Desk', 'Alerts for the help desk team'),
    ('Security Team', 'Failed sign-ins and permission changes'),
    ('Auditors', 'Monthly audit summaries');

INSERT INTO sessionrecordings (hostname, userid, starttime, recordingfile, complete) VALUES
    ('web01.example.com', 'admin', '2026-12-01 09:15:00', 'web01-20261201.rec', true),
    ('db02.example.com', 'admin', '2026-12-02 14:30:00', 'db02-20261202.rec', false),
    ('file03.example.com', 'user1', '2026-12-03 08:05:00', 'file03-20261203.rec', false);

INSERT INTO scripts (scriptname, description, script, inbuilt) VALUES
    ('Reset Windows Password', 'Resets a local Windows account password', 'param($HostName, $UserName, $NewPassword)' || chr(10) || 'Set-LocalUser -Name $UserName -Password (ConvertTo-SecureString $NewPassword -AsPlainText -Force)', true),
    ('Reset Custom Account', 'Resets an account through a custom script', 'param($HostName, $UserName, $NewPassword)' || chr(10) || 'Write-Output "Reset $UserName on $HostName"', false);

INSERT INTO restrictedfeatures (featurename, restricted) VALUES
    ('ScriptModifications', false);

INSERT INTO passwords (title, username, description, accounttype, url, password, passwordstrength, expirydate, notes, passwordlistid, recyclebin) VALUES
    ('Mail server', 'mailadmin', 'Exchange admin account', 'Windows', 'https://mail.example.com', 'Xq7!mP2#', 80, '2027-06-30', '', 1, true),
    ('Firewall', 'fwadmin', 'Edge firewall', 'Network', 'https://fw.example.com', 'Lr9$kT4@', 75, NULL, 'Rotate quarterly', 1, true),
    ('Web server', 'webadmin', 'IIS host', 'Windows', '', 'Gh3%nB8&', 70, NULL, '', 1, false),
    ('Database', 'sa', 'SQL host', 'Database', '', 'Wz5^cV1*', 85, NULL, '', 2, true),
    ('Backup', 'backup', 'Backup service', 'Windows', '', 'Yt6&dF2!', 65, NULL, '', 2, false);

