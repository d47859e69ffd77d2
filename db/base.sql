-- The database of a fresh install: only the application data at version 1.00.0000. The program
-- brings it up to date with the update scripts on its first start.
CREATE TABLE APP_DATA (APP_DESC TEXT, APP_KEY TEXT PRIMARY KEY, APP_VALUE TEXT);
INSERT INTO APP_DATA VALUES ('Version of the database', 'PRODUCT_DB_VERSION', '1.00.0000');
