-- Identificadores LIBRES en existencia de la estación para dar de alta conductores (alta_conductor solo acepta
-- un identificador con TLocalizacionId <= 1; la baja del conductor lo deja libre otra vez). ConductoresTests.
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000101', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000102', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000103', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000104', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000105', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000106', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000107', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000108', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000109', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000110', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000111', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6100000000000112', 0, 1, 0, 0)
GO
