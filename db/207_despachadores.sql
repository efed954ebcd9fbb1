-- privivan: dispatchers, fuel positions and shift cuts (issue 7): stored procedures the pages call.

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
