-- The database of the curricula search: schema and small sample rows written for this project.
-- The build turns it into LP.db beside the program.

CREATE TABLE LP_QUELLEN (
    LPQ_ObjectID INTEGER PRIMARY KEY,
    LPQ_ART TEXT,
    LPQ_Bezeichnung TEXT,
    LPQ_Quelle TEXT
);

CREATE TABLE LP_SCHULSTUFEN (
    LPST_ObjectID INTEGER PRIMARY KEY,
    LPST_Bezeichnung TEXT
);

-- Subjects; LPB_Art is the search mode (suchArt) they belong to.
CREATE TABLE LP_BEREICHE (
    LPB_ObjectID INTEGER PRIMARY KEY,
    LPB_Bezeichnung TEXT,
    LPB_Art TEXT,
    LPB_FK_Quelle INTEGER
);

-- Areas of a subject, each for one school level.
CREATE TABLE LP_SUBBEREICHE (
    LPSB_ObjectID INTEGER PRIMARY KEY,
    LPSB_FK_LPB INTEGER,
    LPSB_FK_LPST INTEGER,
    LPSB_Kuerzel TEXT,
    LPSB_Bezeichnung TEXT
);

-- Headings within an area.
CREATE TABLE LP_GLIEDERUNG (
    LPG_ObjectID INTEGER PRIMARY KEY,
    LPG_FK_LPB INTEGER,
    LPG_FK_LPSB INTEGER,
    LPG_Bezeichnung TEXT
);

CREATE TABLE LP_GLIEDERUNGTEXT (
    LPGT_ObjectID INTEGER PRIMARY KEY,
    LPGT_FK_LPG INTEGER,
    LPGT_Textgruppe TEXT,
    LPGT_Text TEXT,
    LPGT_Seite INTEGER
);

CREATE TABLE LP_DIDAKTIK (
    LPD_ObjectID INTEGER PRIMARY KEY,
    LPD_FK_LPG INTEGER,
    LPD_Text TEXT,
    LPD_Seite INTEGER
);

CREATE TABLE LP_BILDUNGSAUFGABEN (
    LPBA_ObjectID INTEGER PRIMARY KEY,
    LPBA_FK_LPG INTEGER,
    LPBA_Text TEXT,
    LPBA_Seite INTEGER
);

-- Saved searches; LPV_FK_Subbereich 0 means all areas.
CREATE TABLE LP_VORLAGEN (
    LPV_ObjectID INTEGER PRIMARY KEY,
    LPV_FK_Bereich INTEGER,
    LPV_FK_Subbereich INTEGER,
    LPV_Suchtext TEXT,
    LPV_Operator TEXT,
    LPV_chkGliederung BOOLEAN,
    LPV_chkGegenstand BOOLEAN,
    LPV_chkSchulstufe BOOLEAN,
    LPV_chkBereich BOOLEAN,
    LPV_chkGliederungstext BOOLEAN,
    LPV_chkSeitenverweis BOOLEAN,
    LPV_chkSeitenverweisUE BOOLEAN,
    LPV_chkGliederungsheader BOOLEAN
);

INSERT INTO LP_QUELLEN VALUES
    (1, 'LP', 'Lehrplan der Volksschule', 'Beispielausgabe, Wien 2024');

INSERT INTO LP_SCHULSTUFEN VALUES
    (1, '1. Schulstufe'),
    (2, '2. Schulstufe'),
    (3, '3. Schulstufe'),
    (4, '4. Schulstufe');

-- Lehrplan Volksschule (LP)
INSERT INTO LP_BEREICHE VALUES
    (1, 'Deutsch, Lesen, Schreiben', 'LP', NULL),
    (2, 'Mathematik', 'LP', NULL),
    (3, 'Sachunterricht', 'LP', NULL);

INSERT INTO LP_SUBBEREICHE VALUES
    (1, 1, 1, 'SP', 'Sprechen'),
    (2, 1, 2, 'LE', 'Lesen'),
    (3, 1, 3, 'LE', 'Lesen'),
    (4, 2, 1, 'ZA', 'Arbeiten mit Zahlen'),
    (5, 2, 2, 'GR', 'Arbeiten mit Größen'),
    (6, 3, 3, 'NA', 'Natur');

INSERT INTO LP_GLIEDERUNG VALUES
    (1, 1, 1, 'Hörverstehen:'),
    (2, 1, 2, 'Lesefertigkeit:'),
    (3, 1, 3, 'Leseerziehung:'),
    (4, 2, 4, 'Aufbau des Zahlenraums:'),
    (5, 2, 5, 'Messen:'),
    (6, 3, 6, 'Pflanzen und Tiere:');

INSERT INTO LP_GLIEDERUNGTEXT VALUES
    (1, 1, 'Lernziel', 'Aufmerksam zuhören und das Gehörte wiedergeben.', 12),
    (2, 1, 'Beispiele', 'Kurze Erzählungen nacherzählen und Fragen zum Gehörten stellen.', 13),
    (3, 2, 'Lernziel', 'Wörter und kurze Sätze sinnerfassend lesen.', 15),
    (4, 3, 'Lernziel', 'Freude am Lesen entwickeln und Kinderbücher kennenlernen.', 18),
    (5, 4, 'Lernziel', 'Den Zahlenraum bis 100 erarbeiten; Zahlen lesen und schreiben.', 22),
    (6, 5, 'Lernziel', 'Längen mit selbst gewählten Maßen messen und vergleichen.', 24),
    (7, 6, 'Lernziel', 'Pflanzen und Tiere der Umgebung beobachten und benennen.', 30);

INSERT INTO LP_VORLAGEN VALUES
    (1, 1, 0, 'lesen', 'AND', 1, 1, 1, 1, 1, 1, 0, 1),
    (2, 2, 4, 'Zahlen', 'AND', 1, 1, 1, 1, 1, 1, 0, 1);
