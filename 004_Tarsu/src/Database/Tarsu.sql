-- Empty Tarsu database at build 16, as AggiornamentiVersione leaves it.
-- Jet compares text without regard to case, so text columns are COLLATE NOCASE.
-- Dates written by the program (fDate) are 'dd/mm/yyyy' text.
-- Tables and columns that AggiornamentiVersione creates have the types it gives them as the
-- Jet stand-in turns them into SQLite ones: long is INTEGER, datetime is TEXT, varchar is NOCASE.

CREATE TABLE DatabaseInfo (
  Versione INTEGER,
  VersionePrimaLogin INTEGER
);
INSERT INTO DatabaseInfo (Versione, VersionePrimaLogin) VALUES (16, 16);

CREATE TABLE WriteTest (
  WriteHere INTEGER
);
INSERT INTO WriteTest (WriteHere) VALUES (1);

-- Passwords are saved in lower case (frmModificaPassword).
CREATE TABLE Utenti (
  Username TEXT COLLATE NOCASE,
  Password TEXT COLLATE NOCASE
);
INSERT INTO Utenti (Username, Password) VALUES ('admin', 'admin');

CREATE TABLE Sincronizzazione (
  CatastoPlanimetrieSincronizzati VARCHAR(1) COLLATE NOCASE,
  CatastoDocfaSincronizzati VARCHAR(1) COLLATE NOCASE
);
INSERT INTO Sincronizzazione (CatastoPlanimetrieSincronizzati, CatastoDocfaSincronizzati) VALUES ('N', 'N');

CREATE TABLE DatiTipoImport (
  IDTipoImport INTEGER,
  DescrizioneTipoImport VARCHAR(255) COLLATE NOCASE,
  DescrizioneShortTipoImport VARCHAR(255) COLLATE NOCASE
);
INSERT INTO DatiTipoImport (IDTipoImport, DescrizioneTipoImport, DescrizioneShortTipoImport) VALUES (1, 'Dati Metrici TARSU', 'TARSU');
INSERT INTO DatiTipoImport (IDTipoImport, DescrizioneTipoImport, DescrizioneShortTipoImport) VALUES (2, 'Dati Metrici TARES', 'TARES');

-- Plan flows (Planimetrie.EseguiImport).
CREATE TABLE CAT_PlanimetrieImport (
  IDImport INTEGER,
  DataImportazione TEXT,
  NumeroRighe INTEGER,
  CONSTRAINT PK_PlanimetrieImport PRIMARY KEY (IDImport)
);

-- As Jet does, a value that is not a number for a Long column or too long for a VarChar is refused.
CREATE TABLE CAT_Planimetrie (
  IDPlanimetria INTEGER,
  fIDImport INTEGER,
  Comune VARCHAR(4) COLLATE NOCASE CHECK (length(Comune) <= 4),
  Campo1 VARCHAR(20) COLLATE NOCASE CHECK (length(Campo1) <= 20),
  Identificativo INTEGER CHECK (typeof(Identificativo) IN ('integer', 'null')),
  Sezione VARCHAR(3) COLLATE NOCASE CHECK (length(Sezione) <= 3),
  Foglio VARCHAR(4) COLLATE NOCASE CHECK (length(Foglio) <= 4),
  Numero VARCHAR(5) COLLATE NOCASE CHECK (length(Numero) <= 5),
  Denominatore VARCHAR(5) COLLATE NOCASE CHECK (length(Denominatore) <= 5),
  Subalterno VARCHAR(5) COLLATE NOCASE CHECK (length(Subalterno) <= 5),
  NomeFile VARCHAR(255) COLLATE NOCASE CHECK (length(NomeFile) <= 255),
  CONSTRAINT PK_Planimetrie PRIMARY KEY (IDPlanimetria)
);

-- Dati Metrici flows: one table per table of Schema\TARSU.XSD and Schema\TARSU_TARES_2013.XSD,
-- with IDImport first. The *_Id columns hold 'IDImport-key'.
CREATE TABLE DatiRichiesta (
  IDImport INTEGER,
  DataIniziale TEXT COLLATE NOCASE,
  N_File INTEGER,
  N_File_Tot INTEGER,
  fIDTipoImport INTEGER
);

CREATE TABLE DatiOut (
  IDImport INTEGER,
  Comune TEXT COLLATE NOCASE
);

CREATE TABLE Uiu (
  IDImport INTEGER,
  Categoria TEXT COLLATE NOCASE,
  Superficie INTEGER,
  Uiu_Id TEXT COLLATE NOCASE
);

CREATE TABLE Identificativo (
  IDImport INTEGER,
  SezUrb TEXT COLLATE NOCASE,
  Foglio TEXT COLLATE NOCASE,
  Numero TEXT COLLATE NOCASE,
  Denominatore TEXT COLLATE NOCASE,
  Sub TEXT COLLATE NOCASE,
  Uiu_Id TEXT COLLATE NOCASE,
  IncrociaPlanimetria VARCHAR(1) COLLATE NOCASE,
  IncrociaDocfa VARCHAR(1) COLLATE NOCASE
);

