-- The CRM's departments and their complaints, as the analysis report counts them.
CREATE TABLE DEPT (
    GRCODE TEXT PRIMARY KEY,
    GRDESC TEXT NOT NULL
);

CREATE TABLE COMPLAINT (
    ID INTEGER PRIMARY KEY,
    TSDATE TEXT NOT NULL,   -- yyyy-MM-dd
    GRCODE TEXT NOT NULL REFERENCES DEPT (GRCODE),
    SGDESC TEXT NOT NULL,   -- the department's group
    ISSUE TEXT NOT NULL,
    STATUS TEXT NOT NULL CHECK (STATUS IN ('OPEN', 'PENDING', 'CLOSED'))
);
