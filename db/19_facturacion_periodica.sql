-- Facturación periódica: hoja de factura mensual, factura al público en general de las ventas de
-- contado sin facturar.

-- AltaRFCPublicoGeneral: la empresa de contado del público en general (RFC genérico XAXX010101000), a la que se
-- facturan las ventas de contado sin empresa; se da de alta la primera vez (factura_mensual_nofacturado,
-- factura_mensual_realizar), en el estado de la estación.
CREATE PROCEDURE dbo.AltaRFCPublicoGeneral
AS
BEGIN
  IF NOT EXISTS (SELECT * FROM TEmpresas WHERE RFC = 'XAXX010101000')
    INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado, Direccion, Colonia, Ciudad)
    SELECT 'PUBLICO EN GENERAL', 'PUBLICO', 'XAXX010101000', 0, 1,
           IsNull((SELECT Min(Estado) FROM TEstados WHERE Estado = (SELECT Min(Estado) FROM TEstaciones WHERE NumEs > 0)), (SELECT Min(Estado) FROM TEstados)),
           '', '', ''
END
GO
-- DameFacturaMensual: ventas de un producto en el periodo (TMovs no canceladas), por su origen: contado al público
-- en posiciones de carga (sin empresa) y manual; contado de empresas; crédito de empresas en posiciones, manual y
-- basadas en ticket (con folio del centro); abonos (devoluciones) del producto.
CREATE PROCEDURE dbo.DameFacturaMensual @FechaIni datetime, @FechaFin datetime, @Producto int
AS
BEGIN
  DELETE FROM dbo.TFacturaMensualVentas
  INSERT INTO dbo.TFacturaMensualVentas ([Ventas Contado], [Ventas Contado Emp.], [Ventas Empresas], [Manual Empresas], [Basadas Ticket], [Manual Contado], Abonos)
  SELECT IsNull(Sum(CASE WHEN TipoMov = 2 AND NumEmpresa = 0 AND NumPosCarga > 0 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 2 AND NumEmpresa > 0 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 3 AND NumPosCarga > 0 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 3 AND NumPosCarga = 0 AND FolioCR = '' THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 3 AND NumPosCarga = 0 AND FolioCR <> '' THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 2 AND NumEmpresa = 0 AND NumPosCarga = 0 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 0 THEN Monto ELSE 0 END), 0)
  FROM TMovs
  WHERE Producto = @Producto AND Cancelado = 0 AND Fecha >= @FechaIni AND Fecha < @FechaFin
END
GO
-- DameFacturaMensual2: lo ya facturado del producto en el periodo, por el tipo de las ventas facturadas: crédito
-- (TipoMov 3), débito (5) y contado (2).
CREATE PROCEDURE dbo.DameFacturaMensual2 @FechaIni datetime, @FechaFin datetime, @Producto int
AS
BEGIN
  DELETE FROM dbo.TFacturaMensualFacturas
  INSERT INTO dbo.TFacturaMensualFacturas ([Facturas Credito], [Facturas Debito], [Facturas Contado])
  SELECT IsNull(Sum(CASE WHEN TipoMov = 3 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 5 THEN Monto ELSE 0 END), 0),
         IsNull(Sum(CASE WHEN TipoMov = 2 THEN Monto ELSE 0 END), 0)
  FROM TMovs
  WHERE Producto = @Producto AND Cancelado = 0 AND NumFactura > 0 AND Fecha >= @FechaIni AND Fecha < @FechaFin
END
GO
-- DameFacturaMensual3: ventas de contado del producto en el periodo que no se facturan, por tipo de venta
-- (la página muestra los tipos 6, 7 y 8).
CREATE PROCEDURE dbo.DameFacturaMensual3 @FechaIni datetime, @FechaFin datetime, @Producto int
AS
BEGIN
  DELETE FROM dbo.TFacturaMensualNoFact
  INSERT INTO dbo.TFacturaMensualNoFact (TipoVenta, Monto)
  SELECT TipoVenta, Sum(Monto)
  FROM TMovs
  WHERE Producto = @Producto AND Cancelado = 0 AND TipoMov = 2 AND TipoVenta IN (6, 7, 8) AND Fecha >= @FechaIni AND Fecha < @FechaFin
  GROUP BY TipoVenta
END
GO
