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
