-- privivan: stored procedures of the station configuration pages

-- The station's budget-refresh hour (estacionservicio.aspx reads it as a time); the seeded station has none.
UPDATE TEstaciones SET HoraActPresupuestos = '19000101 06:00' WHERE NumEs = 1 AND HoraActPresupuestos IS NULL
GO

-- Modo de despacho (mododedespacho.aspx): 0 or 1, the index of the mode the user picked, into
-- TConfiguracion 'ModoDeDespacho' (read by the operation menu and by the page itself).
CREATE PROCEDURE dbo.sp_ModoDeDespacho @Modo int
AS
BEGIN
  UPDATE TConfiguracion SET Valor = CONVERT(varchar(10), @Modo) WHERE UPPER(LTRIM(RTRIM(Variable))) = 'MODODEDESPACHO'
END
GO

-- Sale types 0 to 8 belong to the system (tipo_ventas.aspx lists and numbers the user's own types from 9 on,
-- as Max(TipoVenta) + 1); the seed holds 0 and 1, so the rest are reserved here.
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (2, 'RESERVADO 2', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (3, 'RESERVADO 3', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (4, 'RESERVADO 4', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (5, 'RESERVADO 5', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (6, 'RESERVADO 6', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (7, 'RESERVADO 7', 'D')
INSERT INTO TTipoVenta (TipoVenta, Descripcion, TipoRegistro) VALUES (8, 'RESERVADO 8', 'D')
GO

-- The station's scheduled processes (listar_procesos.aspx / proceso.aspx edit them; the programs that run them
-- are outside the web application): Programa 0 Autorizaciones, 1 Impresiones, 2 Control Volumetrico, 3 Tanques.
INSERT INTO TProcesos (NumProceso, Proceso, Descripcion, Programa, Repeticion, IntervaloRep, ResultadoUP, FechaUP, DescripcionUP, TipoProceso) VALUES (1, 'TANQUES', 'LECTURA DE TANQUES', 3, 1, 1, 0, '20000101 00:00', '', 0)
INSERT INTO TProcesos (NumProceso, Proceso, Descripcion, Programa, Repeticion, IntervaloRep, ResultadoUP, FechaUP, DescripcionUP, TipoProceso) VALUES (2, 'CONTROLVOLUMETRICO', 'ARCHIVOS DE CONTROL VOLUMETRICO', 2, 2, 1, 0, '20000101 00:00', '', 0)
GO

-- The station's general display stand (number 1 may serve several zones: alta_zona_gasolinera.aspx offers it
-- always, the other stands only while no zone holds them); a zone cannot be saved without a stand.
INSERT INTO TExhibidoresProductos (NumEs, NumExhibidorProductos, NumZonaGasolinera, Descripcion) VALUES (1, 1, 0, 'ALMACEN GENERAL')
GO

-- The station's printers are registered by its print program (outside the web application), as the fuel
-- positions come from the dispensers' controller: no page writes TImpresoras. Two printers of station 1, for
-- the kiosks (alta_kiosco.aspx / kiosco.aspx cannot save one without a printer) and the self-service printer.
INSERT INTO TImpresoras (NumEs, NumImpresora, Descripcion, EstadoConexion, MAC, NombreODireccion) VALUES (1, 1, 'IMPRESORA CAJA', 1, '00:11:22:33:44:01', '127.0.0.1')
INSERT INTO TImpresoras (NumEs, NumImpresora, Descripcion, EstadoConexion, MAC, NombreODireccion) VALUES (1, 2, 'IMPRESORA ISLA', 0, '00:11:22:33:44:02', '127.0.0.1')
GO

-- A free identifier for the wildcard dispatcher of the kiosk test (ConfiguracionTests).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4130000000000001', 0, 1, 0, 0)
GO
