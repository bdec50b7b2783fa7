-- Stand-in for the host's prescription database (an Access file, sent as patients.mdb), which
-- cannot be had here: treatment templates (TRTTYPE) and favourites with their last posologies
-- (MEDICAMENT), as a plain SQLite schema and a few rows for user 1.
CREATE TABLE TRTTYPE (
  COMPTEUR INTEGER PRIMARY KEY AUTOINCREMENT, LIBELLE TEXT COLLATE NOCASE, ATC TEXT, CIP13 TEXT COLLATE NOCASE,
  CIP TEXT COLLATE NOCASE, MED TEXT, POSOTEXTE TEXT, DCI TEXT, LABO TEXT, BULK TEXT, USER INTEGER);
CREATE TABLE MEDICAMENT (
  COMPTEUR INTEGER PRIMARY KEY AUTOINCREMENT, LIB TEXT COLLATE NOCASE, POSOLOGIE TEXT, BULK TEXT,
  CIP13 TEXT COLLATE NOCASE, CIP TEXT COLLATE NOCASE, USER INTEGER);

INSERT INTO TRTTYPE (LIBELLE, ATC, CIP13, MED, POSOTEXTE, DCI, LABO, BULK, USER) VALUES
  ('Hypertension', 'C09AA05', '3400930000011', 'RAMIPRIL 5 mg cp', '1 comprimé le matin pendant 1 mois', 'ramipril', '', '1;10000000;000;0010;1', 1),
  ('Hypertension', 'C08CA01', '3400930000035', 'AMLODIPINE 5 mg gél', '1 gélule le soir pendant 1 mois', 'amlodipine', '', '1;00100000;000;0010;1', 1);

INSERT INTO MEDICAMENT (LIB, POSOLOGIE, BULK, CIP13, CIP, USER) VALUES
  ('RAMIPRIL 5 mg cp', '1 comprimé le matin pendant 1 mois', '1;10000000;000;0010;1', '3400930000011', '3000001', 1),
  ('PARACETAMOL 500 mg cp', '2 comprimés 3 fois par jour pendant 7 jours', '2;10101000;000;7000;1', '3400930000028', '3000002', 1),
  ('RAMIPRIL 5 mg cp', '1 comprimé matin et soir pendant 1 mois', '1;10100000;000;0010;1', '3400930000011', '3000001', 1);
