-- The template database that the add-in reads through OLE DB (Jet types in SQLite's words).
CREATE TABLE tblMail (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Active BOOLEAN NOT NULL DEFAULT 0,
    Name TEXT,
    MailText TEXT
);
CREATE TABLE tblAttachments (
    MailId INTEGER,
    Attachments TEXT
);
