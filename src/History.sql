-- The history database: one row in History per request sent to Companies House, and the one
-- row of Details that keeps the presenter's credentials.
CREATE TABLE History (
    [TransactionID] INTEGER,
    [FORM_NAME] TEXT,
    [Date] TEXT,
    [Authorisation] TEXT,
    [LOG] TEXT,
    [PASSWORDENC] TEXT,
    [FilePath] TEXT,
    [SubType] TEXT DEFAULT 'N/A',
    [RegistrationNo] TEXT,
    [PeriodEnd] TEXT,
    [USERID] TEXT,
    [PERIOD] TEXT,
    [LATESTCOMMENT] TEXT,
    [CoSec] YESNO DEFAULT false,
    [CoSecSubNo] TEXT
);
CREATE TABLE Details (
    [IF_USERID] TEXT,
    [IF_PASSWORD] TEXT,
    [IF_PASSWORD_ENC] TEXT,
    [TEMPSTR1] TEXT
);
INSERT INTO Details DEFAULT VALUES;
