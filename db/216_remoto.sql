-- Remote company portal (remoto/): a fleet company that signs in with its RFC and remote access
-- code, its departments (each with its own access code), vehicles and fuel sales, for the portal's
-- pages and their tests (no page of the program registers vehicles or fleet sales by hand).
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, CodAccesoRem, TipoEmpresa, EstadoOper, Estado, Saldo, CreditoMaximo,
  FechaUltCorte, DiasDeCorte, DiasDeCorteSem, DiasAut, DiasAutSem, HorasAut, Definible1)
VALUES ('TRANSPORTES REMOTO SA', 'TREMOTO', 'TRE160101AB1', 'R16CLAVE', 2, 1, 14, -350, 5000,
  '2020-01-01', '0000000000000000000000000000000', '1000001', '1111111111111111111111111111111', '1111111', '111111111111111111111111', 'Odometro')
GO
INSERT INTO TDeptos (NumEmpresa, Descripcion, CodAccesoRem) SELECT NumEmpresa, 'REPARTO', 'D16REP' FROM TEmpresas WHERE RFC = 'TRE160101AB1'
GO
INSERT INTO TDeptos (NumEmpresa, Descripcion, CodAccesoRem) SELECT NumEmpresa, 'OFICINA', 'D16OFI' FROM TEmpresas WHERE RFC = 'TRE160101AB1'
GO
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
SELECT d.NumEmpresa, d.NumDepto, '1600000000000001', 'CAMION UNO', 'R16-001', 1000, 1500, 2, 1, 0, 1 FROM TDeptos d WHERE d.CodAccesoRem = 'D16REP'
GO
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
SELECT d.NumEmpresa, d.NumDepto, '1600000000000002', 'CAMION DOS', 'R16-002', 800, 0, 2, 1, 1, 1 FROM TDeptos d WHERE d.CodAccesoRem = 'D16REP'
GO
INSERT INTO TVehiculos (NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoPeriodo, TipoSaldo, UnidadDeSaldo, EstadoOper)
SELECT d.NumEmpresa, d.NumDepto, '1600000000000003', 'AUTO OFICINA', 'R16-003', 500, 0, 2, 1, 0, 1 FROM TDeptos d WHERE d.CodAccesoRem = 'D16OFI'
GO
INSERT INTO TMovs (NumEmpresa, NumDepto, NumVehiculo, NumEs, TipoMov, Producto, Volumen, Precio, Monto, Saldo, Descripcion, Fecha, FechaIni, FechaFact)
SELECT NumEmpresa, NumDepto, NumVehiculo, 1, 3, 1, 20, 10, 200, -200, 'MAGNA', '2024-03-01 10:00', '2024-03-01 10:00', '2024-03-01 10:00' FROM TVehiculos WHERE Identificador = '1600000000000001'
GO
INSERT INTO TMovs (NumEmpresa, NumDepto, NumVehiculo, NumEs, TipoMov, Producto, Volumen, Precio, Monto, Saldo, Descripcion, Fecha, FechaIni, FechaFact)
SELECT NumEmpresa, NumDepto, NumVehiculo, 1, 3, 3, 15, 10, 150, -350, 'DIESEL', '2024-03-02 11:00', '2024-03-02 11:00', '2024-03-02 11:00' FROM TVehiculos WHERE Identificador = '1600000000000002'
GO
