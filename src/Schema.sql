-- The data files that the rest of the hotel program fills, each a SQLite file with the table of
-- its own name (Generico.mdb holds Camere_Inagibili), with the columns that this program reads or
-- writes. Run in an empty data folder: sqlite3 < Schema.sql
-- Dates are yyyyMMdd text; codes and room numbers are text.
ATTACH 'TipiCamere.mdb' AS TipiCamere;
CREATE TABLE TipiCamere.TipiCamere (NumeroHotel INTEGER, Sigla TEXT, Descrizione TEXT, Tipologia TEXT);
ATTACH 'NumeriCamere.mdb' AS NumeriCamere;
CREATE TABLE NumeriCamere.NumeriCamere (NumeroHotel INTEGER, NumeroCamera TEXT, TipoCamera TEXT, PostiLetto INTEGER);
ATTACH 'Generico.mdb' AS Generico;
CREATE TABLE Generico.Camere_Inagibili (NumeroHotel INTEGER, NumeroCamera TEXT, DataInizio TEXT, DataFine TEXT);
ATTACH 'Scheda_Cliente.mdb' AS Scheda_Cliente;
CREATE TABLE Scheda_Cliente.Scheda_Cliente (NumeroHotel INTEGER, NumeroProgressivo INTEGER, NumeroPrenotazione INTEGER, NumeroCamera TEXT, Partito TEXT, DataArrivo TEXT, DataPartenza TEXT);
ATTACH 'Scheda_Prenotazione.mdb' AS Scheda_Prenotazione;
CREATE TABLE Scheda_Prenotazione.Scheda_Prenotazione (NumeroHotel INTEGER, NumeroPrenotazione INTEGER, TipoPrenotazione TEXT);
ATTACH 'Camere_Prenotazione.mdb' AS Camere_Prenotazione;
CREATE TABLE Camere_Prenotazione.Camere_Prenotazione (NumeroHotel INTEGER, NumeroPrenotazione INTEGER, NumeroCamera TEXT, TipoPrenotazione TEXT, NumeroPersone INTEGER, DataArrivo TEXT, DataPartenza TEXT);
ATTACH 'Multilingua.mdb' AS Multilingua;
CREATE TABLE Multilingua.Multilingua (NumeroHotel INTEGER, Testo1 TEXT, Testo2 TEXT, Testo3 TEXT, Testo4 TEXT, Testo5 TEXT, Testo6 TEXT);
