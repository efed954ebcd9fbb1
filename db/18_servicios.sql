-- privivan: web services: the payment terminals' procedures (TPE_*, WS_PagoElectronico) and the
-- external systems' ones (ws_ConsultarVenta, ws_ConsultarEmpresa, DepositoJapay; WS_SistemasExternos).
SET DATEFORMAT YMD
GO
-- States of a payment-terminal transaction beyond those of 03_seed: an error at the end of the sale, and the
-- expired authorizations of type 2 that the status page settles (estatus_transacciones_pagoelectronico).
INSERT INTO TEstadosTransaccionPC (Estado, Descripcion) VALUES (4, 'ERROR')
INSERT INTO TEstadosTransaccionPC (Estado, Descripcion) VALUES (6, 'CADUCADA')
INSERT INTO TEstadosTransaccionPC (Estado, Descripcion) VALUES (7, 'CADUCADA Y APLICADA')
INSERT INTO TEstadosTransaccionPC (Estado, Descripcion) VALUES (8, 'CADUCADA Y CANCELADA')
-- EstadoImp of a transaction: 1 printed, 2 not printed (FinalizarVenta_PCFin), 3 reprint asked by the status page.
INSERT INTO TEstadosImpresion (EstadoImp, Descripcion) VALUES (2, 'NO IMPRESO')
INSERT INTO TEstadosImpresion (EstadoImp, Descripcion) VALUES (3, 'REIMPRIMIR')
GO
-- A terminal registered in TTerminales (alta_vf) starts its session with its serial number: its address and
-- description are kept and it shows connected (EstadoConexion 1). An unknown serial gives no row.
CREATE PROCEDURE dbo.TPE_IniciarSesion @NumSerie varchar(20), @DireccionIP varchar(50), @Descripcion varchar(100)
AS
BEGIN
  UPDATE TTerminales SET DireccionIP = @DireccionIP, Descripcion = @Descripcion, EstadoConexion = 1
  WHERE ltrim(str(NumSerie)) = @NumSerie
  SELECT NumTerminal, DescripcionTerminal = Descripcion, DireccionIP, NumSerie, EstadoConexion, TipoTerminal, Autorizacion,
         DescripcionTipoTerminal = isnull((SELECT Descripcion FROM TTipoTerminal WHERE TTipoTerminal.TipoTerminal = TTerminales.TipoTerminal), ''),
         TipoTransaccionPagoElectronico = TipoTransaccion
  FROM TTerminales WHERE ltrim(str(NumSerie)) = @NumSerie
END
GO
CREATE PROCEDURE dbo.TPE_TipoTransaccionPagoElectronico @TipoTransaccion int
AS
BEGIN
  SELECT TipoTransaccion, Descripcion, NumEmpresa FROM TTipoTransaccionPagoElectronico WHERE TipoTransaccion = @TipoTransaccion
END
GO
-- The settings of a transaction type are the TConfiguracion rows 'TPE_<type>…' (tipo_transaccion_pago_electronico_m).
CREATE PROCEDURE dbo.TPE_CargarConfiguracion @TipoTransaccion int
AS
BEGIN
  SELECT Variable, Valor = ltrim(rtrim(Valor)) FROM TConfiguracion
  WHERE Variable LIKE 'TPE[_]' + ltrim(str(@TipoTransaccion)) + '%' AND Variable NOT LIKE 'TPE[_]' + ltrim(str(@TipoTransaccion)) + '[0-9]%' ORDER BY Variable
END
GO
CREATE PROCEDURE dbo.TPE_TipoTransaccionesPagoElectronico
AS
BEGIN
  SELECT TipoTransaccion, Descripcion, NumEmpresa, TipoVenta, SiglasEmpCentro FROM TTipoTransaccionPagoElectronico ORDER BY TipoTransaccion
