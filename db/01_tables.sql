-- privivan: tables that the code reads and writes
CREATE TABLE dbo.TArticulosFactura (
  NumFactura int DEFAULT 0,
  NumSerie int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  IEPS money DEFAULT 0,
  Monto money DEFAULT 0,
  Precio money DEFAULT 0,
  TotalIEPS money DEFAULT 0,
  TotalIVA money DEFAULT 0,
  Volumen decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TBitacora (
  NumCentro int DEFAULT 0,
  NumDepto int DEFAULT 0,
  NumDespachador int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  NumEstacionTrabajo int DEFAULT 0,
  NumFactura int DEFAULT 0,
  NumFormato int DEFAULT 0,
  NumFormatoFactura int DEFAULT 0,
  NumPosCarga int DEFAULT 0,
  NumProducto int DEFAULT 0,
  NumSerie int DEFAULT 0,
  NumUsu int DEFAULT 0,
  NumUsuario int DEFAULT 0,
  NumVehiculo int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Fecha datetime DEFAULT getdate()
)
GO
CREATE TABLE dbo.TCambiosDePrecio (
  NumCambioDePrecio int DEFAULT 0,
  FechaDeEjecucion datetime
)
GO
CREATE TABLE dbo.TCentrosSelvoto (
  NumCentro int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  EstadoConexion int DEFAULT 0,
  IP varchar(50) DEFAULT '',
  IPClientes varchar(50) DEFAULT '',
  IPPrincipal varchar(50) DEFAULT '',
  IPSecundaria varchar(50) DEFAULT '',
  Prioridad int DEFAULT 0,
  Puerto int DEFAULT 0
)
GO
CREATE TABLE dbo.TComentarios (
  NumComentario int DEFAULT 0,
  Cancelado tinyint NOT NULL DEFAULT 0,
  Comentario varchar(500) DEFAULT ''
)
GO
CREATE TABLE dbo.TConductores (
  NumConductor int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumDepto int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  CargaMax money DEFAULT 0,
  CargaMaxPeriodo money DEFAULT 0,
  CreditoMax money DEFAULT 0,
  DiasAut varchar(31) DEFAULT '',
  DiasAutSem varchar(7) DEFAULT '',
  EstadoOper int DEFAULT 0,
  FechaCaducidad datetime,
  FechaUltVenta datetime,
  HorasAut varchar(24) DEFAULT '',
  Identificador varchar(20) DEFAULT '',
  Nombre varchar(100) DEFAULT '',
  SecDespacho int DEFAULT 0,
  SobreNombre varchar(30) DEFAULT '',
  TipoPeriodo int DEFAULT 0,
  TipoSaldo int DEFAULT 0,
  UnidadDeSaldo int DEFAULT 0
)
GO
CREATE TABLE dbo.TConfiguracion (
  ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Valor varchar(255) DEFAULT '',
  Variable varchar(50) DEFAULT ''
)
GO
CREATE TABLE dbo.TConfiguracionFE (
  Valor varchar(255) DEFAULT '',
  Variable varchar(50) DEFAULT ''
)
GO
CREATE TABLE dbo.TCortesTurno (
  NumCorteTurno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumDespachador int DEFAULT 0,
  NumEs int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Dinero money DEFAULT 0,
  Estado int DEFAULT 0,
  Fecha datetime DEFAULT getdate(),
  FechaIni datetime DEFAULT getdate(),
  Otros money DEFAULT 0,
  Tarjeta money DEFAULT 0,
  Vales money DEFAULT 0,
  VentaContado money DEFAULT 0,
  VentaCredito money DEFAULT 0,
  VentaDebito money DEFAULT 0
)
GO
CREATE TABLE dbo.TCortesTurnoDetalle (
  NumCorteTurno int DEFAULT 0,
  NumExhibidorProductos int DEFAULT 0,
  NumPosCarga int DEFAULT 0,
  Entradas decimal(18,4) DEFAULT 0,
  MontoVentas money DEFAULT 0,
  Producto int DEFAULT 0,
  Salidas decimal(18,4) DEFAULT 0,
  Tipo int DEFAULT 0,
  TotalizadorFinal decimal(18,4) DEFAULT 0,
  TotalizadorInicial decimal(18,4) DEFAULT 0,
  VolumenVentas decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TCortesTurnoDetalles (
  NumCorteTurno int DEFAULT 0,
  NumDespachador int DEFAULT 0,
  NumDetalleCorteTurno int DEFAULT 0,
  Monto money DEFAULT 0,
  R int DEFAULT 0,
  MontoR money DEFAULT 0
)
GO
CREATE TABLE dbo.TCortesTurnoDetallesDesp (
  NumCorteTurno int DEFAULT 0,
  NumDespachador int DEFAULT 0,
  FechaEdicion datetime,
  FechaFinal datetime,
  FechaInicial datetime,
  MontoR money DEFAULT 0,
  Producto int DEFAULT 0,
  R int DEFAULT 0,
  VentaContado money DEFAULT 0,
  VentaContadoR money DEFAULT 0,
  VentaCredito money DEFAULT 0,
  VentaCreditoR money DEFAULT 0,
  VentaDebito money DEFAULT 0,
  VentaDebitoR money DEFAULT 0,
  VentaTotal money DEFAULT 0,
  Volumen float DEFAULT 0,
  VolumenR decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TCortesTurnoPC (
  NumCorteTurno int DEFAULT 0,
  CorteCerrado tinyint NOT NULL DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Fecha datetime DEFAULT getdate(),
  FechaEdicion datetime
)
GO
CREATE TABLE dbo.TDependenciasSiggo (
  NumDependencia int DEFAULT 0,
  Descripcion varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TDeptos (
  NumDepto int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumEmpresa int DEFAULT 0,
  CodAccesoRem varchar(20) DEFAULT '',
  Descripcion varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TDespachadores (
  NumDesp int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumExhibidorProductos int DEFAULT 0,
  NumZonaGasolinera int DEFAULT 0,
  CargaMax money DEFAULT 0,
  CreditoMax money DEFAULT 0,
  DiasAut varchar(31) DEFAULT '',
  DiasAutSem varchar(7) DEFAULT '',
  EstadoOper int DEFAULT 0,
  FechaCaducidad datetime,
  FechaUltCorte datetime DEFAULT getdate(),
  HorasAut varchar(24) DEFAULT '',
  Identificador varchar(20) DEFAULT '',
  Nombre varchar(100) DEFAULT '',
  OpcionesKiosco varchar(50) DEFAULT '',
  Saldo money DEFAULT 0,
  SobreNombre varchar(30) DEFAULT '',
  TipoVenta int DEFAULT 0
)
GO
CREATE TABLE dbo.TDetallesCortesTurno (
  NumDetalleCorteTurno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Descripcion varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TDispensarios (
  NumDispensario int DEFAULT 0,
  NumEs int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  DireccionIP varchar(50) DEFAULT '',
  EstadoConexion int DEFAULT 0,
  MAC varchar(30) DEFAULT '',
  VersionCODI varchar(30) DEFAULT ''
)
GO
CREATE TABLE dbo.TElementosFact (
  NumElementoFact int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Igual varchar(50) DEFAULT '',
  Tipo int DEFAULT 0
)
GO
CREATE TABLE dbo.TElementosVale (
  NumElementoVale int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Igual varchar(50) DEFAULT '',
  Seleccionar varchar(100) DEFAULT '',
  Tabla varchar(50) DEFAULT '',
  Tipo int DEFAULT 0
)
GO
CREATE TABLE dbo.TEmpresas (
  NumEmpresa int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumCtaPagoDefault varchar(30) DEFAULT '',
  NumeroCuenta varchar(30) DEFAULT '',
  NumFactVencidas int DEFAULT 0,
  CargaMaxPeriodo money DEFAULT 0,
  CargaMaxpVenta money DEFAULT 0,
  Ciudad varchar(60) DEFAULT '',
  CodAccesoRem varchar(20) DEFAULT '',
  CodigoPostal varchar(10) DEFAULT '',
  Colonia varchar(60) DEFAULT '',
  CreditoMaximo money DEFAULT 0,
  CURP varchar(20) DEFAULT '',
  Definible1 varchar(100) DEFAULT '',
  Definible2 varchar(100) DEFAULT '',
  Definible3 varchar(100) DEFAULT '',
  DiasAut varchar(31) DEFAULT '',
  DiasAutSem varchar(7) DEFAULT '',
  DiasCreditoFact int DEFAULT 0,
  DiasDeCorte varchar(31) DEFAULT '',
  DiasDeCorteSem varchar(7) DEFAULT '',
  Direccion varchar(150) DEFAULT '',
  Email varchar(100) DEFAULT '',
  Estado int DEFAULT 0,
  EstadoOper int DEFAULT 0,
  Fax varchar(40) DEFAULT '',
  FechaCaducidad datetime DEFAULT dateadd(year, 5, getdate()),
  FechaUltAbono datetime,
  FechaUltCargo datetime,
  FechaUltCorte datetime DEFAULT getdate(),
  FechaUltFact datetime DEFAULT getdate(),
  Firma varchar(100) DEFAULT '',
  HorasAut varchar(24) DEFAULT '',
  IDBandaMagnetica varchar(40) DEFAULT '',
  Opciones varchar(50) DEFAULT '',
  OpcionesCond varchar(50) DEFAULT '',
  OpcionesVehi varchar(50) DEFAULT '',
  PermitirVentasCtd tinyint NOT NULL DEFAULT 0,
  RazonSocial varchar(150) DEFAULT '',
  RFC char(18) DEFAULT '',
  Saldo money DEFAULT 0,
  SaldoEnProceso money DEFAULT 0,
  SecDespCond int DEFAULT 0,
  SecDespVehi int DEFAULT 0,
  Siglas varchar(20) DEFAULT '',
  Telefono varchar(40) DEFAULT '',
  TipoEmpresa int DEFAULT 0,
  TipoPagoDefault int DEFAULT 0,
  TipoPeriodo int DEFAULT 0,
  TipoSaldo int DEFAULT 0,
  UnidadDeSaldo int DEFAULT 0
)
GO
CREATE TABLE dbo.TEntradasSalidas (
  NumUsuario int DEFAULT 0,
  Cantidad decimal(18,4) DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  InventarioFinal decimal(18,4) DEFAULT 0,
  InventarioInicial decimal(18,4) DEFAULT 0,
  Producto int DEFAULT 0,
  TipoEntradaSalida int DEFAULT 0
)
GO
CREATE TABLE dbo.TEstaciones (
  NumEs int DEFAULT 0,
  NumImpAutoServicio int DEFAULT 0,
  Ciudad varchar(60) DEFAULT '',
  ClavePemex varchar(20) DEFAULT '',
  CodigoPostal varchar(10) DEFAULT '',
  Colonia varchar(60) DEFAULT '',
  DespachoPorZonas tinyint NOT NULL DEFAULT 0,
  DHCPServer varchar(20) DEFAULT '',
  Direccion varchar(150) DEFAULT '',
  DirIPCodiServer varchar(50) DEFAULT '',
  Estado int DEFAULT 0,
  Fax varchar(40) DEFAULT '',
  HoraActPresupuestos datetime,
  HoraCorteGasolinera datetime,
  IntervaloMinutosCoves int DEFAULT 0,
  IVA int DEFAULT 0,
  MascaraSubred varchar(20) DEFAULT '',
  MontoImpAutomatica money DEFAULT 0,
  OpcionesEstacion varchar(20) DEFAULT '',
  PeriodoDeReintentos int DEFAULT 0,
  PrecioEnVentasManuales tinyint NOT NULL DEFAULT 0,
  PuertaEnlace varchar(20) DEFAULT '',
  PuertoCodiServer int DEFAULT 0,
  RazonSocial varchar(150) DEFAULT '',
  RFC varchar(20) DEFAULT '',
  RPFacturasUtilFolio int DEFAULT 0,
  Siglas varchar(20) DEFAULT '',
  Telefono varchar(40) DEFAULT '',
  TimeOutImpresion int DEFAULT 0
)
GO
CREATE TABLE dbo.TEstacionesTrabajo (
  NumEstacionTrabajo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumEs int DEFAULT 0,
  NumSerie1 int DEFAULT 0,
  NumSerie2 int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Fecha datetime DEFAULT getdate(),
  FechaTC varchar(30) DEFAULT '',
  Firma varchar(100) DEFAULT '',
  Identificador varchar(20) DEFAULT '',
  Identificador1 varchar(20) DEFAULT '',
  Identificador2 varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TEstados (
  Descripcion varchar(100) DEFAULT '',
  Estado int DEFAULT 0
)
GO
CREATE TABLE dbo.TEstadosImpresion (
  Descripcion varchar(100) DEFAULT '',
  EstadoImp int DEFAULT 0
)
GO
CREATE TABLE dbo.TEstadosTransaccionPC (
  Descripcion varchar(100) DEFAULT '',
  Estado int DEFAULT 0
)
GO
CREATE TABLE dbo.TExhibidoresProductos (
  NumEs int DEFAULT 0,
  NumExhibidorProductos int DEFAULT 0,
  NumZonaGasolinera int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  PRIMARY KEY (NumEs, NumExhibidorProductos)
)
GO
CREATE TABLE dbo.TExistenciasProductos (
  NumEs int DEFAULT 0,
  NumExhibidorProductos int DEFAULT 0,
  Existencia decimal(18,4) DEFAULT 0,
  Producto smallint DEFAULT 0,
  PRIMARY KEY (NumEs, NumExhibidorProductos, Producto)
)
GO
CREATE TABLE dbo.TExistenciasTanques (
  Fecha datetime DEFAULT getdate()
)
GO
CREATE TABLE dbo.TFacturas (
  NumCtaPago varchar(30) DEFAULT '',
  NumEmpresa int DEFAULT 0,
  NumFactura int DEFAULT 0,
  NumFacturaE int DEFAULT 0,
  NumFacturaIVA int DEFAULT 0,
  NumFacturaSustituta int DEFAULT 0,
  NumSerie int DEFAULT 0,
  NumSerieIVA int DEFAULT 0,
  NumUsuario int DEFAULT 0,
  Cancelada tinyint NOT NULL DEFAULT 0,
  Concepto varchar(255) DEFAULT '',
  Fecha_Emision datetime,
  Fecha_Pago datetime,
  Fecha_Real datetime DEFAULT getdate(),
  FolioFinal int DEFAULT 0,
  FolioInicial int DEFAULT 0,
  InfoAdicional varchar(500) DEFAULT '',
  IVA decimal(9,4) DEFAULT 0,
  Monto money DEFAULT 0,
  MontoPagado money DEFAULT 0,
  SerieE varchar(20) DEFAULT '',
  SerieElectronica tinyint DEFAULT 0,
  TipoFactura int DEFAULT 0,
  TipoPago int DEFAULT 0,
  VerificadaCFD tinyint NOT NULL DEFAULT 0
)
GO
CREATE TABLE dbo.TFacturasElectronicas (
  NumFacturaE int DEFAULT 0,
  CadenaOriginal varchar(max) DEFAULT '',
  noCertificado varchar(30) DEFAULT '',
  NombreArchivo varchar(255) DEFAULT '',
  SerieE varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TFavoritos (
  NumFavorito int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Descripcion varchar(100) DEFAULT '',
  Orden int DEFAULT 0,
  URL varchar(255) DEFAULT ''
)
GO
CREATE TABLE dbo.TFoliosFacturasElectronicas (
  NumFacturaE int DEFAULT 0,
  SerieE varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TFormatosReportes (
  NumFormatoReporte int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumCentroWS int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  Detallado tinyint NOT NULL DEFAULT 0,
  Procedimiento varchar(100) DEFAULT '',
  RepGas tinyint NOT NULL DEFAULT 0,
  RPT varchar(100) DEFAULT '',
  SQL1 varchar(max) DEFAULT '',
  SQL2 varchar(max) DEFAULT '',
  TipoOpcion int DEFAULT 0,
  TipoReporte varchar(20) DEFAULT '',
  UrlWS varchar(255) DEFAULT ''
)
GO
CREATE TABLE dbo.TFormatosReportesColumnas (
  NumColumnaReporte int DEFAULT 0,
  NumFormatoReporte int DEFAULT 0,
  Columna varchar(100) DEFAULT '',
  Condicion varchar(100) DEFAULT '',
  CondicionFija tinyint NOT NULL DEFAULT 0,
  FormatoDateTime varchar(30) DEFAULT '',
  Ordenado tinyint NOT NULL DEFAULT 0,
  OrdenColumna int DEFAULT 0,
  Reporteada tinyint NOT NULL DEFAULT 0,
  Sumarizada tinyint NOT NULL DEFAULT 0,
  Tabla varchar(50) DEFAULT '',
  TipoCondicion varchar(20) DEFAULT '',
  TipoDato varchar(20) DEFAULT '',
  ValorCondicion varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TFormatosRepTexto (
  NumFormato int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Formato varchar(max) DEFAULT '',
  Nombre varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TIDBandaMagnetica (
  NumIDBandaMagnetica int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Numempresa int DEFAULT 0,
  IDBandaMagnetica varchar(40) DEFAULT ''
)
GO
CREATE TABLE dbo.TIdentificadores (
  NumProp int DEFAULT 0,
  Firma bigint,
  Identificador varchar(20) DEFAULT '' PRIMARY KEY,
  TipoIden int DEFAULT 0,
  TLocalizacionId int DEFAULT 0
)
GO
CREATE TABLE dbo.TImpresionesPend (
  NumEs int DEFAULT 0,
  NumImpresora int DEFAULT 0,
  NumMov int DEFAULT 0 PRIMARY KEY,
  Monto money DEFAULT 0
)
GO
CREATE TABLE dbo.TImpresoras (
  NumEs int DEFAULT 0,
  NumImpresora int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  EstadoConexion int DEFAULT 0,
  MAC varchar(30) DEFAULT '',
  NombreODireccion varchar(100) DEFAULT ''
)
GO
CREATE TABLE dbo.TKioscosSelvoto (
  NumDespKiosco int DEFAULT 0,
  NumEs int DEFAULT 0,
  NumImpresora int DEFAULT 0,
  NumKioscoSelvoto int DEFAULT 0,
  NumSerie1 int DEFAULT 0,
  NumSerie2 int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  EstadoKR int DEFAULT 0,
  FechaMov datetime DEFAULT getdate(),
  Identificador varchar(20) DEFAULT '',
  PermitirFactura tinyint NOT NULL DEFAULT 0,
  PermitirPV tinyint NOT NULL DEFAULT 0,
  PermitirTickets tinyint NOT NULL DEFAULT 0,
  TipoImpresora int DEFAULT 0
)
GO
CREATE TABLE dbo.TMovs (
  NumMov int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumCentro int DEFAULT 0,
  NumConductor int DEFAULT 0,
  NumCorteTurno int DEFAULT 0,
  NumDepto int DEFAULT 0,
  NumDespachador int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  NumEs int DEFAULT 0,
  NumFactura int DEFAULT 0,
  NumImpresiones int DEFAULT 0,
  NumKioscoSelvoto int DEFAULT 0,
  NumMovFact int DEFAULT 0,
  NumPosCarga int DEFAULT 0,
  NumSerie int DEFAULT 0,
  NumUsuario int DEFAULT 0,
  NumVehiculo int DEFAULT 0,
  Cancelado tinyint NOT NULL DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  EstadoImp int DEFAULT 0,
  Fecha datetime DEFAULT getdate(),
  FechaFact datetime DEFAULT getdate(),
  FechaIni datetime DEFAULT getdate(),
  FolioCR int DEFAULT 0,
  IEPS money DEFAULT 0,
  Kilometraje decimal(18,4) DEFAULT 0,
  Monto money DEFAULT 0,
  MontoAut money DEFAULT 0,
  Precio money DEFAULT 0,
  Producto int DEFAULT 0,
  Saldo money DEFAULT 0,
  SaldoAnt money DEFAULT 0,
  SecDespacho int DEFAULT 0,
  TipoMov int DEFAULT 0,
  TipoVenta int DEFAULT 0,
  Totalizador decimal(18,4) DEFAULT 0,
  Volumen decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TOpciones (
  Descripcion varchar(100) DEFAULT '',
  Nivel int DEFAULT 0,
  Opcion int DEFAULT 0
)
GO
CREATE TABLE dbo.TOpcionesAut (
  numusuario int DEFAULT 0,
  Opcion int DEFAULT 0
)
GO
CREATE TABLE dbo.TPosCarga (
  NumCentro int DEFAULT 0,
  NumConductor int DEFAULT 0,
  NumDespachador int DEFAULT 0,
  NumDispensario int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  NumEs int DEFAULT 0,
  NumImpresora int DEFAULT 0,
  NumKioscoSelvoto int DEFAULT 0,
  NumLadoDisp int DEFAULT 0,
  NumMov int DEFAULT 0,
  NumPosCarga int DEFAULT 0,
  NumVehiculo int DEFAULT 0,
  NumZonaGasolinera int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  DescripcionProducto varchar(100) DEFAULT '',
  DisplayR1 varchar(20) DEFAULT '',
  DisplayR2 varchar(20) DEFAULT '',
  EstadoActual int DEFAULT 0,
  EstadoPC int DEFAULT 0,
  FechaCorte datetime DEFAULT getdate(),
  FechaMov datetime,
  idPrepago varchar(20) DEFAULT '',
  Kilometraje decimal(18,4) DEFAULT 0,
  ModoActual int DEFAULT 0,
  ModoOperacion int DEFAULT 0,
  Monto money DEFAULT 0,
  MontoAut money DEFAULT 0,
  MontoDolares money DEFAULT 0,
  Precio money DEFAULT 0,
  Producto int DEFAULT 0,
  Producto1 int DEFAULT 0,
  Producto2 int DEFAULT 0,
  Producto3 int DEFAULT 0,
  Volumen decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TPosFactura (
  NumElementoFact int DEFAULT 0,
  NumFormatoFactura int DEFAULT 0,
  Alineacion varchar(10) DEFAULT '',
  Columna int DEFAULT 0,
  Renglon int DEFAULT 0,
  Tamano int DEFAULT 0
)
GO
CREATE TABLE dbo.TPosVale (
  NumElementoFact int DEFAULT 0,
  NumElementoVale int DEFAULT 0,
  NumFormatoVale int DEFAULT 0,
  Alineacion varchar(10) DEFAULT '',
  Columna int DEFAULT 0,
  Renglon int DEFAULT 0,
  Tamano int DEFAULT 0,
  PRIMARY KEY (NumFormatoVale, NumElementoVale)
)
GO
CREATE TABLE dbo.TProcesos (
  NumProceso int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  DescripcionUP varchar(255) DEFAULT '',
  Fecha datetime DEFAULT getdate(),
  FechaCreacion datetime DEFAULT getdate(),
  FechaUP datetime,
  IntervaloRep int DEFAULT 0,
  Proceso varchar(100) DEFAULT '',
  Programa int DEFAULT 0,
  Repeticion int DEFAULT 0,
  ResultadoUP int DEFAULT 0,
  TipoProceso int DEFAULT 0
)
GO
CREATE TABLE dbo.TProductos (
  NumFormatoVale int DEFAULT 0,
  ClavePemex varchar(20) DEFAULT '',
  Codigo varchar(30) DEFAULT '',
  Descripcion varchar(100) DEFAULT '',
  Disponibles decimal(18,4) NOT NULL DEFAULT 0,
  FolioVales tinyint NOT NULL DEFAULT 0,
  IEPS money DEFAULT 0,
  IEPSFact money DEFAULT 0,
  ImageName varchar(100) DEFAULT '',
  ManejoInventario tinyint NOT NULL DEFAULT 0,
  Orden int DEFAULT 0,
  Precio money DEFAULT 0,
  PrecioFact money DEFAULT 0,
  Producto int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Tipo int DEFAULT 0,
  Unidad varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TProductosAut (
  TipoRegistro char(1) DEFAULT '',
  NumRegistro int DEFAULT 0,
  Producto smallint DEFAULT 0
)
GO
CREATE TABLE dbo.TSeriesFact (
  NumSerie int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumEs int DEFAULT 0,
  NumFacturaSerie int DEFAULT 0,
  NumFormatoFactura int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  MetodoFacturacionE varchar(20) DEFAULT '',
  SerieBF varchar(20) DEFAULT '',
  SerieElectronica tinyint
)
GO
CREATE TABLE dbo.TSeriesNC (
  NumSerieNC int DEFAULT 0,
  SerieBF varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TTerminales (
  NumSerie int DEFAULT 0,
  Programa varchar(50) DEFAULT '',
  Version varchar(50) DEFAULT '',
  NumTerminal int DEFAULT 0,
  Autorizacion varchar(50) DEFAULT '',
  Descripcion varchar(100) DEFAULT '',
  DireccionIP varchar(50) DEFAULT '',
  EstadoConexion int DEFAULT 0,
  Opciones varchar(50) DEFAULT '',
  TipoTerminal int DEFAULT 0,
  TipoTransaccion int DEFAULT 0
)
GO
CREATE TABLE dbo.TTEstadoOper (
  Descripcion varchar(100) DEFAULT '',
  EstadoOper int DEFAULT 0
)
GO
CREATE TABLE dbo.TTEstadoOperEmpresas (
  Descripcion varchar(100) DEFAULT '',
  EstadoOperEmpresas int DEFAULT 0
)
GO
CREATE TABLE dbo.TTEstadoPC (
  Descripcion varchar(100) DEFAULT '',
  EstadoPC int DEFAULT 0
)
GO
CREATE TABLE dbo.TTEstadoVale (
  Descripcion varchar(100) DEFAULT '',
  EstadoVale int DEFAULT 0
)
GO
CREATE TABLE dbo.TTFactura (
  Descripcion varchar(100) DEFAULT '',
  TipoFactura int DEFAULT 0
)
GO
CREATE TABLE dbo.TTFormatoFactura (
  NumFormatoFactura int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumArtFact int DEFAULT 0,
  NumEs int DEFAULT 0,
  AjustarVolumen tinyint NOT NULL DEFAULT 0,
  ClavePemex varchar(20) DEFAULT '',
  Descripcion varchar(100) DEFAULT '',
  Inicio int DEFAULT 0,
  IVADesglosado tinyint NOT NULL DEFAULT 0,
  RenglonesTickets int DEFAULT 0,
  TamanoFact int DEFAULT 0
)
GO
CREATE TABLE dbo.TTFormatoVale (
  NumFormatoVale int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Descripcion varchar(100) DEFAULT '',
  Inicio varchar(100) DEFAULT '',
  TamanoFact int DEFAULT 0,
  TamanoVale int DEFAULT 0,
  n1 int DEFAULT 0, n2 int DEFAULT 0, k int DEFAULT 0, m int DEFAULT 0, s int DEFAULT 0, v1 int DEFAULT 0, v2 int DEFAULT 0, c int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoCambio (
  NumTipoCambio int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Descripcion varchar(100) DEFAULT '',
  FechaFin datetime,
  FechaInicio datetime,
  Valor decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoEmpresa (
  Descripcion varchar(100) DEFAULT '',
  TipoEmpresa int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoMov (
  Descripcion varchar(100) DEFAULT '',
  Iniciales varchar(10) DEFAULT '',
  TipoMov int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoPeriodo (
  Descripcion varchar(100) DEFAULT '',
  TipoPeriodo int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoSaldo (
  Descripcion varchar(100) DEFAULT '',
  TipoSaldo int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoTerminal (
  Descripcion varchar(100) DEFAULT '',
  TipoTerminal int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoTransaccionPagoElectronico (
  NumEmpresa int DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  SiglasEmpCentro varchar(20) DEFAULT '',
  TipoTransaccion int DEFAULT 0,
  TipoVenta int DEFAULT 0
)
GO
CREATE TABLE dbo.TTipoVenta (
  Descripcion varchar(100) DEFAULT '',
  TipoRegistro char(1) DEFAULT '',
  TipoVenta int DEFAULT 0
)
GO
CREATE TABLE dbo.TTLocalizacionId (
  Descripcion varchar(100) DEFAULT '',
  LocalizacionId int DEFAULT 0
)
GO
CREATE TABLE dbo.TTModoOperPC (
  Descripcion varchar(100) DEFAULT '',
  ModoOperPC int DEFAULT 0
)
GO
CREATE TABLE dbo.TTPago (
  Comentarios varchar(255) DEFAULT '',
  Descripcion varchar(100) DEFAULT '',
  TipoPago int DEFAULT 0
)
GO
CREATE TABLE dbo.TTransaccionesFacturaElectronica (
  NumTransaccion int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumFactura int DEFAULT 0,
  NumFacturaE int DEFAULT 0,
  NumSerie int DEFAULT 0,
  CrearRemision tinyint NOT NULL DEFAULT 0,
  EnviarCorreo tinyint NOT NULL DEFAULT 0,
  Estado int DEFAULT 0,
  Fecha datetime DEFAULT getdate(),
  FechaFactura datetime,
  MetodoFacturacionE varchar(20) DEFAULT '',
  Operacion varchar(50) DEFAULT '',
  Respuesta varchar(max) DEFAULT '',
  SerieE varchar(20) DEFAULT '',
  Sistema varchar(50) DEFAULT '',
  TipoComprobante varchar(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TTransaccionesPagoElectronico (
  NumDependencia int DEFAULT 0,
  NumMov int DEFAULT 0,
  NumPosCarga int DEFAULT 0,
  NumSerie varchar(20) DEFAULT '',
  NumTransaccionPE int DEFAULT 0,
  Estado int DEFAULT 0,
  EstadoImp int DEFAULT 0,
  Fecha datetime DEFAULT getdate(),
  Monto money DEFAULT 0,
  Producto int DEFAULT 0,
  Respuesta varchar(max) DEFAULT '',
  TipoTransaccion int DEFAULT 0,
  Volumen decimal(18,4) DEFAULT 0
)
GO
CREATE TABLE dbo.TTSecDespacho (
  Descripcion varchar(100) DEFAULT '',
  SecDespacho int DEFAULT 0
)
GO
CREATE TABLE dbo.TTUnidadDeSaldo (
  Descripcion varchar(100) DEFAULT '',
  UnidadDeSaldo int DEFAULT 0
)
GO
CREATE TABLE dbo.TUsuarios (
  NumUsuario int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  Clave varchar(50) DEFAULT '',
  EstadoOper int DEFAULT 0,
  FechaCadMovs datetime,
  Identificador varchar(20) DEFAULT '',
  Nombre varchar(100) DEFAULT '',
  Opciones varchar(50) DEFAULT '',
  SobreNombre varchar(30) DEFAULT '',
  TipoPantalla int DEFAULT 0,
  TiposProductos varchar(50) DEFAULT ''
)
GO
CREATE TABLE dbo.TUsuariosCoves (
  NumUsuarioCOVES int DEFAULT 0,
  Clave varchar(50) DEFAULT '',
  SobreNombre varchar(30) DEFAULT '',
  TipoUsuarioCoves int DEFAULT 0
)
GO
CREATE TABLE dbo.TVales (
  NumFactura int DEFAULT 0,
  NumSerie int DEFAULT 0,
  NumVale int DEFAULT 0,
  EstadoVale int DEFAULT 1,
  Fecha datetime DEFAULT getdate(),
  FechaCaducado datetime,
  FechaCancelado datetime,
  FechaImpreso datetime,
  FechaRecibido datetime,
  FechaTransito datetime,
  TipoVale int DEFAULT 0
)
GO
CREATE TABLE dbo.TVehiculos (
  NumVehiculo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  NumDepto int DEFAULT 0,
  NumEmpresa int DEFAULT 0,
  CargaMax money DEFAULT 0,
  CargaMaxPeriodo money DEFAULT 0,
  CreditoMax money DEFAULT 0,
  Descripcion varchar(100) DEFAULT '',
  DiasAut varchar(31) DEFAULT '',
  DiasAutSem varchar(7) DEFAULT '',
  EstadoOper int DEFAULT 0,
  FechaCaducidad datetime,
  FechaUltVenta datetime,
  HorasAut varchar(24) DEFAULT '',
  Identificador varchar(20) DEFAULT '',
  Placas varchar(20) DEFAULT '',
  SecDespacho int DEFAULT 0,
  TipoPeriodo int DEFAULT 0,
  TipoSaldo int DEFAULT 0,
  UnidadDeSaldo int DEFAULT 0
)
GO
CREATE TABLE dbo.TVersiones (
  AdministradorSelvoto varchar(20) DEFAULT '',
  CambiosSQL varchar(20) DEFAULT '',
  ControladorSelvoto varchar(20) DEFAULT '',
  ControladorTanques varchar(20) DEFAULT '',
  ControlVolumetrico varchar(20) DEFAULT '',
  fechaAplicacion datetime DEFAULT getdate(),
  ImpresionesSelvoto varchar(20) DEFAULT '',
  Kiosco varchar(20) DEFAULT '',
  ServiciosSelvoto varchar(20) DEFAULT '',
  SistemaCoves varchar(20) DEFAULT '',
  SistemaSelvoto char(20) DEFAULT ''
)
GO
CREATE TABLE dbo.TZonasGasolinera (
  NumDespachador int DEFAULT 0,
  NumEs int DEFAULT 0,
  NumExhibidorProductos int DEFAULT 0,
  NumZonaGasolinera int DEFAULT 0,
  Descripcion varchar(100) DEFAULT ''
)
GO
-- Facturación periódica: tablas de trabajo de la hoja de factura mensual (factura_mensual.aspx), que
-- llenan dbo.DameFacturaMensual, DameFacturaMensual2 y DameFacturaMensual3 y la página lee en seguida.
CREATE TABLE dbo.TFacturaMensualVentas (
  [Ventas Contado] money DEFAULT 0,
  [Ventas Contado Emp.] money DEFAULT 0,
  [Ventas Empresas] money DEFAULT 0,
  [Manual Empresas] money DEFAULT 0,
  [Basadas Ticket] money DEFAULT 0,
  [Manual Contado] money DEFAULT 0,
  Abonos money DEFAULT 0
)
GO
CREATE TABLE dbo.TFacturaMensualFacturas (
  [Facturas Credito] money DEFAULT 0,
  [Facturas Debito] money DEFAULT 0,
  [Facturas Contado] money DEFAULT 0
)
GO
CREATE TABLE dbo.TFacturaMensualNoFact (
  TipoVenta int DEFAULT 0,
  Monto money DEFAULT 0
)
GO
-- Portal remoto: tabla de trabajo de reportesempresas/bitacora.rpt, que llena dbo.BitacoraCombinada
-- con la bitácora de una empresa (y sus movimientos, si es combinada) entre dos fechas.
CREATE TABLE dbo.TVirtualBitacora (
  NumEmpresa int DEFAULT 0,
  NumDepto int DEFAULT 0,
  NumConductor int DEFAULT 0,
  NumVehiculo int DEFAULT 0,
  Fecha datetime,
  Descripcion varchar(100) DEFAULT '',
  Monto money DEFAULT 0
)
GO
