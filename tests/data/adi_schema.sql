-- The ADI log (an Access database on the dispatch side) as a SQLite file, for the OleDb
-- stand-in (stubs/OleDb.vb). Load with: sqlite3 FILE < adi_schema.sql
-- Only the columns frmIncidentImporter_ADI reads. Everything is read with .ToString or
-- DateTime.Parse, so values are TEXT; dates as text DateTime.Parse takes (e.g. 2024-03-05).
-- ProcessedByNFIRS is the Access Yes/No field: 0/1, never NULL.
CREATE TABLE tblIncidents (
    Incident          TEXT,     -- local incident number; the import skips NULL; joins tblXmissionText
    IncidentNFIRS     TEXT,     -- NFIRS number; the import takes only LEN = 7
    IncidentSeries    TEXT,
    IncidentTypeNFIRS TEXT,     -- NFIRS type code, looked up in MySQL when 3+ characters
    FinalTypeText     TEXT,     -- incident description
    LocNumberPost     TEXT,
    LocPrefix         TEXT,
    LocStreetName     TEXT,
    LocStreetType     TEXT,
    LocSuffix         TEXT,
    LocApt            TEXT,
    Municipality      TEXT,     -- town name, or a zip code when numeric
    Name              TEXT,     -- caller
    Phone             TEXT,     -- caller
    SupplementalEntry TEXT,
    DispatchDate      TEXT,     -- import: DateTime.Parse
    OnSceneDate       TEXT,     -- import: DateTime.Parse
    CloseDate         TEXT,     -- import: DateTime.Parse (NULL keeps the dispatch date)
    DispatchDateNFIRS TEXT,     -- preview grid only, shown as read
    OnSceneDateNFIRS  TEXT,     -- preview grid only, shown as read
    CloseDateNFIRS    TEXT,     -- preview grid only, shown as read
    DispatchTimeNFIRS TEXT,
    EnrouteTimeNFIRS  TEXT,
    OnSceneTimeNFIRS  TEXT,
    CloseTimeNFIRS    TEXT,
    ProcessedByNFIRS  INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE tblXmissionText (
    Incident     TEXT,
    CompleteText TEXT
);
