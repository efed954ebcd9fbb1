-- privivan: stored procedures of the fleet-credit companies: credits and charges to a company's
-- balance. Saldo is the money in the company's favour: a credit (abono, TipoMov 0) raises it, a charge
-- (cargo, TipoMov 1) lowers it. Each writes one TMovs row last, so the caller's Select @@IDENTITY is its NumMov.
CREATE PROCEDURE dbo.AbonoEmpresaMasivo @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @Monto money, @Descripcion varchar(100)
AS
BEGIN
  Declare @SaldoAnt money
  If @Fecha Is Null Set @Fecha = getdate()
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt + @Monto, FechaUltAbono = @Fecha Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, 0, @Descripcion, @Monto, @Fecha, @Fecha, @Fecha, @SaldoAnt, @SaldoAnt + @Monto)
END
GO
CREATE PROCEDURE dbo.AbonoEmpresa @NumEs int, @NumEmpresa int, @NumUsuario int, @Monto money, @Descripcion varchar(100)
AS
BEGIN
  Declare @Fecha datetime
  Set @Fecha = getdate()
  Exec AbonoEmpresaMasivo @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @Monto, @Descripcion
END
GO
-- @Fecha may be left out (called by name): the charge is dated now.
CREATE PROCEDURE dbo.CargoEmpresa @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime = NULL, @Monto money, @Descripcion varchar(100)
AS
BEGIN
  Declare @SaldoAnt money
  If @Fecha Is Null Set @Fecha = getdate()
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt - @Monto, FechaUltCargo = @Fecha Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, 1, @Descripcion, @Monto, @Fecha, @Fecha, @Fecha, @SaldoAnt, @SaldoAnt - @Monto)
END
GO
-- Datos de las pruebas de vehículos, conductores y departamentos (VehiculosTests): no hay página de alta
-- de vehículos ni de conductores, así que dos empresas de crédito los traen ya puestos.
DECLARE @Emp int, @Emp2 int, @General int, @Reparto int, @Veh int
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado, CodAccesoRem) VALUES ('FLOTILLA VEHICULOS PRUEBA', 'FLOVEH', 'FVP010101AA1', 2, 1, 1, '123456')
SET @Emp = @@IDENTITY
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('FLOTILLA DESTINO PRUEBA', 'FLODES', 'FDP010101AA1', 2, 1, 1)
SET @Emp2 = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion, CodAccesoRem) VALUES (@Emp, 'General', '11')
SET @General = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp, 'Reparto')
SET @Reparto = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp2, 'General')
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, CreditoMax) VALUES (@Emp, @General, 'Camioneta Suspender', 'VEH-001', '6000000000000001', 1, 500)
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, CreditoMax) VALUES (@Emp, @General, 'Camioneta Baja', 'VEH-002', '6000000000000002', 1, 800)
SET @Veh = @@IDENTITY
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, CreditoMax) VALUES (@Emp, @Reparto, 'Camion Reparto', 'VEH-003', '6000000000000003', 1, 1000)
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6000000000000002', 0, 6, @Veh, 0)
INSERT INTO TConductores (NumEmpresa, NumDepto, Nombre, SobreNombre, Identificador, EstadoOper) VALUES (@Emp, @General, 'Conductor General Prueba', 'CGENERAL', '6100000000000001', 1)
INSERT INTO TConductores (NumEmpresa, NumDepto, Nombre, SobreNombre, Identificador, EstadoOper) VALUES (@Emp, @Reparto, 'Conductor Reparto Prueba', 'CREPARTO', '6100000000000002', 1)
GO
-- El conductor y el vehículo 'borrado.' a los que transfiere_depto pasa los movimientos viejos del departamento
-- que cambia de empresa (sin empresa, fuera de las listas: Nombre / Descripcion 'BORRADO.').
INSERT INTO TConductores (NumEmpresa, NumDepto, Nombre, SobreNombre) VALUES (0, 0, 'BORRADO.', 'borrado.')
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas) VALUES (0, 0, 'BORRADO.', 'borrado.')
GO
-- Identificadores de un vehículo y de un conductor de FLOVEH (localización 6 vehículo, 5 conductor).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma)
SELECT Identificador, 0, 6, NumVehiculo, 0 FROM TVehiculos WHERE Placas = 'VEH-001'
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma)
SELECT Identificador, 0, 5, NumConductor, 0 FROM TConductores WHERE SobreNombre = 'CGENERAL'
GO
-- Datos de MovimientosEmpresaTests (liberar_chipst): una empresa cuyos vehículo y conductor con chip no
-- consumen desde 2020.
DECLARE @Emp int, @Depto int
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('FLOTILLA CHIPS SIN CONSUMO', 'FLOCHP', 'FCS010101AA1', 2, 1, 1)
SET @Emp = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp, 'General')
SET @Depto = @@IDENTITY
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Descripcion, Placas, Identificador, EstadoOper, FechaUltVenta) VALUES (@Emp, @Depto, 'Pipa Sin Consumo', 'CHP-001', '6200000000000001', 1, '2020-01-15')
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6200000000000001', 0, 6, @@IDENTITY, 0)
INSERT INTO TConductores (NumEmpresa, NumDepto, Nombre, SobreNombre, Identificador, EstadoOper, FechaUltVenta) VALUES (@Emp, @Depto, 'Conductor Sin Consumo', 'CSINCONS', '6210000000000001', 1, '2020-02-20')
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('6210000000000001', 0, 5, @@IDENTITY, 0)
GO
-- Cancels a sale made from a cash ticket (VentaManualTicket: TipoMov 3 whose NumMovFact is the ticket's folio):
-- the ticket is free again to be charged (NumFactura 0) and the company gets the amount back as a credit
-- dated as the sale was billed, written last so that the caller's Select @@IDENTITY is that credit.
CREATE PROCEDURE dbo.CancelarVentaManualTicket @NumMov int, @NumUsuario int, @Descripcion varchar(100)
AS
BEGIN
  Declare @NumEs int, @NumEmpresa int, @Folio int, @Monto money, @Fecha datetime
  Select @NumEs = NumEs, @NumEmpresa = NumEmpresa, @Folio = NumMovFact, @Monto = Monto, @Fecha = FechaFact From TMovs Where NumMov = @NumMov
  Update TMovs Set NumFactura = 0 Where NumMov = @Folio And NumMov <> @NumMov And TipoMov = 2
  Exec AbonoEmpresaMasivo @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @Monto, @Descripcion
END
GO
-- Datos de MovimientosEmpresaTests (cancelar_movimientos, cancelar_movimientos_masivo): FLOORI con tres ventas
-- a crédito con chip (bombas 1 y 2) del 1 de junio de 2025, FLODST con departamento y FLOSIN sin él.
DECLARE @Emp int, @Depto int
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado, Saldo) VALUES ('FLOTILLA ORIGEN CHIP', 'FLOORI', 'FOC010101AA1', 2, 1, 1, -666)
SET @Emp = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp, 'General')
SET @Depto = @@IDENTITY
INSERT INTO TMovs (NumEs, NumPosCarga, NumEmpresa, NumDepto, TipoMov, Producto, Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaFact, FechaIni)
VALUES (1, 1, @Emp, @Depto, 3, 1, 20, 5.55, 111, 0, -111, 'VENTA CHIP PRUEBA', '2025-06-01 10:00', '2025-06-01 10:00', '2025-06-01 10:00')
INSERT INTO TMovs (NumEs, NumPosCarga, NumEmpresa, NumDepto, TipoMov, Producto, Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaFact, FechaIni)
VALUES (1, 2, @Emp, @Depto, 3, 1, 20, 11.1, 222, -111, -333, 'VENTA CHIP PRUEBA', '2025-06-01 11:00', '2025-06-01 11:00', '2025-06-01 11:00')
INSERT INTO TMovs (NumEs, NumPosCarga, NumEmpresa, NumDepto, TipoMov, Producto, Precio, Volumen, Monto, SaldoAnt, Saldo, Descripcion, Fecha, FechaFact, FechaIni)
VALUES (1, 2, @Emp, @Depto, 3, 1, 20, 16.65, 333, -333, -666, 'VENTA CHIP PRUEBA', '2025-06-01 12:00', '2025-06-01 12:00', '2025-06-01 12:00')
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('FLOTILLA DESTINO CHIP', 'FLODST', 'FDC010101AA1', 2, 1, 1)
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@@IDENTITY, 'General')
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('FLOTILLA SIN DEPARTAMENTO', 'FLOSIN', 'FSD010101AA1', 2, 1, 1)
GO
-- Datos de MovimientosEmpresaTests (modifica_empresa, SaldoCero): FLOFAC, de crédito, debe $700.00: $500.00 de
-- una factura abierta (serie 0, folio 9001) y $200.00 aún por facturar.
DECLARE @Emp int
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado, Saldo, FechaCaducidad) VALUES ('FLOTILLA FACTURA ABIERTA', 'FLOFAC', 'FFA010101AA1', 2, 1, 1, -700, '2030-12-31')
SET @Emp = @@IDENTITY
INSERT INTO TDeptos (NumEmpresa, Descripcion) VALUES (@Emp, 'General')
INSERT INTO TFacturas (NumEmpresa, NumFactura, NumSerie, NumUsuario, Concepto, Fecha_Emision, Monto, MontoPagado, TipoFactura, TipoPago)
VALUES (@Emp, 9001, 0, 1, 'FACTURA ABIERTA PRUEBA', '2025-06-01', 500, 0, 2, 1)
GO
