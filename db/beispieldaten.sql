-- Example data for a first start: one group, one course, four students (1004 is an admin),
-- one blocked day.
INSERT INTO Studiengruppen (Studiengruppe, Fehlquote, AnzahlTage, Vorlauf, Semvon, Sembis)
  VALUES ('BW 2026', 50, 5, 3, '2026-09-01', '2027-08-31');
INSERT INTO Sprachkurse (Kursname, Fehlquote) VALUES ('Englisch B2', 50);
INSERT INTO Studenten (Matrikelnummer, Name, Vorname, studgru_id, sprachkurs_id, Admin) VALUES
  ('1001', 'Muster', 'Max', 1, 1, ''),
  ('1002', 'Beispiel', 'Erika', 1, 1, ''),
  ('1003', 'Schmidt', 'Anna', 1, 1, ''),
  ('1004', 'Verwaltung', 'Petra', 1, 1, 'x');
INSERT INTO Gesperrte (Datum, studgru_id, Begrundung) VALUES ('Donnerstag, 24. Dezember 2026', 1, 'Heiligabend');
