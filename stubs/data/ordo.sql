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
  ('Phlébite', 'B01AA03', '3400930003015', 'WARFARINE EXEMPLE 5 mg cp sécable', '1 comprimé le matin pendant 1 mois', 'warfarine', '', '1;10000000;000;0010;1', 1),
  ('Phlébite', 'A02BC01', '3400930006016', 'OMÉPRAZOLE EXEMPLE 20 mg gél gastrorésistante', '1 gélule le soir pendant 1 mois', 'oméprazole', '', '1;00100000;000;0010;1', 1);

INSERT INTO MEDICAMENT (LIB, POSOLOGIE, BULK, CIP13, CIP, USER) VALUES
  ('WARFARINE EXEMPLE 5 mg cp sécable', '1 comprimé le matin pendant 1 mois', '1;10000000;000;0010;1', '3400930003015', '3000301', 1),
  ('PARACÉTAMOL EXEMPLE 500 mg cp', '2 comprimés 3 fois par jour pendant 7 jours', '2;10101000;000;7000;1', '3400930001011', '3000101', 1),
  ('WARFARINE EXEMPLE 5 mg cp sécable', '1 comprimé matin et soir pendant 1 mois', '1;10100000;000;0010;1', '3400930003015', '3000301', 1);
