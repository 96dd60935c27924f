-- Un database Tarsu di una release vecchia, come AggiornamentiVersione si aspetta di trovarlo:
-- le tabelle di base ci sono, ma non DatabaseInfo, WriteTest, CAT_Planimetrie (con
-- CAT_PlanimetrieImport e Sincronizzazione), DatiNuovi (con Provvedimento e CodiceStradaNazionale)
-- né DatiTipoImport; mancano le colonne che i passi aggiungono (Identificativo.IncrociaPlanimetria e
-- IncrociaDocfa, DatiAtto.DatiAtto_Id, Pf_Id e Pnf_Id, Repertorio.DatiAtto_Id, DatiRichiesta.fIDTipoImport).

CREATE TABLE Utenti (Username TEXT COLLATE NOCASE, Password TEXT COLLATE NOCASE);
INSERT INTO Utenti VALUES ('admin', 'admin');

CREATE TABLE DatiRichiesta (IDImport INTEGER, DataIniziale TEXT COLLATE NOCASE, N_File INTEGER, N_File_Tot INTEGER);
INSERT INTO DatiRichiesta VALUES (1, '01/02/2011', 1, 1);
INSERT INTO DatiRichiesta VALUES (2, '01/03/2011', 1, 2);

CREATE TABLE Identificativo (IDImport INTEGER, SezUrb TEXT COLLATE NOCASE, Foglio TEXT COLLATE NOCASE,
  Numero TEXT COLLATE NOCASE, Denominatore TEXT COLLATE NOCASE, Sub TEXT COLLATE NOCASE, Uiu_Id TEXT COLLATE NOCASE);
INSERT INTO Identificativo VALUES (1, '', '0012', '345', '0', '2', '1-1');

CREATE TABLE DatiAtto (IDImport INTEGER);

CREATE TABLE Repertorio (IDImport INTEGER, Numero TEXT COLLATE NOCASE, Raccolta TEXT COLLATE NOCASE);
