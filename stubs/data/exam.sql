-- Stand-in for the host's exam database (an Access file, sent as Examens.mdb), which cannot be
-- had here: the report templates of a binder (PRESCRIPTION) and the tablet forms, as plain SQLite.
CREATE TABLE PRESCRIPTION (COMPTEUR INTEGER PRIMARY KEY AUTOINCREMENT, NOM TEXT COLLATE NOCASE,
  CLASSEUR TEXT COLLATE NOCASE, USER INTEGER);
CREATE TABLE LISTE_COMPRIME (LIBELLE TEXT COLLATE NOCASE);

INSERT INTO PRESCRIPTION (NOM, CLASSEUR, USER) VALUES
  ('Ordonnance simple', 'Médicaments', 1),
  ('Ordonnance bizone', 'Médicaments', 1);
INSERT INTO LISTE_COMPRIME VALUES ('comprimé'), ('gélule'), ('sachet');
