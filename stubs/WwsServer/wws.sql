-- WWS tables used by TORDENOR, with sample notes (SQLite). Seed a file with: sqlite3 wws.db < wws.sql
CREATE TABLE LieferscheinVerschickt (Lieferschein TEXT PRIMARY KEY, Status INT, Versandart TEXT, Verfahren INT, Produkt INT, Service INT, Kolli INT, Beipack TEXT, Anzahl INT,
  Gewicht1 FLOAT, Gewicht2 FLOAT, Gewicht3 FLOAT, Gewicht4 FLOAT, Gewicht5 FLOAT, Gewicht6 FLOAT, Gewicht7 FLOAT, Gewicht8 FLOAT, Gewicht9 FLOAT, Versandkosten FLOAT, Kommentar TEXT);
CREATE TABLE Formularverfolgung (Lieferschein TEXT PRIMARY KEY, Lieferscheinnummer TEXT, Lieferschein_Kunden_Nr TEXT, Lieferschein_Name1 TEXT, Lieferschein_Name2 TEXT, Lieferschein_AP TEXT,
  Lieferschein_Straße TEXT, Lieferschein_PLZ TEXT, Lieferschein_Ort TEXT, Lieferschein_Land TEXT, Lieferschein_Datum DATETIME, Lieferschein_Betreff TEXT);
CREATE TABLE Formular_Zusatz1 (Nummer TEXT, Formular_Art TEXT, Ansprechpartner_ID INT);
CREATE TABLE Ansprechpartner (Kundennummer TEXT, ID INT, EMail TEXT);

INSERT INTO LieferscheinVerschickt VALUES
 ('A1001', 0, 'DHL', NULL, 0, 0, 0, '', 1, 2.5, 0, 0, 0, 0, 0, 0, 0, 0, 6.9, 'Bitte vor 12 Uhr'),
 ('A1002', 1, 'DHL', 1, 0, 113, 0, 'Rechnung', 2, 12.5, 8.25, 0, 0, 0, 0, 0, 0, 0, 14.8, NULL),
 ('A1003', 0, NULL, 53, 0, 5309, 0, NULL, 1, 4, 0, 0, 0, 0, 0, 0, 0, 0, 32.5, 'Zollpapiere beilegen'),
 ('A1004', 0, '', 54, 0, 5413, 16, NULL, 1, 30, 0, 0, 0, 0, 0, 0, 0, 0, 48, NULL),
 ('A1005', 2, 'DHL', 1, 0, 0, 0, NULL, 1, 1.2, 0, 0, 0, 0, 0, 0, 0, 0, 5.9, 'versendet'),
 ('A1006', 99, 'Spedition', 1, 0, 0, 0, NULL, 1, 250, 0, 0, 0, 0, 0, 0, 0, 0, 120, 'storniert');
INSERT INTO Formularverfolgung VALUES
 ('A1001', 'L24001', 'K10001', 'Müller Maschinenbau GmbH', 'Einkauf', 'Herr Huber', 'Hauptstraße 12', '80331', 'München', 'DE', '2024-03-04 09:15:00', 'Ersatzteile'),
 ('A1002', 'L24002', 'K10002', 'Schmidt & Söhne KG', NULL, 'Frau Weber', 'Am Markt 3', '50667', 'Köln', 'DE', '2024-03-04 11:40:00', 'Lieferung 2/3'),
 ('A1003', 'L24003', 'K20001', 'Alpen Technik AG', NULL, 'Herr Keller', 'Bahnhofstrasse 7', '8001', 'Zürich', 'CH', '2024-03-05 08:00:00', NULL),
 ('A1004', 'L24004', 'K20002', 'Donau Handel GmbH', 'Lager', NULL, 'Ringstraße 45', '1010', 'Wien', 'AT', '2024-03-05 14:30:00', 'Muster'),
 ('A1005', 'L24005', 'K10001', 'Müller Maschinenbau GmbH', 'Einkauf', 'Herr Huber', 'Hauptstraße 12', '80331', 'München', 'DE', '2024-02-28 10:00:00', NULL),
 ('A1006', 'L24006', 'K10003', 'Bau Kraft GmbH', NULL, NULL, 'Industrieweg 1', '70173', 'Stuttgart', 'DE', '2024-02-27 16:20:00', NULL);
INSERT INTO Formular_Zusatz1 VALUES ('A1001', 'Lieferschein', 1), ('A1002', 'Rechnung', 1);
INSERT INTO Ansprechpartner VALUES ('K10001', 1, 'einkauf@mueller-maschinenbau.example'), ('K10002', 1, 'weber@schmidt-soehne.example');
