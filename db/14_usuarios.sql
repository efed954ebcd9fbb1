-- Usuarios, estaciones de trabajo y administración.
-- Tarjetas libres en existencia (TLocalizacionId 1) para dar de alta usuarios.
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000001', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000002', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000003', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000004', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000005', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000006', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3000000000000007', 0, 1, 0, 0)
GO
-- Datos del sistema que muestra la consola SQL (comunes/sql.aspx, GInfo): el primer dato lleva "SELVOTO".
CREATE PROCEDURE info
AS
SELECT 'SELVOTO ' + DB_NAME() AS Sistema,
       (SELECT TOP 1 SistemaSelvoto FROM TVersiones ORDER BY FechaAplicacion DESC) AS Version,
       GETDATE() AS Fecha
GO
-- Folios de facturas de la estación por serie (conexiones.aspx): los de la serie y cuántos se han usado.
CREATE PROCEDURE RPFacturasUtilFolio @NumEs int
AS
SELECT [Desc] = S.Descripcion, FolioInicial = IsNull(Min(F.NumFactura), S.NumFacturaSerie), FolioFinal = S.NumFacturaSerie,
       NoFacturas = Count(F.NumFactura)
FROM TSeriesFact S LEFT JOIN TFacturas F ON F.NumSerie = S.NumSerie
WHERE S.NumEs = @NumEs
GROUP BY S.NumSerie, S.Descripcion, S.NumFacturaSerie
GO
