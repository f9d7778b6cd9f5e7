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
    (1, 'LP', 'Lehrplan der Volksschule', 'Beispielausgabe, Wien 2024'),
    (2, 'LPV', 'Lehrplan der Vorschulstufe', 'Beispielausgabe, Wien 2024'),
    (3, 'ASO', 'Lehrplan der Allgemeinen Sonderschule', 'Beispielausgabe, Wien 2024'),
    (4, 'BISTA', 'Bildungsstandards Mathematik, 4. Schulstufe', 'Beispielausgabe, Wien 2024'),
    (5, 'BISTA', 'Bildungsstandards Deutsch, 4. Schulstufe', 'Beispielausgabe, Wien 2024'),
    (6, 'SchUG', 'Schulunterrichtsgesetz', 'Beispielausgabe, Wien 2024');

INSERT INTO LP_SCHULSTUFEN VALUES
    (1, '1. Schulstufe'),
    (2, '2. Schulstufe'),
    (3, '3. Schulstufe'),
    (4, '4. Schulstufe'),
    (5, 'Vorschulstufe'),
    (6, 'alle Schulstufen');

INSERT INTO LP_BEREICHE VALUES
    (1, 'Deutsch, Lesen, Schreiben', 'LP', NULL),
    (2, 'Mathematik', 'LP', NULL),
    (3, 'Sachunterricht', 'LP', NULL),
    (4, 'Sprache und Sprechen', 'LPV', NULL),
    (5, 'Mengen und Formen', 'LPV', NULL),
    (6, 'Deutsch', 'ASO', NULL),
    (7, 'Mathematik', 'BISTA', 4),
    (8, 'Deutsch, Lesen, Schreiben', 'BISTA', 5),
    (9, 'Schulunterrichtsgesetz', 'SchUG', 6);

INSERT INTO LP_SUBBEREICHE VALUES
    (1, 1, 1, 'SP', 'Sprechen'),
    (2, 1, 2, 'LE', 'Lesen'),
    (3, 1, 3, 'LE', 'Lesen'),
    (4, 2, 1, 'ZA', 'Arbeiten mit Zahlen'),
    (5, 2, 2, 'GR', 'Arbeiten mit Größen'),
    (6, 3, 3, 'NA', 'Natur'),
    (7, 4, 5, 'ER', 'Erzählen'),
    (8, 4, 5, 'WO', 'Wortschatz'),
    (9, 5, 5, 'MZ', 'Mengen und Zahlen'),
    (10, 6, 1, 'LE', 'Lesen'),
    (11, 6, 2, 'SC', 'Schreiben'),
    (12, 7, 4, 'M1', 'Modellieren'),
    (13, 7, 4, 'M2', 'Operieren'),
    (14, 8, 4, 'D1', 'Lesen'),
    (15, 9, 6, 'A1', '1. Abschnitt: Aufnahme in die Schule'),
    (16, 9, 6, 'A2', '2. Abschnitt: Unterrichtsarbeit');

INSERT INTO LP_GLIEDERUNG VALUES
    (1, 1, 1, 'Hörverstehen:'),
    (2, 1, 2, 'Lesefertigkeit:'),
    (3, 1, 3, 'Leseerziehung:'),
    (4, 2, 4, 'Aufbau des Zahlenraums:'),
    (5, 2, 5, 'Messen:'),
    (6, 3, 6, 'Pflanzen und Tiere:'),
    (7, 1, 2, 'Leseunterricht:'),
    (8, 2, 4, 'Zahlbegriff:'),
    (9, 1, 1, 'Bildungs- und Lehraufgabe:'),
    (10, 3, 6, 'Bildungs- und Lehraufgabe:'),
    (11, 4, 7, 'Erzählen:'),
    (12, 4, 8, 'Wörter sammeln:'),
    (13, 5, 9, 'Mengen vergleichen:'),
    (14, 4, 7, 'Bildungs- und Lehraufgabe:'),
    (15, 4, 7, 'Sprachförderung:'),
    (16, 6, 10, 'Lesefertigkeit:'),
    (17, 6, 11, 'Schreibfertigkeit:'),
    (18, 7, 12, 'M1.1'),
    (19, 7, 13, 'M2.1'),
    (20, 8, 14, 'L1'),
    (21, 9, 15, '§ 3 Aufnahmsvoraussetzungen'),
    (22, 9, 16, '§ 17 Unterrichtsarbeit'),
    (23, 9, 16, '§ 18 Leistungsbeurteilung'),
    (24, 5, 9, 'Mengen erfahren:');