END
GO
-- A terminal prepays a sale at a free fuel position (EstadoActual 1): the transaction is authorized (Estado 1),
-- and the position is authorized (EstadoActual 3) for the amount, charged to the type's company, with the
-- card's ID and the odometer. Returns the transaction's number.
CREATE PROCEDURE dbo.TPE_AplicarPrepago_PC
  @TipoTransaccion int, @NumPosCarga int, @ID varchar(50), @Producto int, @Monto money, @Usuario varchar(50),
  @Clave varchar(50), @NumSerie varchar(20), @Kilometraje int, @Dependencia varchar(20)
AS
BEGIN
  DECLARE @NumEmpresa int, @NumTransaccionPE int
  SELECT @NumEmpresa = NumEmpresa FROM TTipoTransaccionPagoElectronico WHERE TipoTransaccion = @TipoTransaccion
  IF @NumEmpresa IS NULL
  BEGIN
    RAISERROR('NO EXISTE EL TIPO DE TRANSACCION', 16, 1)
    RETURN
  END
  IF NOT EXISTS (SELECT * FROM TPosCarga WHERE NumPosCarga = @NumPosCarga AND EstadoActual = 1)
  BEGIN
    RAISERROR('LA POSICION DE CARGA NO ESTA DISPONIBLE', 16, 1)
    RETURN
  END
  IF @Monto <= 0
  BEGIN
    RAISERROR('MONTO INVALIDO', 16, 1)
    RETURN
  END
  SELECT @NumTransaccionPE = isnull(max(NumTransaccionPE), 0) + 1 FROM TTransaccionesPagoElectronico
  INSERT INTO TTransaccionesPagoElectronico (NumTransaccionPE, TipoTransaccion, NumPosCarga, NumSerie, NumDependencia, Producto, Monto, Estado, EstadoImp, Fecha, Respuesta)
  VALUES (@NumTransaccionPE, @TipoTransaccion, @NumPosCarga, @NumSerie, isnull(convert(int, nullif(@Dependencia, '')), 0), @Producto, @Monto, 1, 0, getdate(), '')
  UPDATE TPosCarga SET EstadoActual = 3, MontoAut = @Monto, idPrepago = @ID, Kilometraje = @Kilometraje, NumEmpresa = @NumEmpresa,
         Producto = CASE WHEN @Producto > 0 THEN @Producto ELSE Producto END
  WHERE NumPosCarga = @NumPosCarga
  SELECT @NumTransaccionPE
END
GO
-- Frees the position of an authorized transaction (Estado 1) and leaves it in @Estado.
CREATE PROCEDURE dbo.TPE_CerrarTransaccion @NumTransaccionPE int, @NumPosCarga int, @Estado int
AS
BEGIN
  IF NOT EXISTS (SELECT * FROM TTransaccionesPagoElectronico WHERE NumTransaccionPE = @NumTransaccionPE AND NumPosCarga = @NumPosCarga AND Estado = 1)
  BEGIN
    RAISERROR('LA TRANSACCION NO ESTA AUTORIZADA EN ESA POSICION DE CARGA', 16, 1)
    RETURN
  END
  UPDATE TTransaccionesPagoElectronico SET Estado = @Estado WHERE NumTransaccionPE = @NumTransaccionPE
  UPDATE TPosCarga SET EstadoActual = 1, MontoAut = 0, idPrepago = '', NumEmpresa = 0 WHERE NumPosCarga = @NumPosCarga
END
GO
-- The terminal cancels an authorization before the position starts dispensing: the transaction is cancelled (2).
CREATE PROCEDURE dbo.TPE_CancelarAutorizacion_PC @NumTransaccionPE int, @NumPosCarga int
AS
BEGIN
  IF EXISTS (SELECT * FROM TPosCarga WHERE NumPosCarga = @NumPosCarga AND EstadoActual = 2)
  BEGIN
    RAISERROR('LA POSICION DE CARGA ESTA DESPACHANDO', 16, 1)
    RETURN
  END
  EXEC dbo.TPE_CerrarTransaccion @NumTransaccionPE, @NumPosCarga, 2
  SELECT @NumTransaccionPE
