-- The data layer's tables.
CREATE TABLE ADDomains (
    ADDomainNetBIOS TEXT NOT NULL,
    FQDN TEXT NOT NULL,
    ADDomainLDAP TEXT NOT NULL,
    PAReadID INTEGER NOT NULL,
    DefaultDomain BIT NOT NULL,
    Enabled BIT NOT NULL
);
CREATE TABLE PrivilegedAccounts (
    PrivilegedAccountID INTEGER PRIMARY KEY,
    UserName TEXT NOT NULL,
    Password TEXT NOT NULL
);
CREATE TABLE SecurityAdmins (
    UserName TEXT NOT NULL,
    RoleName TEXT NOT NULL
);
