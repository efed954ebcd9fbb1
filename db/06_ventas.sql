-- privivan: fuel sales and movements: stored procedures of the manual sales, finishing a stuck
-- sale, notes cancellation and odometer capture; and the station's own equipment that no page creates.
SET DATEFORMAT YMD
GO
-- Row 0 of the catalogues that a movement names when it has no company, department, driver, vehicle,
-- dispatcher, user or invoice series (the pages list them with "> 0" and read a movement's names unguarded).
IF NOT EXISTS (SELECT * FROM TEmpresas WHERE NumEmpresa = 0)
BEGIN
  SET IDENTITY_INSERT TEmpresas ON
  INSERT INTO TEmpresas (NumEmpresa, RazonSocial, Siglas) VALUES (0, 'NINGUNA', '')
  SET IDENTITY_INSERT TEmpresas OFF
END
IF NOT EXISTS (SELECT * FROM TDeptos WHERE NumDepto = 0)
BEGIN
  SET IDENTITY_INSERT TDeptos ON
  INSERT INTO TDeptos (NumDepto, NumEmpresa, Descripcion) VALUES (0, 0, 'NINGUNO')
  SET IDENTITY_INSERT TDeptos OFF
END
IF NOT EXISTS (SELECT * FROM TConductores WHERE NumConductor = 0)
BEGIN
  SET IDENTITY_INSERT TConductores ON
  INSERT INTO TConductores (NumConductor, NumEmpresa, Nombre, SobreNombre) VALUES (0, 0, 'NINGUNO', 'NINGUNO')
  SET IDENTITY_INSERT TConductores OFF
END
IF NOT EXISTS (SELECT * FROM TVehiculos WHERE NumVehiculo = 0)
BEGIN
  SET IDENTITY_INSERT TVehiculos ON
  INSERT INTO TVehiculos (NumVehiculo, NumEmpresa, Descripcion, Placas) VALUES (0, 0, 'NINGUNO', 'NINGUNO')
  SET IDENTITY_INSERT TVehiculos OFF
END
IF NOT EXISTS (SELECT * FROM TDespachadores WHERE NumDesp = 0)
BEGIN
  SET IDENTITY_INSERT TDespachadores ON
  INSERT INTO TDespachadores (NumDesp, Nombre, SobreNombre, EstadoOper) VALUES (0, 'NINGUNO', 'NINGUNO', 0)
  SET IDENTITY_INSERT TDespachadores OFF
END
IF NOT EXISTS (SELECT * FROM TUsuarios WHERE NumUsuario = 0)
BEGIN
  SET IDENTITY_INSERT TUsuarios ON
  INSERT INTO TUsuarios (NumUsuario, Identificador, Nombre, SobreNombre, EstadoOper) VALUES (0, 'SISTEMA', 'SISTEMA', 'SISTEMA', 0)
  SET IDENTITY_INSERT TUsuarios OFF
END
IF NOT EXISTS (SELECT * FROM TSeriesFact WHERE NumSerie = 0)
BEGIN
  SET IDENTITY_INSERT TSeriesFact ON
  INSERT INTO TSeriesFact (NumSerie, NumEs, Descripcion, SerieBF) VALUES (0, 0, '', '')
  SET IDENTITY_INSERT TSeriesFact OFF
END
GO
-- The fuel positions come from the dispensers' controller, not from a page: two positions of station 1, both
-- at rest (a sale left in the middle, EstadoActual 7, is what a controller leaves when it stops).
IF NOT EXISTS (SELECT * FROM TPosCarga WHERE NumEs = 1 AND NumPosCarga = 1)
  INSERT INTO TPosCarga (NumEs, NumPosCarga, Descripcion, EstadoActual, EstadoPC, Producto, DescripcionProducto, Precio, FechaMov)
  VALUES (1, 1, 'POSICION 1', 1, 1, 1, 'MAGNA', 20, getdate())
IF NOT EXISTS (SELECT * FROM TPosCarga WHERE NumEs = 1 AND NumPosCarga = 2)
  INSERT INTO TPosCarga (NumEs, NumPosCarga, Descripcion, EstadoActual, EstadoPC, Producto, DescripcionProducto, Precio, FechaMov)
  VALUES (1, 2, 'POSICION 2', 1, 1, 1, 'MAGNA', 20, getdate())
-- Their hose sells MAGNA (Producto1), as the cut by fuel position reads their products; they are the two
-- sides of dispenser 1 (db/05_despachadores.sql), as despachadoresenPC lists them.
UPDATE TPosCarga SET Producto1 = Producto, NumDispensario = 1, NumLadoDisp = NumPosCarga WHERE NumEs = 1 AND Producto1 = 0
GO
IF NOT EXISTS (SELECT * FROM TDespachadores WHERE NumDesp > 0)
  INSERT INTO TDespachadores (Nombre, SobreNombre, EstadoOper, Identificador, NumExhibidorProductos, Saldo, TipoVenta, FechaCaducidad, DiasAutSem, DiasAut, HorasAut)
  VALUES ('DESPACHADOR UNO', 'DESP1', 1, '4080000000000001', 1, 0, 1, '2030-12-31', '1111111', '0000000000000000000000000000000', '111111111111111111111111')
GO
IF NOT EXISTS (SELECT * FROM TIdentificadores WHERE Identificador = '4080000000000001')
  INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma)
  SELECT '4080000000000001', 0, 4, NumDesp, 0 FROM TDespachadores WHERE Identificador = '4080000000000001'