END
GO
-- The authorization ends unused: cancelled (2), or for a type 2 prepayment (already applied by the terminal)
-- expired (6), which the status page settles as applied (7) or cancelled (8).
CREATE PROCEDURE dbo.TPE_CancelarAutorizacion_PCFin @NumTransaccionPE int, @NumPosCarga int
AS
BEGIN
  DECLARE @Estado int
  SELECT @Estado = CASE TipoTransaccion WHEN 2 THEN 6 ELSE 2 END FROM TTransaccionesPagoElectronico WHERE NumTransaccionPE = @NumTransaccionPE
  EXEC dbo.TPE_CerrarTransaccion @NumTransaccionPE, @NumPosCarga, @Estado
  SELECT @NumTransaccionPE
END
GO
-- What the terminal still has to finish: its authorized sales, with what the position has dispensed, and the
-- tickets that the status page asked to reprint (EstadoImp 3).
CREATE PROCEDURE dbo.TPE_VentasPorFinalizar_PC @NumSerie varchar(20)
AS
BEGIN
  SELECT T.NumTransaccionPE, T.TipoTransaccion, T.NumPosCarga, T.Producto, T.Monto, T.Estado, T.EstadoImp, T.NumMov,
         MontoDespachado = P.Monto, VolumenDespachado = P.Volumen, EstadoPC = P.EstadoActual
  FROM TTransaccionesPagoElectronico T LEFT JOIN TPosCarga P ON P.NumPosCarga = T.NumPosCarga
  WHERE T.NumSerie = @NumSerie AND (T.Estado = 1 OR T.EstadoImp = 3)
  ORDER BY T.NumTransaccionPE
END
GO
-- The sale is paid: the transaction is finished (3) with the sale's movement (@transaccionId, TMovs.NumMov, whose
-- amount and volume it takes when there is one) and whether the ticket was printed; the position is free.
CREATE PROCEDURE dbo.TPE_FinalizarVenta_PCFin @NumTransaccionPE int, @NumPosCarga int, @transaccionId int, @EstadoImp int
AS
BEGIN
  EXEC dbo.TPE_CerrarTransaccion @NumTransaccionPE, @NumPosCarga, 3
  UPDATE TTransaccionesPagoElectronico SET EstadoImp = @EstadoImp, NumMov = @transaccionId,
         Monto = isnull((SELECT Monto FROM TMovs WHERE NumMov = @transaccionId), Monto),
         Volumen = isnull((SELECT Volumen FROM TMovs WHERE NumMov = @transaccionId), Volumen)
  WHERE NumTransaccionPE = @NumTransaccionPE AND Estado = 3
  SELECT @NumTransaccionPE
END
GO
-- The payment failed at the end of the sale: the transaction keeps the terminal's answer (state 4, error).
CREATE PROCEDURE dbo.TPE_FinalizarVenta_PCErr @NumTransaccionPE int, @NumPosCarga int, @Respuesta varchar(max)
AS
BEGIN
  EXEC dbo.TPE_CerrarTransaccion @NumTransaccionPE, @NumPosCarga, 4
  UPDATE TTransaccionesPagoElectronico SET Respuesta = @Respuesta WHERE NumTransaccionPE = @NumTransaccionPE AND Estado = 4
  SELECT @NumTransaccionPE
END
GO
-- The terminal printed (1) or could not print (2) a ticket, also a reprint asked by the status page.
CREATE PROCEDURE dbo.TPE_FinalizarVenta_PCPrint @NumTransaccionPE int, @NumPosCarga int, @EstadoImp int
AS
BEGIN
  UPDATE TTransaccionesPagoElectronico SET EstadoImp = @EstadoImp WHERE NumTransaccionPE = @NumTransaccionPE AND NumPosCarga = @NumPosCarga
  SELECT NumTransaccionPE FROM TTransaccionesPagoElectronico WHERE NumTransaccionPE = @NumTransaccionPE AND NumPosCarga = @NumPosCarga