-- Texts are stored as they stand in the printed source: a hyphen between two small letters is a
-- word broken at a line end, and a line that starts with "-" is a list item.
INSERT INTO LP_GLIEDERUNGTEXT VALUES
    -- Lehrplan Volksschule (LP)
    (1, 1, 'Lernziel', 'Aufmerksam zuhören und das Gehörte wiedergeben.', 12),
    (2, 1, 'Beispiele', 'Kurze Erzählungen nacherzählen und Fragen zum Gehörten stellen.', 13),
    (3, 2, 'Lernziel', 'Wörter und kurze Sätze sinnerfassend lesen.', 15),
    (4, 2, 'Hinweis', 'Beim Vor-lesen auf Betonung achten:' || char(10) || '- deutlich sprechen' || char(10) || '- Pausen einhalten', 16),
    (5, 3, 'Lernziel', 'Freude am Lesen entwickeln und das ''Lieblingsbuch'' der Klasse wählen.', 18),
    (6, 4, 'Lernziel', 'Den Zahlenraum bis 100 erarbeiten; Zahlen lesen und schreiben.', 22),
    (7, 5, 'Lernziel', 'Längen mit selbst gewählten Maßen messen und vergleichen.', 24),
    (8, 6, 'Lernziel', 'Pflanzen und Tiere der Umgebung beobachten und benennen.', 30),
    -- Lehrplan Vorschulstufe (LPV)
    (9, 11, 'Lernziel', 'Erlebnisse in einfachen Sätzen erzählen.', 10),
    (10, 12, 'Lernziel', 'Neue Wörter sammeln und im Gespräch verwenden.', 11),
    (11, 13, 'Lernziel', 'Mengen bis 10 vergleichen und ordnen.', 14),
    -- Lehrplan Allgemeine Sonderschule (ASO)
    (12, 16, 'Lernziel', 'Buchstaben und Silben erkennen und zu Wörtern verbinden.', 20),
    (13, 17, 'Lernziel', 'Den eigenen Namen schreiben.', 22),
    -- Bildungsstandards (BISTA)
    (14, 18, 'Sachsituationen in die Sprache der Mathematik übersetzen', 'Die Schülerinnen und Schüler können aus Sachsituationen Rechenoperationen ableiten.', 7),
    (15, 18, 'Sachsituationen in die Sprache der Mathematik übersetzen', 'Die Schülerinnen und Schüler können Lösungen auf die Sachsituation beziehen.', 8),
    (16, 19, 'Mathematische Abläufe durchführen', 'Die Schülerinnen und Schüler können schriftlich addieren und subtrahieren.', 9),
    (17, 20, 'Lesefertigkeit', 'Die Schülerinnen und Schüler können altersgemäße Texte sinnerfassend lesen.', 5),
    -- Schulunterrichtsgesetz (SchUG)
    (18, 21, '(1)', 'Als ordentlicher Schüler ist aufzunehmen, wer die Aufnahmsvoraussetzungen erfüllt.', 1),
    (19, 22, '(1)', 'Der Lehrer hat in eigenverantwortlicher Unterrichts- und Erziehungsarbeit den Lehrstoff zu vermitteln.', 5),
    (20, 22, '(2)', 'Der Unterricht ist anschaulich und gegenwartsbezogen zu gestalten.', 5),
    (21, 23, '(1)', 'Die Leistungsbeurteilung hat sich auf die Mitarbeit und die Leistungsfeststellungen zu stützen.', 6);

-- Didaktische Grundsätze: LPDG (Volksschule) and LPDGV (Vorschule)
INSERT INTO LP_DIDAKTIK VALUES
    (1, 7, 'Der Leseunterricht knüpft an die Erfahrungen der Kinder an.', 40),
    (2, 7, 'Regelmäßiges Vorlesen weckt die Freude am Lesen.', 41),
    (3, 8, 'Zahlen werden an konkreten Mengen erfahren.', 44),
    (4, 15, 'Sprachförderung geschieht im Spiel und in Alltagssituationen.', 6),
    (5, 24, 'Mengen werden beim Spielen gelegt und verglichen.', 15);

-- Bildungs- und Lehraufgaben: LPBL (Volksschule) and LPBLV (Vorschule)
INSERT INTO LP_BILDUNGSAUFGABEN VALUES
    (1, 9, 'Die Kinder sollen Freude am Sprechen, Lesen und Schreiben gewinnen.', 3),
    (2, 10, 'Der Sachunterricht soll die Kinder befähigen, ihre Umwelt zu erschließen.', 5),
    (3, 14, 'Die Vorschulstufe fördert die sprachliche Entwicklung der Kinder.', 2);

INSERT INTO LP_VORLAGEN VALUES
    (1, 1, 0, 'lesen', 'AND', 1, 1, 1, 1, 1, 1, 0, 1),
    (2, 2, 4, 'Zahlen', 'AND', 1, 1, 1, 1, 1, 1, 0, 1);
