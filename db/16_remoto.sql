-- Remote company portal (remoto/): a fleet company that signs in with its RFC and remote access
-- code, its departments (each with its own access code), vehicles and fuel sales, for the portal's
-- pages and their tests (no page of the program registers vehicles or fleet sales by hand).
-- Numbers 1600 onwards, so that the tests know them.
SET IDENTITY_INSERT TEmpresas ON
INSERT INTO TEmpresas (NumEmpresa, RazonSocial, Siglas, RFC, CodAccesoRem, TipoEmpresa, EstadoOper, Estado, Saldo, CreditoMaximo,
  FechaUltCorte, DiasDeCorte, DiasDeCorteSem, DiasAut, DiasAutSem, HorasAut, Definible1)
VALUES (1600, 'TRANSPORTES REMOTO SA', 'TREMOTO', 'TRE160101AB1', 'R16CLAVE', 2, 1, 14, -350, 5000,
  '2020-01-01', '0000000000000000000000000000000', '1000001', '1111111111111111111111111111111', '1111111', '111111111111111111111111', 'Odometro')
SET IDENTITY_INSERT TEmpresas OFF
GO
SET IDENTITY_INSERT TDeptos ON
INSERT INTO TDeptos (NumDepto, NumEmpresa, Descripcion, CodAccesoRem) VALUES (1601, 1600, 'REPARTO', 'D16REP')
INSERT INTO TDeptos (NumDepto, NumEmpresa, Descripcion, CodAccesoRem) VALUES (1602, 1600, 'OFICINA', 'D16OFI')
SET IDENTITY_INSERT TDeptos OFF
GO
SET IDENTITY_INSERT TVehiculos ON
INSERT INTO TVehiculos (NumVehiculo, NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
VALUES (1601, 1600, 1601, '1600000000000001', 'CAMION UNO', 'R16-001', 1000, 1500, 2, 1, 0, 1)
INSERT INTO TVehiculos (NumVehiculo, NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
VALUES (1602, 1600, 1601, '1600000000000002', 'CAMION DOS', 'R16-002', 800, 0, 2, 1, 1, 1)
INSERT INTO TVehiculos (NumVehiculo, NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
VALUES (1603, 1600, 1602, '1600000000000003', 'AUTO OFICINA', 'R16-003', 500, 0, 2, 1, 0, 1)
SET IDENTITY_INSERT TVehiculos OFF
GO
SET IDENTITY_INSERT TMovs ON
INSERT INTO TMovs (NumMov, NumEmpresa, NumDepto, NumVehiculo, NumEs, TipoMov, Producto, Volumen, Precio, Monto, Saldo, Descripcion, Fecha, FechaIni, FechaFact)
VALUES (1601, 1600, 1601, 1601, 1, 3, 1, 20, 10, 200, -200, 'MAGNA', '2024-03-01 10:00', '2024-03-01 10:00', '2024-03-01 10:00')
INSERT INTO TMovs (NumMov, NumEmpresa, NumDepto, NumVehiculo, NumEs, TipoMov, Producto, Volumen, Precio, Monto, Saldo, Descripcion, Fecha, FechaIni, FechaFact)
VALUES (1602, 1600, 1601, 1602, 1, 3, 3, 15, 10, 150, -350, 'DIESEL', '2024-03-02 11:00', '2024-03-02 11:00', '2024-03-02 11:00')
SET IDENTITY_INSERT TMovs OFF
GO
-- Bitácora de una empresa para reportesempresas/bitacora.rpt (reporte 14 del portal remoto, 17 de reporte_empresa):
-- lo registrado en TBitacora para la empresa entre las dos fechas y, con @BitacoraCombinada = 1, junto con sus
-- movimientos no cancelados (TMovs). Deja los renglones de la empresa en TVirtualBitacora; el reporte los filtra
-- con sus parámetros NumEmpresa, NumConductor y NumVehiculo.
CREATE PROCEDURE dbo.BitacoraCombinada @FechaInicial datetime, @FechaFinal datetime, @NumEmpresa int, @BitacoraCombinada int
AS
DELETE FROM dbo.TVirtualBitacora WHERE NumEmpresa = @NumEmpresa
INSERT INTO dbo.TVirtualBitacora (NumEmpresa, NumDepto, NumConductor, NumVehiculo, Fecha, Descripcion, Monto)
SELECT NumEmpresa, NumDepto, 0, NumVehiculo, Fecha, Descripcion, 0 FROM TBitacora
WHERE NumEmpresa = @NumEmpresa AND Fecha BETWEEN @FechaInicial AND @FechaFinal
IF @BitacoraCombinada = 1
  INSERT INTO dbo.TVirtualBitacora (NumEmpresa, NumDepto, NumConductor, NumVehiculo, Fecha, Descripcion, Monto)
  SELECT NumEmpresa, NumDepto, NumConductor, NumVehiculo, Fecha, Descripcion, Monto FROM TMovs
  WHERE NumEmpresa = @NumEmpresa AND Cancelado = 0 AND Fecha BETWEEN @FechaInicial AND @FechaFinal
GO
