-- privivan: dispatchers, fuel positions and shift cuts: stored procedures the pages call.

-- Abono (TTipoMov 12) a la cuenta de un despachador: deja el movimiento en TMovs (su NumMov es el
-- @@IDENTITY que lee abono_cargo_despachador) y sube el saldo del despachador.
CREATE PROCEDURE dbo.AbonoDespachador @NumEs int, @NumDesp int, @NumUsuario int, @Monto money, @Descripcion varchar(100)
AS
BEGIN
  DECLARE @SaldoAnt money
  SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDesp
  IF @SaldoAnt IS NULL
  BEGIN
    RAISERROR('No existe el despachador', 16, 1)
    RETURN
  END
  UPDATE TDespachadores SET Saldo = Saldo + @Monto WHERE NumDesp = @NumDesp
  INSERT INTO TMovs (NumEs, NumDespachador, NumUsuario, TipoMov, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, @NumDesp, @NumUsuario, 12, @Monto, @SaldoAnt, @SaldoAnt + @Monto, @Descripcion, getdate(), getdate())
END
GO
-- Cargo (TTipoMov 11) a la cuenta de un despachador: baja su saldo.
CREATE PROCEDURE dbo.CargoDespachador @NumEs int, @NumDesp int, @NumUsuario int, @Monto money, @Descripcion varchar(100)
AS
BEGIN
  DECLARE @SaldoAnt money
  SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDesp
  IF @SaldoAnt IS NULL
  BEGIN
    RAISERROR('No existe el despachador', 16, 1)
    RETURN
  END
  UPDATE TDespachadores SET Saldo = Saldo - @Monto WHERE NumDesp = @NumDesp
  INSERT INTO TMovs (NumEs, NumDespachador, NumUsuario, TipoMov, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES (@NumEs, @NumDesp, @NumUsuario, 11, @Monto, @SaldoAnt, @SaldoAnt - @Monto, @Descripcion, getdate(), getdate())
END
GO
-- Identificadores LIBRES en existencia de la estación, para dar de alta despachadores (alta_despachador
-- solo acepta un identificador con TLocalizacionId <= 1).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000001', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000002', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000003', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000004', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000005', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000006', 0, 1, 0, 0)
GO
-- Despachador de una posición de carga (despachadoresenPC): la posición queda con el identificador del
-- despachador en idPrepago (así la lee la página) y su número; con @NumDesp = 0 queda sin despachador.
CREATE PROCEDURE dbo.sp_Update_DespPC @NumPosCarga int, @NumDesp int
AS
BEGIN
  UPDATE TPosCarga SET NumDespachador = @NumDesp,
    idPrepago = isnull((SELECT Identificador FROM TDespachadores WHERE NumDesp = @NumDesp AND @NumDesp > 0), '')
  WHERE NumPosCarga = @NumPosCarga