CREATE TABLE Indirizzo (
  IDImport INTEGER,
  Toponimo TEXT COLLATE NOCASE,
  Denom TEXT COLLATE NOCASE,
  Civico TEXT COLLATE NOCASE,
  Localita TEXT COLLATE NOCASE,
  Uiu_Id TEXT COLLATE NOCASE
);

CREATE TABLE Ubicazione (
  IDImport INTEGER,
  Piano TEXT COLLATE NOCASE,
  Interno TEXT COLLATE NOCASE,
  Scala TEXT COLLATE NOCASE,
  Uiu_Id TEXT COLLATE NOCASE
);

CREATE TABLE DatiMetrici (
  IDImport INTEGER,
  Ambiente TEXT COLLATE NOCASE,
  SuperficieA INTEGER,
  Altezza INTEGER,
  AltezzaMax INTEGER,
  Uiu_Id TEXT COLLATE NOCASE
);

CREATE TABLE DatiNuovi (
  IDImport INTEGER,
  SuperficieTotale INTEGER,
  SuperficieConvenzionale INTEGER,
  DataInizioValidita VARCHAR(8) COLLATE NOCASE,
  DataFineValidita VARCHAR(8) COLLATE NOCASE,
  DataCertificazione VARCHAR(8) COLLATE NOCASE,
  CodiceStradaComunale VARCHAR(255) COLLATE NOCASE,
  DatiNuovi_Id VARCHAR(255) COLLATE NOCASE,
  Uiu_Id VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE Provvedimento (
  IDImport INTEGER,
  Data VARCHAR(8) COLLATE NOCASE,
  Protocollo VARCHAR(255) COLLATE NOCASE,
  DatiNuovi_Id VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE CodiceStradaNazionale (
  IDImport INTEGER,
  Comune VARCHAR(4) COLLATE NOCASE,
  ProgStrada VARCHAR(20) COLLATE NOCASE,
  DatiNuovi_Id VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE Soggetti (
  IDImport INTEGER,
  Soggetti_Id TEXT COLLATE NOCASE,
  Uiu_Id TEXT COLLATE NOCASE
);

-- Sesso is 1 (M) or 2 (F); DataNascita is 'ddmmyyyy' text.
CREATE TABLE Pf (
  IDImport INTEGER,
  CF TEXT COLLATE NOCASE,
  Cognome TEXT COLLATE NOCASE,
  Nome TEXT COLLATE NOCASE,
  Sesso INTEGER,
  DataNascita TEXT COLLATE NOCASE,
  Comune TEXT COLLATE NOCASE,
  Pf_Id TEXT COLLATE NOCASE,
  Soggetti_Id TEXT COLLATE NOCASE
);

CREATE TABLE Pnf (
  IDImport INTEGER,
  CF TEXT COLLATE NOCASE,
  Denominazione TEXT COLLATE NOCASE,
  Sede TEXT COLLATE NOCASE,
  Pnf_Id TEXT COLLATE NOCASE,
  Soggetti_Id TEXT COLLATE NOCASE
);

CREATE TABLE DatiAtto (
  IDImport INTEGER,
  DatiAtto_Id VARCHAR(255) COLLATE NOCASE,
  Pf_Id VARCHAR(255) COLLATE NOCASE,
  Pnf_Id VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE Repertorio (
  IDImport INTEGER,
  Numero VARCHAR(12) COLLATE NOCASE,
  Raccolta VARCHAR(12) COLLATE NOCASE,
  DatiAtto_Id VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE EsitiAgenzia (
  IDImport INTEGER
);

CREATE TABLE EsitiComune (
  IDImport INTEGER
);

CREATE TABLE Quadratura (
  IDImport INTEGER
);

CREATE TABLE Riepilogo (
  IDImport INTEGER
);

-- Code tables read by the screens.

-- ID is the category as the flows write it in Uiu.Categoria: letter and two digits.
CREATE TABLE TipCategorieFabbricati (
  ID TEXT COLLATE NOCASE,
  Descrizione TEXT COLLATE NOCASE
);
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A01', 'Abitazioni di tipo signorile');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A02', 'Abitazioni di tipo civile');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A03', 'Abitazioni di tipo economico');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A04', 'Abitazioni di tipo popolare');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A05', 'Abitazioni di tipo ultrapopolare');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A06', 'Abitazioni di tipo rurale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A07', 'Abitazioni in villini');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A08', 'Abitazioni in ville');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A09', 'Castelli, palazzi di pregio artistico o storico');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A10', 'Uffici e studi privati');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A11', 'Abitazioni ed alloggi tipici dei luoghi');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B01', 'Collegi, convitti, ricoveri, conventi, caserme');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B02', 'Case di cura ed ospedali senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B03', 'Prigioni e riformatori');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B04', 'Uffici pubblici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B05', 'Scuole e laboratori scientifici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B06', 'Biblioteche, pinacoteche, musei, gallerie, accademie');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B07', 'Cappelle ed oratori non destinati al culto pubblico');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B08', 'Magazzini sotterranei per depositi di derrate');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C01', 'Negozi e botteghe');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C02', 'Magazzini e locali di deposito');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C03', 'Laboratori per arti e mestieri');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C04', 'Fabbricati e locali per esercizi sportivi senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C05', 'Stabilimenti balneari e di acque curative senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C06', 'Stalle, scuderie, rimesse, autorimesse');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C07', 'Tettoie chiuse od aperte');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D01', 'Opifici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D02', 'Alberghi e pensioni');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D03', 'Teatri, cinematografi, sale per concerti e spettacoli');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D04', 'Case di cura ed ospedali con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D05', 'Istituti di credito, cambio e assicurazione');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D06', 'Fabbricati e locali per esercizi sportivi con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D07', 'Fabbricati per attivita industriali');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D08', 'Fabbricati per attivita commerciali');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D09', 'Edifici galleggianti o sospesi, ponti privati a pedaggio');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D10', 'Fabbricati per funzioni produttive connesse ad attivita agricole');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E01', 'Stazioni per servizi di trasporto');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E02', 'Ponti comunali e provinciali soggetti a pedaggio');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E03', 'Costruzioni e fabbricati per speciali esigenze pubbliche');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E04', 'Recinti chiusi per speciali esigenze pubbliche');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E05', 'Fabbricati costituenti fortificazioni');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E06', 'Fari, semafori, torri per orologio comunale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E07', 'Fabbricati destinati all''esercizio pubblico dei culti');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E08', 'Fabbricati e costruzioni nei cimiteri');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E09', 'Edifici a destinazione particolare');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F01', 'Aree urbane');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F02', 'Unita collabenti');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F03', 'Unita in corso di costruzione');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F04', 'Unita in corso di definizione');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F05', 'Lastrici solari');

