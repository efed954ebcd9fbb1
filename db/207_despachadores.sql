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