GO
UPDATE TPosCarga SET NumDespachador = (SELECT min(NumDesp) FROM TDespachadores WHERE NumDesp > 0)
WHERE NumEs = 1 AND NumPosCarga = 2 AND NumDespachador = 0
GO
-- A product that is not fuel (Tipo 0), with its stock in display stand 1 (1000 pieces, which the tests share).
IF NOT EXISTS (SELECT * FROM TProductos WHERE Tipo = 0 AND Producto > 0)
BEGIN
  INSERT INTO TProductos (Producto, Codigo, Descripcion, Precio, PrecioFact, Tipo, Disponibles, FolioVales, Unidad, ManejoInventario)
  VALUES (10, '10', 'ACEITE', 85, 85, 0, 1, 0, 'PZA', 1)
  INSERT INTO TExistenciasProductos (NumEs, NumExhibidorProductos, Producto, Existencia) VALUES (1, 1, 10, 1000)
END
GO
-- Cash sale typed by hand for a dispatcher at a fuel position (ventas_manuales_contado): a movement of type 2
-- (cash, no company) that the dispatcher owes; products that are not fuel leave display stand 1.
-- @TipoProducto: 10 fuel, 20 other product; @Monto 0: volume × price.
CREATE PROCEDURE dbo.VentaManualContado
  @NumEs int, @NumDesp int, @NumPosCarga int, @NumUsuario int, @Volumen decimal(18,4),
  @Producto int, @TipoProducto int, @Monto money
AS
BEGIN
  DECLARE @Precio money, @SaldoAnt money
  SELECT @Precio = Precio FROM TProductos WHERE Producto = @Producto
  IF @Monto = 0 SET @Monto = round(@Volumen * isnull(@Precio, 0), 2)
  SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDesp
  INSERT INTO TMovs (NumEs, NumPosCarga, NumDespachador, NumUsuario, NumEmpresa, TipoMov, TipoVenta, Producto,
                     Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, @NumPosCarga, @NumDesp, @NumUsuario, 0, 2, 0, @Producto,
          isnull(@Precio, 0), @Volumen, @Monto, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Monto, 'VENTA MANUAL CONTADO', getdate(), getdate())
  UPDATE TDespachadores SET Saldo = Saldo - @Monto WHERE NumDesp = @NumDesp
  IF @TipoProducto = 20
    UPDATE TExistenciasProductos SET Existencia = Existencia - @Volumen
    WHERE NumEs = @NumEs AND NumExhibidorProductos = 1 AND Producto = @Producto
END
GO
-- Cancels a product note (cancelar_notas): the movement is marked cancelled, the dispatcher (type 2) or the
-- company (type 3) gets its amount back, a product leaves no stock behind, and the log keeps who did it.
CREATE PROCEDURE dbo.CancelarNota
  @NumMov int, @NumUsuario int
AS
BEGIN
  DECLARE @TipoMov int, @Monto money, @NumDesp int, @NumEmpresa int, @Producto int, @Volumen decimal(18,4), @NumEs int
  SELECT @TipoMov = TipoMov, @Monto = Monto, @NumDesp = NumDespachador, @NumEmpresa = NumEmpresa,
         @Producto = Producto, @Volumen = Volumen, @NumEs = NumEs
  FROM TMovs WHERE NumMov = @NumMov AND Cancelado = 0 AND NumFactura = 0
  IF @TipoMov IS NULL
  BEGIN
    RAISERROR('Movimiento cancelado, facturado o no encontrado', 16, 1)
    RETURN
  END
  UPDATE TMovs SET Cancelado = 1 WHERE NumMov = @NumMov
  IF @TipoMov = 2
    UPDATE TDespachadores SET Saldo = Saldo + @Monto WHERE NumDesp = @NumDesp
  IF @TipoMov = 3
    UPDATE TEmpresas SET Saldo = Saldo + @Monto WHERE NumEmpresa = @NumEmpresa
  UPDATE TExistenciasProductos SET Existencia = Existencia + @Volumen
  WHERE NumEs = @NumEs AND NumExhibidorProductos = 1 AND Producto = @Producto
    AND @Producto IN (SELECT Producto FROM TProductos WHERE Tipo = 0)
  INSERT INTO TBitacora (NumUsuario, NumDespachador, NumEmpresa, Descripcion)
  VALUES (@NumUsuario, isnull(@NumDesp, 0), isnull(@NumEmpresa, 0), 'Cancelo Nota: ' + ltrim(str(@NumMov)))
