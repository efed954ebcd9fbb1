-- Partner centres (TCentrosSelvoto) and the sales charged to them.

-- A cash ticket (@Folio = its NumMov: TipoMov 2, no company) charged to a company (a centre's company or one
-- of the centre's clients booked locally): a consumption (TipoMov 3) of the ticket's station, product and
-- price on pump 0 (cancelar_movimientos takes a manual sale with a pump for a chip sale), with the volume of
-- the amount charged, that points back at the ticket by NumMovFact; the ticket is marked as
-- assigned to a company (NumFactura -1) and the company's balance goes down by the amount.
-- The caller reads the new movement with Select @@IDENTITY.
CREATE PROCEDURE dbo.VentaManualTicket
  @Folio int, @NumEmpresa int, @NumDepto int, @NumConductor int, @NumVehiculo int, @NumUsuario int,
  @Fecha datetime, @Descripcion varchar(100), @Monto money
AS
BEGIN
  DECLARE @NumEs int, @Producto int, @Precio money, @Volumen decimal(18,4), @SaldoAnt money
  SELECT @NumEs = NumEs, @Producto = Producto, @Precio = Precio, @Volumen = Volumen
  FROM TMovs WHERE NumMov = @Folio
  IF @Precio > 0 SET @Volumen = round(@Monto / @Precio, 4)
  SELECT @SaldoAnt = Saldo FROM TEmpresas WHERE NumEmpresa = @NumEmpresa
  UPDATE TMovs SET NumFactura = -1 WHERE NumMov = @Folio
  UPDATE TEmpresas SET Saldo = Saldo - @Monto, FechaUltCargo = @Fecha WHERE NumEmpresa = @NumEmpresa
  INSERT INTO TMovs (NumEs, NumPosCarga, NumEmpresa, NumDepto, NumConductor, NumVehiculo, NumUsuario, NumMovFact, TipoMov,
                     Producto, Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (isnull(@NumEs, 0), 0, @NumEmpresa, @NumDepto, @NumConductor, @NumVehiculo, @NumUsuario, @Folio, 3,
          isnull(@Producto, 0), isnull(@Precio, 0), isnull(@Volumen, 0), @Monto, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Monto,
          @Descripcion, @Fecha, getdate())
END
GO
-- A manual sale typed by hand to a company (the partner centres' sales, actualizar_folio_CR3, the undoing of a
-- cancelled chip sale in cancelar_movimientos): a consumption (TipoMov 3) on pump 0 whose NumMovFact is its own
-- number (cancelar_movimientos gives such a sale back with AbonoEmpresaMasivo), volume = amount / price, and the
-- company's balance goes down by the amount. @Tipo as in VentaManualContado: 10 fuel, 20 other product (leaves
-- display stand 1). The caller reads the new movement with Select @@IDENTITY.
CREATE PROCEDURE dbo.VentaManual
  @NumEs int, @NumEmpresa int, @NumDepto int, @NumConductor int, @NumVehiculo int, @NumUsuario int,
  @Fecha datetime, @Monto money, @Descripcion varchar(100), @Producto int, @Tipo int
AS
BEGIN
  DECLARE @Precio money, @Volumen decimal(18,4), @SaldoAnt money, @NumMov int
  SELECT @Precio = Precio FROM TProductos WHERE Producto = @Producto
  SET @Volumen = 0
  IF @Precio > 0 SET @Volumen = round(@Monto / @Precio, 4)
  SELECT @SaldoAnt = Saldo FROM TEmpresas WHERE NumEmpresa = @NumEmpresa
  UPDATE TEmpresas SET Saldo = Saldo - @Monto, FechaUltCargo = @Fecha WHERE NumEmpresa = @NumEmpresa
  INSERT INTO TMovs (NumEs, NumPosCarga, NumEmpresa, NumDepto, NumConductor, NumVehiculo, NumUsuario, TipoMov,
                     Producto, Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, 0, @NumEmpresa, @NumDepto, @NumConductor, @NumVehiculo, @NumUsuario, 3,
          @Producto, isnull(@Precio, 0), @Volumen, @Monto, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Monto,
          @Descripcion, @Fecha, getdate())
  SET @NumMov = @@IDENTITY
  UPDATE TMovs SET NumMovFact = @NumMov WHERE NumMov = @NumMov
  IF @Tipo = 20
    UPDATE TExistenciasProductos SET Existencia = Existencia - @Volumen
    WHERE NumEs = @NumEs AND NumExhibidorProductos = 1 AND Producto = @Producto
END
GO
-- A sale made at this station for a partner centre's customer and finished here from the authorization code that
-- the centre gave (ventas_manuales_centro): a consumption (TipoMov 3) of the centre's own company at pump
-- @Bomba by dispatcher @Vendedor, product = the consumption key, @LitrosDescontados litres for
-- @PesosDescontados, with the centre's folio and the odometer; the company's balance goes down by the amount.
-- @SaldoPesos (the customer's balance at the centre) has no place here.
CREATE PROCEDURE dbo.FinalizaVentaManualCentro
  @NumEs int, @NumEmpresa int, @ClaveConsumo int, @SaldoPesos money, @PesosDescontados money,
  @LitrosDescontados decimal(18,4), @Bomba int, @Vendedor int, @FolioCR int, @NumCentro int, @Fecha datetime,
  @Odometro int
AS
BEGIN
  DECLARE @Precio money, @SaldoAnt money
  SET @Precio = 0
  IF @LitrosDescontados > 0 SET @Precio = round(@PesosDescontados / @LitrosDescontados, 2)
  SELECT @SaldoAnt = Saldo FROM TEmpresas WHERE NumEmpresa = @NumEmpresa
  UPDATE TEmpresas SET Saldo = Saldo - @PesosDescontados, FechaUltCargo = @Fecha WHERE NumEmpresa = @NumEmpresa
  INSERT INTO TMovs (NumEs, NumPosCarga, NumDespachador, NumEmpresa, NumCentro, TipoMov, Producto, Precio, Volumen, Monto,
                     SaldoAnt, Saldo, Kilometraje, FolioCR, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, @Bomba, @Vendedor, @NumEmpresa, @NumCentro, 3, @ClaveConsumo, @Precio, @LitrosDescontados, @PesosDescontados,
          isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @PesosDescontados, @Odometro, ltrim(str(@FolioCR)),
          'VENTA MANUAL CENTRO', @Fecha, getdate())
END
GO
-- Data of CentrosTests (transferir_a_centro / importar_deptos2): a company whose department 'Foraneo' has a driver
-- and two vehicles with their cards (location 5 driver, 6 vehicle) and authorized products, with no sale since 2020.
DECLARE @Emp int, @Depto int, @Num int
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('FLOTILLA TRANSFERIR PRUEBA', 'FLOTRA', 'FTP010101AA1', 2, 1, 1)
SET @Emp = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp, 'Foraneo')
SET @Depto = @@IDENTITY
INSERT INTO TConductores (NumEmpresa, NumDepto, Nombre, SobreNombre, Identificador, EstadoOper, CargaMax, CreditoMax, FechaUltVenta, FechaCaducidad, DiasAut, DiasAutSem, HorasAut)
VALUES (@Emp, @Depto, 'Conductor Foraneo Prueba', 'CFORANEO', '6310000000000001', 1, 300, 900, '2020-03-10', '2030-12-31', '1111111111111111111111111111111', '1111111', '111111111111111111111111')
SET @Num = @@IDENTITY
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6310000000000001', 0, 5, @Num, 0)
INSERT INTO TProductosAut (TipoRegistro, NumRegistro, Producto) VALUES ('c', @Num, 1)
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, CargaMax, CreditoMax, FechaUltVenta, FechaCaducidad, DiasAut, DiasAutSem, HorasAut)
VALUES (@Emp, @Depto, 'Camion Foraneo Uno', 'TRA-001', '6300000000000001', 1, 500, 1500, '2020-03-10', '2030-12-31', '1111111111111111111111111111111', '1111111', '111111111111111111111111')
SET @Num = @@IDENTITY
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6300000000000001', 0, 6, @Num, 0)
INSERT INTO TProductosAut (TipoRegistro, NumRegistro, Producto) VALUES ('v', @Num, 1)
INSERT INTO TProductosAut (TipoRegistro, NumRegistro, Producto) VALUES ('v', @Num, 2)
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, CargaMax, CreditoMax, FechaUltVenta, FechaCaducidad, DiasAut, DiasAutSem, HorasAut)
VALUES (@Emp, @Depto, 'Camion Foraneo Dos', 'TRA-002', '6300000000000002', 1, 600, 1800, '2020-03-10', '2030-12-31', '1111111111111111111111111111111', '1111111', '111111111111111111111111')
SET @Num = @@IDENTITY
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6300000000000002', 0, 6, @Num, 0)
INSERT INTO TProductosAut (TipoRegistro, NumRegistro, Producto) VALUES ('v', @Num, 3)
GO
-- A free card for the user that CentrosTests creates and then provisions at a remote centre (alta_usuario_centro2).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6400000000000001', 0, 1, 0, 0)
GO
