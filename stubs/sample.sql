-- Stand-in for what the rest of the program records: a site's gateway, two recordings, one role grant.
REPLACE INTO SystemSettings VALUES (0, 'https://localhost:7273/');
REPLACE INTO SessionRecordings VALUES (1, 'rdp-session-1.guac', 'RDP', 0), (2, 'ssh-session-2.guac', 'SSH', 0);
REPLACE INTO SecurityAdminRoles VALUES ('admin', 'PS Remote Sessions');
