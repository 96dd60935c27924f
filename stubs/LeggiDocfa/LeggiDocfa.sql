-- Stands in for the database of the sibling product LeggiDocfa, which can't be had here.
-- Only the tables and columns that Tarsu reads (Docfa.vb, frmDocfa.vb, frmSincronizzaDatiMetriciDocfa.vb).
-- Jet compares text without regard to case, so text columns are COLLATE NOCASE.

CREATE TABLE DatiGenerali (
  fIDImportIDDocfa TEXT COLLATE NOCASE,
  fIDImport INTEGER,
  fIDDocfa TEXT COLLATE NOCASE,
  DataRealizzazioneVariazione TEXT COLLATE NOCASE,
  NumeroMappale TEXT COLLATE NOCASE,
  DataMappale TEXT COLLATE NOCASE
);

CREATE TABLE UnitaImmobiliari (
  IDUnitaImmobiliari INTEGER,
  fIDImport INTEGER,
  fIDImportIDDocfa TEXT COLLATE NOCASE,
  TipoOperazione TEXT COLLATE NOCASE,
  Sezione TEXT COLLATE NOCASE,
  Foglio TEXT COLLATE NOCASE,
  Numero TEXT COLLATE NOCASE,
  Denominatore INTEGER,
  Subalterno TEXT COLLATE NOCASE,
  Indirizzo TEXT COLLATE NOCASE
);

CREATE TABLE TipoVariazione (
  CodiceVariazione TEXT COLLATE NOCASE,
  DescrizioneVariazione TEXT COLLATE NOCASE
);
INSERT INTO TipoVariazione (CodiceVariazione, DescrizioneVariazione) VALUES ('C', 'Costituzione');
INSERT INTO TipoVariazione (CodiceVariazione, DescrizioneVariazione) VALUES ('V', 'Variazione');
INSERT INTO TipoVariazione (CodiceVariazione, DescrizioneVariazione) VALUES ('S', 'Soppressione');

CREATE TABLE Schede (
  fIDImport INTEGER,
  fIDImportIDDocfa TEXT COLLATE NOCASE,
  IdentificativoImmobile INTEGER,
  NomeFilePlanimetrico TEXT COLLATE NOCASE,
  NumeroScheda INTEGER,
  Scala TEXT COLLATE NOCASE
);

CREATE TABLE DatiCensuari (
  fIDImportIDDocfa TEXT COLLATE NOCASE,
  IdentificativoImmobile INTEGER,
  SezioneUrbana TEXT COLLATE NOCASE,
  Foglio TEXT COLLATE NOCASE,
  Numero TEXT COLLATE NOCASE,
  Subalterno TEXT COLLATE NOCASE
);
