-- Datos de VehiculosTests (alta y modificacion de vehiculos): identificadores libres (TLocalizacionID 1)
-- para los vehiculos que dan de alta las pruebas; cada prueba da de baja los suyos, y la baja los deja libres.
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000001', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000002', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000003', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000004', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000005', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000006', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000007', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6A00000000000008', 0, 1, 0, 0)
GO
