-- privivan: productos, exhibidores y aceites: procedimientos de inventario y el formato de vale
-- con que alta_producto y consulta_productos llenan su lista.
INSERT INTO TTFormatoVale (Descripcion, Inicio, TamanoFact, TamanoVale)
SELECT 'GENERAL', 0, 0, 0 WHERE NOT EXISTS (SELECT * FROM TTFormatoVale)
GO
-- Entrada (1) o salida (2) del almacén general de un producto (compras_productos la llama con 1):
-- TProductos.Disponibles es el inventario del almacén; TEntradasSalidas guarda el movimiento.
CREATE PROCEDURE dbo.CompraProductos
  @TipoEntradaSalida int, @Cantidad decimal(18,4), @Producto int, @NumUsuario int, @Descripcion varchar(100)
AS
BEGIN
  DECLARE @Inicial decimal(18,4), @Final decimal(18,4)
  SELECT @Inicial = Disponibles FROM TProductos WHERE Producto = @Producto
  SET @Inicial = isnull(@Inicial, 0)
  IF @TipoEntradaSalida = 2
    SET @Final = @Inicial - @Cantidad
  ELSE
    SET @Final = @Inicial + @Cantidad
  INSERT INTO TEntradasSalidas (Producto, Cantidad, InventarioInicial, InventarioFinal, NumUsuario, TipoEntradaSalida, Descripcion)
  VALUES (@Producto, @Cantidad, @Inicial, @Final, @NumUsuario, @TipoEntradaSalida, @Descripcion)
  UPDATE TProductos SET Disponibles = @Final WHERE Producto = @Producto
END
GO
-- Ingreso de un producto a un exhibidor (entrada_salida_exhibidor: el exhibidor destino de un traspaso):
-- suma la existencia del exhibidor y deja el movimiento en TMovs (TipoMov 13, como entrada_salida_exhibidor2).
CREATE PROCEDURE dbo.sp_Insert_IngresoProd
  @Producto int, @Cantidad decimal(18,4), @NumExhibidorProductos int, @NumUsuario int, @Descripcion varchar(100),
  @TipoEntradaSalida int, @NumCorteTurno int
AS
BEGIN
  DECLARE @NumEs int, @Anterior decimal(18,4)
  SELECT @NumEs = NumEs, @Anterior = Existencia FROM TExistenciasProductos
  WHERE Producto = @Producto AND NumExhibidorProductos = @NumExhibidorProductos
  IF @NumEs IS NULL
  BEGIN
    SELECT @NumEs = NumEs FROM TExhibidoresProductos WHERE NumExhibidorProductos = @NumExhibidorProductos
    SET @Anterior = 0
    INSERT INTO TExistenciasProductos (NumEs, NumExhibidorProductos, Existencia, Producto)
    VALUES (isnull(@NumEs, 0), @NumExhibidorProductos, 0, @Producto)
  END
  UPDATE TExistenciasProductos SET Existencia = Existencia + @Cantidad
  WHERE Producto = @Producto AND NumExhibidorProductos = @NumExhibidorProductos
  INSERT INTO TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, NumCorteTurno, TipoMov, Descripcion, SaldoAnt, Saldo, Monto, Producto, Volumen, Totalizador)
  VALUES (isnull(@NumEs, 0), 0, 0, @NumUsuario, @NumCorteTurno, 13, @Descripcion, @Anterior, @Anterior + @Cantidad, 0, @Producto, @Cantidad, @Anterior + @Cantidad)
END
GO
-- Salida de un producto de un exhibidor (el exhibidor origen de un traspaso): resta la existencia (TipoMov 14).
CREATE PROCEDURE dbo.sp_Insert_SalidaProd
  @Producto int, @Cantidad decimal(18,4), @NumExhibidorProductos int, @NumUsuario int, @Descripcion varchar(100),
  @TipoEntradaSalida int, @NumCorteTurno int
AS
BEGIN
  DECLARE @NumEs int, @Anterior decimal(18,4)
  SELECT @NumEs = NumEs, @Anterior = Existencia FROM TExistenciasProductos
  WHERE Producto = @Producto AND NumExhibidorProductos = @NumExhibidorProductos
  UPDATE TExistenciasProductos SET Existencia = Existencia - @Cantidad
  WHERE Producto = @Producto AND NumExhibidorProductos = @NumExhibidorProductos
  INSERT INTO TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, NumCorteTurno, TipoMov, Descripcion, SaldoAnt, Saldo, Monto, Producto, Volumen, Totalizador)
  VALUES (isnull(@NumEs, 0), 0, 0, @NumUsuario, @NumCorteTurno, 14, @Descripcion, isnull(@Anterior, 0), isnull(@Anterior, 0) - @Cantidad, 0, @Producto, @Cantidad, isnull(@Anterior, 0) - @Cantidad)
END
GO
-- Un despachador de la estación 1 para el punto de venta de aceites (su exhibidor se asigna al iniciar el turno).
INSERT INTO TDespachadores (Nombre, SobreNombre, Identificador, EstadoOper, TipoVenta, FechaCaducidad, DiasAutSem, DiasAut, HorasAut)
SELECT 'DESPACHADOR 1', 'DESP1', '2000000000000001', 1, 1, '2030-12-31', '1111111', '0000000000000000000000000000000', '111111111111111111111111' WHERE NOT EXISTS (SELECT * FROM TDespachadores WHERE NumDesp > 0)
GO