-- Ambiente codes of the DatiMetrici rows.
CREATE TABLE TipAmbienti (
  CodiceAmbiente TEXT COLLATE NOCASE,
  DescrizioneAmbiente TEXT COLLATE NOCASE
);
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('A', 'Vani principali');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('B', 'Vani accessori a servizio diretto');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('C', 'Vani accessori a servizio indiretto');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('D', 'Balconi, terrazzi e simili comunicanti');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('E', 'Balconi, terrazzi e simili non comunicanti');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('F', 'Aree scoperte o assimilabili');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('G', 'Altre superfici scoperte');
INSERT INTO TipAmbienti (CodiceAmbiente, DescrizioneAmbiente) VALUES ('H', 'Altri vani coperti');

-- Groups of categories for the building search; the screen leaves out 'Opifici'.
CREATE TABLE Raggruppamenti (
  IDRaggruppamento INTEGER,
  DescrizioneRaggruppamento TEXT COLLATE NOCASE
);
INSERT INTO Raggruppamenti (IDRaggruppamento, DescrizioneRaggruppamento) VALUES (1, 'Abitazioni');
INSERT INTO Raggruppamenti (IDRaggruppamento, DescrizioneRaggruppamento) VALUES (2, 'Uffici e studi');
INSERT INTO Raggruppamenti (IDRaggruppamento, DescrizioneRaggruppamento) VALUES (3, 'Negozi e laboratori');
INSERT INTO Raggruppamenti (IDRaggruppamento, DescrizioneRaggruppamento) VALUES (4, 'Pertinenze');
INSERT INTO Raggruppamenti (IDRaggruppamento, DescrizioneRaggruppamento) VALUES (5, 'Opifici');

CREATE TABLE RaggruppamentiCategorie (
  IDRaggruppamento INTEGER,
  IDCategoria TEXT COLLATE NOCASE
);
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A01');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A02');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A03');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A04');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A05');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A06');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A07');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A08');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A09');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (1, 'A11');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (2, 'A10');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (3, 'C01');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (3, 'C03');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (4, 'C02');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (4, 'C06');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (4, 'C07');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (5, 'D01');
INSERT INTO RaggruppamentiCategorie (IDRaggruppamento, IDCategoria) VALUES (5, 'D07');

-- Municipalities by cadastral code (DatiOut.Comune, Pf.Comune, Pnf.Sede).
CREATE TABLE Comuni (
  codice_catastale TEXT COLLATE NOCASE,
  comune TEXT COLLATE NOCASE,
  provincia TEXT COLLATE NOCASE,
  cap TEXT COLLATE NOCASE
);
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('H501', 'ROMA', 'RM', '00100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('F205', 'MILANO', 'MI', '20100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('F839', 'NAPOLI', 'NA', '80100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('L219', 'TORINO', 'TO', '10100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('G273', 'PALERMO', 'PA', '90100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('D969', 'GENOVA', 'GE', '16100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('A944', 'BOLOGNA', 'BO', '40100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('D612', 'FIRENZE', 'FI', '50100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('A662', 'BARI', 'BA', '70100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('L736', 'VENEZIA', 'VE', '30100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('L781', 'VERONA', 'VR', '37100');
INSERT INTO Comuni (codice_catastale, comune, provincia, cap) VALUES ('C351', 'CATANIA', 'CT', '95100');