END
GO
-- Identificadores libres para los despachadores de las pruebas de turnos (TurnosTests).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000011', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000012', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000013', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000014', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000015', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000016', 0, 1, 0, 0)
GO
-- Corte de turno de un despachador (corte_turno, listar_cortes_turno, corte_turno2, corte_turno_zonas): el
-- dinero entregado (@Total) queda como abono del despachador (TTipoMov 12) y sube su saldo; su último corte es
-- ahora, suelta sus zonas y queda en @Estado (2 disponible, 0 suspendido).
CREATE PROCEDURE dbo.CorteTurnoDesp @NumEs int, @NumDespachador int, @NumUsuario int, @Total money, @Descripcion varchar(100), @Estado int
AS
BEGIN
  DECLARE @SaldoAnt money
  SELECT @SaldoAnt = Saldo FROM TDespachadores WHERE NumDesp = @NumDespachador
  IF @SaldoAnt IS NULL
  BEGIN
    RAISERROR('No existe el despachador', 16, 1)
    RETURN
  END
  IF @Total <> 0
  BEGIN
    INSERT INTO TMovs (NumEs, NumDespachador, NumUsuario, TipoMov, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
    VALUES (@NumEs, @NumDespachador, @NumUsuario, 12, @Total, @SaldoAnt, @SaldoAnt + @Total, @Descripcion, getdate(), getdate())
  END
  UPDATE TDespachadores SET Saldo = Saldo + @Total, FechaUltCorte = getdate(), EstadoOper = @Estado, NumZonaGasolinera = 0
  WHERE NumDesp = @NumDespachador
  UPDATE TZonasGasolinera SET NumDespachador = 0 WHERE NumDespachador = @NumDespachador
END
GO
-- Cierra el detalle de un turno que ya lo tiene (TCortesTurnoDetalle del tipo @Tipo): cada renglón queda con
-- las ventas (TTipoMov 2 y 3) del despachador desde el inicio del turno, de su producto y de su posición de
-- carga (-1: todas); un turno aún abierto (Estado 0) queda cerrado con la fecha de ahora (estacionservicio.aspx
-- cierra así los turnos abiertos cuando deja el despacho por zonas).
CREATE PROCEDURE dbo.FinalizarTurno @NumCorteTurno int, @NumDespachador int, @Tipo int
AS
BEGIN
  DECLARE @FechaIni datetime
  SELECT @FechaIni = FechaIni FROM TCortesTurno WHERE NumCorteTurno = @NumCorteTurno
  UPDATE TCortesTurnoDetalle SET
    MontoVentas = isnull((SELECT Sum(Monto) FROM TMovs WHERE NumDespachador = @NumDespachador AND TipoMov IN (2, 3) AND Fecha >= @FechaIni
      AND Producto = TCortesTurnoDetalle.Producto AND (TCortesTurnoDetalle.NumPosCarga = -1 OR NumPosCarga = TCortesTurnoDetalle.NumPosCarga)), 0),
    VolumenVentas = isnull((SELECT Sum(Volumen) FROM TMovs WHERE NumDespachador = @NumDespachador AND TipoMov IN (2, 3) AND Fecha >= @FechaIni
      AND Producto = TCortesTurnoDetalle.Producto AND (TCortesTurnoDetalle.NumPosCarga = -1 OR NumPosCarga = TCortesTurnoDetalle.NumPosCarga)), 0)
  WHERE NumCorteTurno = @NumCorteTurno AND Tipo = @Tipo
  UPDATE TCortesTurno SET Estado = 1, Fecha = getdate() WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND Estado = 0
END
GO
-- Renglones de dinero de los cortes (detalles_cortes los da de alta); el 1 es el efectivo, como lo leen
-- capturar_aceites_despachador y listar_cortes_turno_edicion_pc.
SET IDENTITY_INSERT TDetallesCortesTurno ON
INSERT INTO TDetallesCortesTurno (NumDetalleCorteTurno, Descripcion) VALUES (1, 'EFECTIVO')
SET IDENTITY_INSERT TDetallesCortesTurno OFF
GO
-- Corte de turno por posición de carga (corte_turno_pc, corte_turno_pc2): un corte nuevo (TCortesTurnoPC,
-- abierto a la edición) con las ventas (TTipoMov 2 contado, 3 empresas) aún sin corte hasta @FechaFinal de las
-- posiciones en TPosCargaASP, más los productos que no son combustible (Producto > 3) vendidos fuera de posición;
-- por despachador y producto queda su renglón en TCortesTurnoDetallesDesp (volumen, total, contado, crédito y
-- débito según TEmpresas.TipoEmpresa) y su efectivo (renglón 1 de TCortesTurnoDetalles, lo vendido de contado).
-- Las posiciones quedan con su último corte en @FechaFinal.
CREATE PROCEDURE dbo.CorteTurnoPC @NumEs int, @NumUsuario int, @Descripcion varchar(100), @FechaFinal datetime
AS
BEGIN
  DECLARE @NumCorteTurno int
  SELECT @NumCorteTurno = isnull(Max(NumCorteTurno), 0) + 1 FROM TCortesTurnoPC
  INSERT INTO TCortesTurnoPC (NumCorteTurno, CorteCerrado, Descripcion, Fecha) VALUES (@NumCorteTurno, 0, @Descripcion, @FechaFinal)
  UPDATE TMovs SET NumCorteTurno = @NumCorteTurno
  WHERE NumCorteTurno = 0 AND TipoMov IN (2, 3) AND NumDespachador > 0 AND NumEs = @NumEs AND Fecha <= @FechaFinal
    AND (NumPosCarga IN (SELECT NumPosCarga FROM TPosCargaASP) OR (NumPosCarga = 0 AND Producto > 3))
  INSERT INTO TCortesTurnoDetallesDesp (NumCorteTurno, NumDespachador, Producto, FechaInicial, FechaFinal, Volumen, VentaTotal, VentaContado, VentaCredito, VentaDebito)
  SELECT @NumCorteTurno, TMovs.NumDespachador, TMovs.Producto, Min(TMovs.Fecha), @FechaFinal, Sum(TMovs.Volumen), Sum(TMovs.Monto),
    Sum(CASE WHEN TMovs.TipoMov = 2 THEN TMovs.Monto ELSE 0 END),
    Sum(CASE WHEN TMovs.TipoMov = 3 AND TEmpresas.TipoEmpresa = 2 THEN TMovs.Monto ELSE 0 END),
    Sum(CASE WHEN TMovs.TipoMov = 3 AND TEmpresas.TipoEmpresa = 1 THEN TMovs.Monto ELSE 0 END)
  FROM TMovs LEFT OUTER JOIN TEmpresas ON TEmpresas.NumEmpresa = TMovs.NumEmpresa
  WHERE TMovs.NumCorteTurno = @NumCorteTurno AND TMovs.Cancelado <= 1
  GROUP BY TMovs.NumDespachador, TMovs.Producto
  INSERT INTO TCortesTurnoDetalles (NumCorteTurno, NumDespachador, NumDetalleCorteTurno, Monto)
  SELECT @NumCorteTurno, NumDespachador, 1, Sum(VentaContado) FROM TCortesTurnoDetallesDesp
  WHERE NumCorteTurno = @NumCorteTurno GROUP BY NumDespachador
  UPDATE TPosCarga SET FechaCorte = @FechaFinal WHERE NumEs = @NumEs AND NumPosCarga IN (SELECT NumPosCarga FROM TPosCargaASP)
END
GO
-- Captura de un producto vendido por un despachador en un corte por posición de carga
-- (capturar_aceites_despachador): su renglón queda con @Cantidad piezas al precio del producto (de contado), y
-- la existencia del exhibidor baja (o sube) lo que cambió. El corte queda editado ahora.
CREATE PROCEDURE dbo.ActualizaCorteTurnoDetallesDesp @NumCorteTurno int, @NumDespachador int, @Producto int, @Cantidad decimal(18,4), @NumExhibidorProductos int
AS
BEGIN
  DECLARE @Antes decimal(18,4), @Precio money, @NumEs int
  SELECT @Precio = Precio FROM TProductos WHERE Producto = @Producto
  SELECT @NumEs = Max(NumEs) FROM TEstaciones WHERE NumEs > 0
  SELECT @Antes = Volumen FROM TCortesTurnoDetallesDesp WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND Producto = @Producto
  IF @Antes IS NULL
  BEGIN
    SET @Antes = 0
    INSERT INTO TCortesTurnoDetallesDesp (NumCorteTurno, NumDespachador, Producto, FechaInicial, FechaFinal)
    SELECT @NumCorteTurno, @NumDespachador, @Producto, Min(FechaInicial), Max(FechaFinal) FROM TCortesTurnoDetallesDesp
    WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador
  END
  UPDATE TCortesTurnoDetallesDesp SET Volumen = @Cantidad, VentaTotal = @Cantidad * @Precio, VentaContado = @Cantidad * @Precio, FechaEdicion = getdate()
  WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND Producto = @Producto
  IF NOT EXISTS (SELECT * FROM TExistenciasProductos WHERE NumExhibidorProductos = @NumExhibidorProductos AND Producto = @Producto)
    INSERT INTO TExistenciasProductos (NumEs, NumExhibidorProductos, Producto, Existencia) VALUES (@NumEs, @NumExhibidorProductos, @Producto, 0)
  UPDATE TExistenciasProductos SET Existencia = Existencia - (@Cantidad - @Antes)
  WHERE NumExhibidorProductos = @NumExhibidorProductos AND Producto = @Producto
  UPDATE TCortesTurnoPC SET FechaEdicion = getdate() WHERE NumCorteTurno = @NumCorteTurno
END
GO
-- Lo mismo cuando la estación maneja exhibidores por despachador: el exhibidor es el del despachador.
CREATE PROCEDURE dbo.ActualizaCorteTurnoDetallesDespExhi @NumCorteTurno int, @NumDespachador int, @Producto int, @Cantidad decimal(18,4)
AS
BEGIN
  DECLARE @NumExhibidorProductos int
  SELECT @NumExhibidorProductos = NumExhibidorProductos FROM TDespachadores WHERE NumDesp = @NumDespachador
  IF isnull(@NumExhibidorProductos, 0) = 0 SET @NumExhibidorProductos = 1
  EXEC dbo.ActualizaCorteTurnoDetallesDesp @NumCorteTurno, @NumDespachador, @Producto, @Cantidad, @NumExhibidorProductos
END
GO
-- Captura simplificada (RAS) de un producto: solo las columnas R del renglón, sin tocar existencias.
CREATE PROCEDURE dbo.ActualizaCorteTurnoDetallesDesp2 @NumCorteTurno int, @NumDespachador int, @Producto int, @Cantidad decimal(18,4)
AS
BEGIN
  DECLARE @Precio money
  SELECT @Precio = Precio FROM TProductos WHERE Producto = @Producto
  IF NOT EXISTS (SELECT * FROM TCortesTurnoDetallesDesp WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND Producto = @Producto)
    INSERT INTO TCortesTurnoDetallesDesp (NumCorteTurno, NumDespachador, Producto, FechaInicial, FechaFinal)
    SELECT @NumCorteTurno, @NumDespachador, @Producto, Min(FechaInicial), Max(FechaFinal) FROM TCortesTurnoDetallesDesp
    WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador
  UPDATE TCortesTurnoDetallesDesp SET R = 1, VolumenR = @Cantidad, MontoR = @Cantidad * @Precio, VentaContadoR = @Cantidad * @Precio
  WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND Producto = @Producto
END
GO
-- Dinero entregado por un despachador en un corte por posición de carga, por renglón de TDetallesCortesTurno
-- (1 es el efectivo): el renglón queda con @Monto y el corte queda editado ahora.
CREATE PROCEDURE dbo.ActualizaDetalleCorteTurnoPC @NumCorteTurno int, @NumDespachador int, @NumDetalleCorteTurno int, @Monto money
AS
BEGIN
  IF EXISTS (SELECT * FROM TCortesTurnoDetalles WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND NumDetalleCorteTurno = @NumDetalleCorteTurno)
    UPDATE TCortesTurnoDetalles SET Monto = @Monto
    WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND NumDetalleCorteTurno = @NumDetalleCorteTurno
  ELSE
    INSERT INTO TCortesTurnoDetalles (NumCorteTurno, NumDespachador, NumDetalleCorteTurno, Monto) VALUES (@NumCorteTurno, @NumDespachador, @NumDetalleCorteTurno, @Monto)
  UPDATE TCortesTurnoDetallesDesp SET FechaEdicion = getdate() WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador
  UPDATE TCortesTurnoPC SET FechaEdicion = getdate() WHERE NumCorteTurno = @NumCorteTurno
END
GO
-- Lo mismo en la captura simplificada (RAS): solo MontoR.
CREATE PROCEDURE dbo.ActualizaDetalleCorteTurnoPC2 @NumCorteTurno int, @NumDespachador int, @NumDetalleCorteTurno int, @Monto money
AS
BEGIN
  IF EXISTS (SELECT * FROM TCortesTurnoDetalles WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND NumDetalleCorteTurno = @NumDetalleCorteTurno)
    UPDATE TCortesTurnoDetalles SET R = 1, MontoR = @Monto
    WHERE NumCorteTurno = @NumCorteTurno AND NumDespachador = @NumDespachador AND NumDetalleCorteTurno = @NumDetalleCorteTurno
  ELSE
    INSERT INTO TCortesTurnoDetalles (NumCorteTurno, NumDespachador, NumDetalleCorteTurno, R, MontoR) VALUES (@NumCorteTurno, @NumDespachador, @NumDetalleCorteTurno, 1, @Monto)
END
GO
-- Cierre de un corte por posición de carga (capturar_aceites, listar_cortes_turno_edicion_pc): ya no se edita,
-- y el siguiente abierto pasa a ser el próximo a editar.
CREATE PROCEDURE dbo.sp_CT_Cerrar @NumCorteTurno int, @NumUsuario int
AS
BEGIN
  UPDATE TCortesTurnoPC SET CorteCerrado = 1, FechaEdicion = isnull(FechaEdicion, getdate()) WHERE NumCorteTurno = @NumCorteTurno
END
GO
-- El dispensario de las posiciones de carga 1 y 2 de db/06_ventas.sql (despachadoresenPC).
INSERT INTO TDispensarios (NumDispensario, NumEs, Descripcion) VALUES (1, 1, 'DISPENSARIO 1')
GO
-- Identificadores libres para los despachadores de las pruebas de cortes por posición de carga (CortesPCTests).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000021', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000022', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000023', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000024', 0, 1, 0, 0)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('4000000000000025', 0, 1, 0, 0)
GO
