-- Tables and columns that ElviVio's SQL uses. Datum columns hold the date picker's text,
SET NAMES utf8mb4;
-- e.g. 'Freitag, 18. Dezember 2026', because the program stores and compares pckDate.Text.
DROP TABLE IF EXISTS Eintragungen, Gesperrte, Studenten, Status, Sprachkurse, Studiengruppen;

CREATE TABLE Studiengruppen (
  studgru_id INT AUTO_INCREMENT PRIMARY KEY,
  Studiengruppe VARCHAR(100) NOT NULL,
  Fehlquote INT NOT NULL DEFAULT 0,
  AnzahlTage INT NOT NULL DEFAULT 0,
  Vorlauf INT NOT NULL DEFAULT 0,
  Semvon DATE NOT NULL,
  Sembis DATE NOT NULL
);

CREATE TABLE Sprachkurse (
  sprachkurs_id INT AUTO_INCREMENT PRIMARY KEY,
  Kursname VARCHAR(100) NOT NULL,
  Fehlquote INT NOT NULL DEFAULT 0
);

CREATE TABLE Studenten (
  stud_id INT AUTO_INCREMENT PRIMARY KEY,
  Matrikelnummer VARCHAR(20) NOT NULL,
  Name VARCHAR(100) NOT NULL,
  Vorname VARCHAR(100) NOT NULL,
  studgru_id INT,
  sprachkurs_id INT,
  Admin VARCHAR(1) NOT NULL DEFAULT '',
  Archiv TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE Status (
  status_id INT AUTO_INCREMENT PRIMARY KEY,
  Status VARCHAR(50) NOT NULL
);
INSERT INTO Status (Status) VALUES ('Noch nicht bestätigt'), ('Gelöscht');

CREATE TABLE Eintragungen (
  eintr_id INT AUTO_INCREMENT PRIMARY KEY,
  Datum VARCHAR(50) NOT NULL,
  stud_id INT NOT NULL,
  Wann VARCHAR(50),
  status_id INT NOT NULL,
  inlist VARCHAR(3),
  sprachkurs_id INT,
  StatvonWem VARCHAR(100),
  EintrvonWem VARCHAR(100),
  Info TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE Gesperrte (
  gesperrt_id INT AUTO_INCREMENT PRIMARY KEY,
  Datum VARCHAR(50) NOT NULL,
  studgru_id INT NOT NULL,
  Begrundung VARCHAR(255)
);
