-- Stand-in database rows, matching the Samba domain that stubs/start.sh provisions.
INSERT INTO PrivilegedAccounts VALUES (1, 'CORP\svc-groups', 'Svc#Groups2026'), (2, 'LAB\svc-lab', 'Svc#Lab2026'), (3, 'OLD\svc-old', 'Svc#Old2026');
INSERT INTO ADDomains VALUES
    ('CORP', 'corp.example.test', 'LDAP://DC=corp,DC=example,DC=test', 1, 1, 1),
    ('LAB', 'lab.example.test', 'LDAP://DC=lab,DC=example,DC=test', 2, 0, 1),
    ('OLD', 'old.example.test', 'LDAP://DC=old,DC=example,DC=test', 3, 0, 0);
INSERT INTO SecurityAdmins VALUES ('corp\alice', 'PS Security Groups');
