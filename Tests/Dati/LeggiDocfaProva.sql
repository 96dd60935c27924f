-- Dati di prova per il database LeggiDocfa dei test (dopo stubs/LeggiDocfa/LeggiDocfa.sql): un DOCFA con
-- l'unità foglio 12 numero 345 sub 1 dei flussi di esempio e un'unità che nessun flusso ha, con una scheda
-- planimetrica.
INSERT INTO DatiGenerali (fIDImportIDDocfa, fIDImport, fIDDocfa, DataRealizzazioneVariazione, NumeroMappale, DataMappale)
  VALUES ('1-RM0012345', 1, 'RM0012345', '15/03/2011', '345', '10/01/2011');
INSERT INTO UnitaImmobiliari (IDUnitaImmobiliari, fIDImport, fIDImportIDDocfa, TipoOperazione, Sezione, Foglio, Numero, Denominatore, Subalterno, Indirizzo)
  VALUES (1, 1, '1-RM0012345', 'V', '', '12', '345', NULL, '1', 'VIA GARIBALDI 10');
INSERT INTO UnitaImmobiliari (IDUnitaImmobiliari, fIDImport, fIDImportIDDocfa, TipoOperazione, Sezione, Foglio, Numero, Denominatore, Subalterno, Indirizzo)
  VALUES (2, 1, '1-RM0012345', 'C', '', '12', '999', NULL, '2', 'VIA GARIBALDI 12');
INSERT INTO Schede (fIDImport, fIDImportIDDocfa, IdentificativoImmobile, NomeFilePlanimetrico, NumeroScheda, Scala)
  VALUES (1, '1-RM0012345', 1, 'RM0012345', 1, '1:200');
INSERT INTO DatiCensuari (fIDImportIDDocfa, IdentificativoImmobile, SezioneUrbana, Foglio, Numero, Subalterno)
  VALUES ('1-RM0012345', 1, '', '12', '345', '1');