END
GO
-- An external system reads a movement (sale) by its folio, with its company, product, vehicle and driver.
CREATE PROCEDURE dbo.ws_ConsultarVenta @NumMov int
AS
BEGIN
  SELECT M.NumMov, M.Fecha, M.NumEs, M.NumPosCarga, M.TipoMov, M.TipoVenta, M.NumEmpresa, RazonSocial = isnull(E.RazonSocial, ''),
         Siglas = isnull(E.Siglas, ''), M.NumDepto, M.NumVehiculo, Placas = isnull(V.Placas, ''), M.NumConductor,
         Conductor = isnull(C.Nombre, ''), M.NumDespachador, M.Producto, DescripcionProducto = isnull(P.Descripcion, ''),
         M.Precio, M.Volumen, M.Monto, M.Kilometraje, M.Descripcion, M.NumFactura, M.Cancelado
  FROM TMovs M LEFT JOIN TEmpresas E ON E.NumEmpresa = M.NumEmpresa LEFT JOIN TVehiculos V ON V.NumVehiculo = M.NumVehiculo
       LEFT JOIN TConductores C ON C.NumConductor = M.NumConductor LEFT JOIN TProductos P ON P.Producto = M.Producto
  WHERE M.NumMov = @NumMov
END
GO
-- An external system reads a company by its short name.
CREATE PROCEDURE dbo.ws_ConsultarEmpresa @Siglas varchar(20)
AS
BEGIN
  SELECT NumEmpresa, RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Saldo, CreditoMaximo, Direccion, Ciudad, Telefono, Email
  FROM TEmpresas WHERE ltrim(rtrim(Siglas)) = @Siglas AND NumEmpresa > 0
END
GO
-- A dispatcher (his number or identifier) deposits cash in a Japay device: the deposit is a credit (TipoMov 12)
-- to his account, once per operation code. Returns the movement and his new balance.
CREATE PROCEDURE dbo.DepositoJapay
  @TipoDispositivo varchar(50), @NombreDispositivo varchar(50), @FechaDispositivo datetime, @UsuarioJapay varchar(50),
  @ClaveJapay varchar(50), @CodigoOperacion varchar(50), @Despachador varchar(20), @MontoDeposito money
AS
BEGIN
  DECLARE @NumDesp int, @SaldoAnt money, @Descripcion varchar(100)
  SELECT @NumDesp = NumDesp, @SaldoAnt = Saldo FROM TDespachadores
  WHERE NumDesp > 0 AND (ltrim(str(NumDesp)) = @Despachador OR Identificador = @Despachador)
  IF @NumDesp IS NULL
  BEGIN
    RAISERROR('NO EXISTE EL DESPACHADOR', 16, 1)
    RETURN
  END
  SET @Descripcion = 'DEPOSITO JAPAY ' + @CodigoOperacion
  IF EXISTS (SELECT * FROM TMovs WHERE TipoMov = 12 AND Descripcion = @Descripcion)
  BEGIN
    RAISERROR('DEPOSITO YA REGISTRADO', 16, 1)
    RETURN
  END
  UPDATE TDespachadores SET Saldo = Saldo + @MontoDeposito WHERE NumDesp = @NumDesp
  INSERT INTO TMovs (NumEs, NumDespachador, TipoMov, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaIni)
  VALUES ((SELECT min(NumEs) FROM TEstaciones WHERE NumEs > 0), @NumDesp, 12, @MontoDeposito, @SaldoAnt, @SaldoAnt + @MontoDeposito,
          @Descripcion, @FechaDispositivo, getdate())
  SELECT NumMov = @@IDENTITY, NumDesp = @NumDesp, Saldo = @SaldoAnt + @MontoDeposito
END
GO