END
GO
-- Finishes by hand a sale that the fuel position left open (manualmente): the sale is booked with the amount
-- typed and the litres it gives at the position's price, and the position is free again.
CREATE PROCEDURE dbo.FinalizaVenta
  @NumEs int, @NumPosCarga int, @Cantidad money, @LitrosEntregados decimal(18,4), @Totalizador decimal(18,4)
AS
BEGIN
  DECLARE @NumDesp int, @NumEmpresa int, @NumConductor int, @NumVehiculo int, @Producto int, @Precio money,
          @NumCentro int, @TipoMov int, @SaldoAnt money, @NumMov int
  SELECT @NumDesp = NumDespachador, @NumEmpresa = NumEmpresa, @NumConductor = NumConductor, @NumVehiculo = NumVehiculo,
         @Producto = Producto, @Precio = Precio, @NumCentro = NumCentro
  FROM TPosCarga WHERE NumEs = @NumEs AND NumPosCarga = @NumPosCarga
  IF @NumEmpresa > 0
  BEGIN
    SET @TipoMov = 3
    SELECT @SaldoAnt = Saldo FROM TEmpresas WHERE NumEmpresa = @NumEmpresa
    UPDATE TEmpresas SET Saldo = Saldo - @Cantidad WHERE NumEmpresa = @NumEmpresa
  END
  ELSE
  BEGIN
    SET @TipoMov = 2
    SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDesp
    UPDATE TDespachadores SET Saldo = Saldo - @Cantidad WHERE NumDesp = @NumDesp
  END
  INSERT INTO TMovs (NumEs, NumPosCarga, NumDespachador, NumEmpresa, NumConductor, NumVehiculo, NumCentro, TipoMov, Producto,
                     Precio, Volumen, Monto, Totalizador, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, @NumPosCarga, isnull(@NumDesp, 0), isnull(@NumEmpresa, 0), isnull(@NumConductor, 0), isnull(@NumVehiculo, 0),
          isnull(@NumCentro, 0), @TipoMov, @Producto, @Precio, @LitrosEntregados, @Cantidad, @Totalizador,
          isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Cantidad, 'VENTA FINALIZADA MANUALMENTE', getdate(), getdate())
  SET @NumMov = @@IDENTITY
  -- The vehicle and the driver whose identifiers authorized the sale used them now (liberar_chipst reads it).
  UPDATE TVehiculos SET FechaUltVenta = getdate() WHERE NumVehiculo = @NumVehiculo AND NumVehiculo > 0
  UPDATE TConductores SET FechaUltVenta = getdate() WHERE NumConductor = @NumConductor AND NumConductor > 0
  UPDATE TPosCarga SET EstadoActual = 1, NumMov = @NumMov, Monto = @Cantidad, Volumen = @LitrosEntregados, FechaMov = getdate()
  WHERE NumEs = @NumEs AND NumPosCarga = @NumPosCarga
END
GO
-- The same for a sale charged to a partner centre's company (TPosCarga.NumCentro > 0); the centre's folio and
-- its company are not known here (0, 0 from the caller) and are given later by actualizar_folio_CR.
CREATE PROCEDURE dbo.FinalizaVentaCentro
  @NumEs int, @NumPosCarga int, @Cantidad money, @LitrosEntregados decimal(18,4), @Totalizador decimal(18,4),
  @FolioCR int, @NumEmpresaCentro int
AS
BEGIN
  EXEC dbo.FinalizaVenta @NumEs, @NumPosCarga, @Cantidad, @LitrosEntregados, @Totalizador
  IF @FolioCR > 0
    UPDATE TMovs SET FolioCR = ltrim(str(@FolioCR))
    WHERE NumMov = (SELECT NumMov FROM TPosCarga WHERE NumEs = @NumEs AND NumPosCarga = @NumPosCarga)
END
GO
-- Odometer typed by hand (kilometraje_manual): the odometer goes to the capture (@Ident, type 14) and to the
-- vehicle's last fuel sale that came without one.
CREATE PROCEDURE dbo.Kilometraje
  @Ident int, @Kilometraje decimal(18,4)
AS
BEGIN
  DECLARE @NumVehiculo int, @NumMov int
  SELECT @NumVehiculo = NumVehiculo FROM TMovs WHERE NumMov = @Ident
  UPDATE TMovs SET Kilometraje = @Kilometraje WHERE NumMov = @Ident
  SELECT TOP 1 @NumMov = NumMov FROM TMovs
  WHERE NumVehiculo = @NumVehiculo AND NumVehiculo > 0 AND TipoMov = 3 AND Cancelado = 0 AND isnull(Kilometraje, 0) = 0
  ORDER BY NumMov DESC
  IF @NumMov IS NOT NULL
    UPDATE TMovs SET Kilometraje = @Kilometraje WHERE NumMov = @NumMov
END
GO
-- Both positions print on the station's ticket printer 1 (seeded in db/13_configuracion.sql), where
-- reimpresion_tickets queues a reprint (TImpresionesPend, which the print agent reads).
UPDATE TPosCarga SET NumImpresora = 1 WHERE NumEs = 1 AND NumPosCarga IN (1, 2) AND NumImpresora = 0
GO
