-- privivan: scalar functions that the code's queries call (dbo.xxx)
CREATE FUNCTION dbo.DameIVA (@Fecha datetime)
RETURNS decimal(9,4)
AS
BEGIN
  DECLARE @IVA decimal(9,4)
  SELECT TOP 1 @IVA = IVA FROM TEstaciones WHERE NumEs > 0 ORDER BY NumEs
  RETURN isnull(@IVA, 16)
END
GO
CREATE FUNCTION dbo.MontoSinIVAConIEPS (@Monto money, @Volumen decimal(18,4), @IEPS money, @Fecha datetime)
RETURNS money
AS
BEGIN
  RETURN @Monto / (1 + dbo.DameIVA(@Fecha) / 100)
END
GO
CREATE FUNCTION dbo.MontoIVA (@Monto money, @Volumen decimal(18,4), @IEPS money, @Fecha datetime)
RETURNS money
AS
BEGIN
  RETURN @Monto - @Monto / (1 + dbo.DameIVA(@Fecha) / 100)
END
GO
CREATE FUNCTION dbo.CreditoMax (@Num int, @Tipo int)
RETURNS money
AS
BEGIN
  DECLARE @C money
  IF @Tipo = 1
    SELECT @C = CreditoMax FROM TConductores WHERE NumConductor = @Num
  ELSE
    SELECT @C = CreditoMax FROM TVehiculos WHERE NumVehiculo = @Num
  RETURN @C
END
GO
CREATE FUNCTION dbo.Dame1PorCiento (@NumFactura int, @NumSerie int)
RETURNS money
AS
BEGIN
  DECLARE @M money, @IVAF decimal(9,4), @IVAE decimal(9,4)
  SELECT @M = Monto, @IVAF = IVA FROM TFacturas WHERE NumFactura = @NumFactura AND NumSerie = @NumSerie
  SELECT TOP 1 @IVAE = IVA FROM TEstaciones WHERE NumEs > 0 ORDER BY NumEs
  RETURN round(isnull(@M, 0) / (1 + isnull(@IVAF, 0) / 100) * (isnull(@IVAE, 0) - isnull(@IVAF, 0)) / 100, 2)
END
GO
CREATE FUNCTION dbo.NumManguera (@NumPosCarga int, @NumEs int, @Producto int)
RETURNS int
AS
BEGIN
  DECLARE @N int
  SELECT @N = CASE WHEN Producto1 = @Producto THEN 1 WHEN Producto2 = @Producto THEN 2 WHEN Producto3 = @Producto THEN 3 ELSE 0 END
  FROM TPosCarga WHERE NumPosCarga = @NumPosCarga AND NumEs = @NumEs
  RETURN isnull(@N, 0)
END
GO
CREATE FUNCTION dbo.ProductosAutorizados (@NumRegistro int, @TipoRegistro char(1))
RETURNS varchar(200)
AS
BEGIN
  DECLARE @S varchar(200), @P int
  SET @S = ''
  SELECT @P = min(Producto) FROM TProductosAut WHERE TipoRegistro = @TipoRegistro AND NumRegistro = @NumRegistro
  WHILE @P IS NOT NULL
  BEGIN
    SET @S = @S + CASE WHEN @S = '' THEN '' ELSE '#' END + ltrim(str(@P))
    SELECT @P = min(Producto) FROM TProductosAut WHERE TipoRegistro = @TipoRegistro AND NumRegistro = @NumRegistro AND Producto > @P
  END
  RETURN @S
END
GO
CREATE FUNCTION dbo.MenosSignificativo (@Valor decimal(18,4), @Largo int, @Decimales int)
RETURNS varchar(40)
AS
BEGIN
  DECLARE @V decimal(30,4), @I int
  SET @V = abs(isnull(@Valor, 0))
  SET @I = 0
  WHILE @I < @Decimales
  BEGIN
    SET @V = @V * 10
    SET @I = @I + 1
  END
  RETURN right(replicate('0', @Largo) + ltrim(str(floor(@V), 30, 0)), @Largo)
END
GO
CREATE FUNCTION dbo.fn_ExistenciaProducto (@Producto int, @Fecha datetime, @NumEs int, @Tipo int, @NumExhibidorProductos int)
RETURNS decimal(18,4)
AS
BEGIN
  DECLARE @E decimal(18,4)
  SELECT @E = sum(Existencia) FROM TExistenciasProductos
  WHERE Producto = @Producto AND NumExhibidorProductos = @NumExhibidorProductos
  RETURN isnull(@E, 0)
END
GO
