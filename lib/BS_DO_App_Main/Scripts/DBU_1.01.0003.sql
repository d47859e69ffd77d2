-- The journal and entry types, served by the journal plug-in.
CREATE TABLE CODE_TYPEJOURNAL (CODE_ID INTEGER PRIMARY KEY, CODE_DESC TEXT, CODE_DESC_LONG TEXT, CODE_FILENAME TEXT, CODE_NAMESPACE TEXT);
INSERT INTO CODE_TYPEJOURNAL VALUES (1, 'Deer', 'Deer Journal', 'BS_CO_Wildlife_Deer.dll', 'BS_CO_Wildlife_Deer');
INSERT INTO CODE_TYPEJOURNAL VALUES (2, 'Deer Diary', 'Deer Diary Photo Album', 'BS_CO_Wildlife_Deer.dll', 'BS_CO_Wildlife_Deer');
CREATE TABLE CODE_TYPEENTRY (CODE_ID INTEGER, TYPEJOURNAL_ID INTEGER, CODE_DESC TEXT, CODE_DESC_LONG TEXT, CODE_FILENAME TEXT,
  CODE_NAMESPACE TEXT, PRIMARY KEY (CODE_ID, TYPEJOURNAL_ID));
INSERT INTO CODE_TYPEENTRY VALUES (4, 1, 'Deer Observation', 'Deer Observation loaded from camera images', 'BS_CO_Wildlife_Deer.dll', 'BS_CO_Wildlife_Deer.dlgEntryDeerObservation');
INSERT INTO CODE_TYPEENTRY VALUES (4, 2, 'Deer Observation', 'Deer Observation loaded from camera images', 'BS_CO_Wildlife_Deer.dll', 'BS_CO_Wildlife_Deer.dlgEntryDeerObservation');
UPDATE APP_DATA SET APP_VALUE = '1.01.0003' WHERE APP_KEY = 'PRODUCT_DB_VERSION';
