-- Schema of the site's database (PostgreSQL 15). Names are unquoted, so PostgreSQL keeps them in
-- lower case; the modules alias the columns the pages read by name.

-- Users and their security administrator roles. ADPassword stands in for the directory password,
-- TempPinCode for the temporary PIN; ScreenResolution and UserCultureInfo are the user's own
-- session values; GoogleAuthSecret is the user's authenticator secret (base32), '' for none;
-- RequestAccess allows the user to request access to a password list.
CREATE TABLE users (
    userid text PRIMARY KEY,
    firstname text NOT NULL DEFAULT '',
    surname text NOT NULL DEFAULT '',
    emailaddress text NOT NULL DEFAULT '',
    adpassword text NOT NULL DEFAULT '',
    temppincode text NOT NULL DEFAULT '',
    screenresolution text NOT NULL DEFAULT '',
    usercultureinfo text NOT NULL DEFAULT '',
    googleauthsecret text NOT NULL DEFAULT '',
    requestaccess boolean NOT NULL DEFAULT false
);

CREATE TABLE securityadminroles (
    userid text NOT NULL REFERENCES users ON DELETE CASCADE,
    rolename text NOT NULL,
    PRIMARY KEY (userid, rolename)
);

-- The site's settings: one row.
CREATE TABLE settings (
    pagetitle text NOT NULL DEFAULT '',
    customlogofilename text NOT NULL DEFAULT '',
    cultureinfo text NOT NULL DEFAULT 'en-US',
    screenresolution text NOT NULL DEFAULT '',
    passivenode boolean NOT NULL DEFAULT false,
    fipsmode boolean NOT NULL DEFAULT false,
    cssstyling text NOT NULL DEFAULT '',
    gatewayhostname text NOT NULL DEFAULT '',
    gatewayport integer NOT NULL DEFAULT 7273,
    recordingsfolder text NOT NULL DEFAULT ''
);

-- Licences by type. NoLicenses 0 shows DisplayLabel instead; KeyValid holds the last check of
-- RegistrationKey.
CREATE TABLE licenses (
    licensetype text PRIMARY KEY,
    registrationname text NOT NULL DEFAULT '',
    nolicenses integer NOT NULL DEFAULT 0,
    displaylabel text NOT NULL DEFAULT '',
    supportexpires text NOT NULL DEFAULT '',
    registrationkey text NOT NULL DEFAULT '',
    trialperiod text NOT NULL DEFAULT '',
    keyvalid boolean NOT NULL DEFAULT false
);

CREATE TABLE notifications (
    notificationid serial PRIMARY KEY,
    notificationtype text NOT NULL,
    description text NOT NULL DEFAULT ''
);

CREATE TABLE debuginfo (
    debuginfoid serial PRIMARY KEY,
    debugtype text NOT NULL,
    debugtext text NOT NULL,
    debuglevel text NOT NULL,
    userid text NOT NULL DEFAULT '',
    debugdate timestamp NOT NULL DEFAULT now()
);

CREATE TABLE emailnotificationgroups (
    emailnotificationgroupid serial PRIMARY KEY,
    groupname text NOT NULL,
    description text NOT NULL DEFAULT ''
);

-- Recorded remote sessions; RecordingFile is a file name in settings.recordingsfolder.
CREATE TABLE sessionrecordings (
    sessionrecordingid serial PRIMARY KEY,
    hostname text NOT NULL,
    userid text NOT NULL,
    starttime timestamp NOT NULL DEFAULT now(),
    recordingfile text NOT NULL DEFAULT '',
    complete boolean NOT NULL DEFAULT false
);

-- Password reset scripts; inbuilt ones cannot be changed.
CREATE TABLE scripts (
    scriptid serial PRIMARY KEY,
    scriptname text NOT NULL,
    description text NOT NULL DEFAULT '',
    script text NOT NULL DEFAULT '',
    inbuilt boolean NOT NULL DEFAULT false
);

CREATE TABLE restrictedfeatures (
    featurename text PRIMARY KEY,
    restricted boolean NOT NULL DEFAULT false
);

-- Passwords of the password lists; RecycleBin marks a deleted one.
CREATE TABLE passwords (
    passwordid serial PRIMARY KEY,
    title text NOT NULL,
    username text NOT NULL DEFAULT '',
    description text NOT NULL DEFAULT '',
    genericfield1 text NOT NULL DEFAULT '',
    genericfield2 text NOT NULL DEFAULT '',
    genericfield3 text NOT NULL DEFAULT '',
    genericfield4 text NOT NULL DEFAULT '',
    genericfield5 text NOT NULL DEFAULT '',
    genericfield6 text NOT NULL DEFAULT '',
    genericfield7 text NOT NULL DEFAULT '',
    genericfield8 text NOT NULL DEFAULT '',
    genericfield9 text NOT NULL DEFAULT '',
    genericfield10 text NOT NULL DEFAULT '',
    accounttype text NOT NULL DEFAULT '',
    url text NOT NULL DEFAULT '',
    password text NOT NULL DEFAULT '',
    passwordstrength integer NOT NULL DEFAULT 0,
    expirydate date,
    notes text NOT NULL DEFAULT '',
    passwordlistid integer NOT NULL,
    recyclebin boolean NOT NULL DEFAULT false
);

-- A user's page size per grid and screen resolution; 0 turns paging off.
CREATE TABLE gridsettings (
    userid text NOT NULL,
    gridname text NOT NULL,
    screenresolution text NOT NULL,
    pagesize integer NOT NULL,
    PRIMARY KEY (userid, gridname, screenresolution)
);

CREATE TABLE auditing (
    auditid serial PRIMARY KEY,
    activitytype text NOT NULL,
    description text NOT NULL,
    userid text NOT NULL DEFAULT '',
    ipaddress text NOT NULL DEFAULT '',
    passwordlistid integer NOT NULL DEFAULT 0,
    passwordid integer NOT NULL DEFAULT 0,
    auditdate timestamp NOT NULL DEFAULT now()
);

-- Failed sign-in alerts, kept here as there is no mail server.
CREATE TABLE failedloginalerts (
    alertid serial PRIMARY KEY,
    userid text NOT NULL DEFAULT '',
    authenticationmethod text NOT NULL,
    ipaddress text NOT NULL DEFAULT '',
    alertdate timestamp NOT NULL DEFAULT now()
);

