-- Reportes: reportes de gasolinera (reporte_gasolinera.aspx) y reportes personalizados.
-- Un formato personalizado de tipo SQL con su procedimiento (lo que dejan los pasos 1 y 2 del asistente), para que
-- la seleccion de reportes personalizados tenga un reporte que correr.
CREATE PROCEDURE dbo.RPCargosEmpresa (@FechaInicial datetime, @FechaFinal datetime)AS
Select TEmpresas.Siglas, Sum(TMovs.Monto) as Cargos Into dbo.TMovsReportes From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TMovs.TipoMov = 1 and TMovs.Fecha Between @FechaInicial and @FechaFinal Group by TEmpresas.Siglas
Select Sum(Cargos) as Total Into dbo.TMovsReportesSuma From dbo.TMovsReportes
GO
INSERT INTO TFormatosReportes (NumCentroWS, Descripcion, Detallado, Procedimiento, RepGas, RPT, SQL1, SQL2, TipoOpcion, TipoReporte, UrlWS)
VALUES (0, 'Cargos por Empresa', 1, 'RPCargosEmpresa', 1, '', '', '', 0, 'SQL', '')
GO
-- Saldo de cada empresa (abonos menos cargos y consumos) en TVirtualCredito, y sus facturas con adeudo en
-- TVirtualFacturas, para Relacion_Creditos.rpt (cartera de clientes a una fecha).
CREATE PROCEDURE dbo.ReporteCredito @EmpresaInicial varchar(20), @EmpresaFinal varchar(20), @FechaHasta datetime
AS
SELECT E.NumEmpresa, E.Siglas, E.RazonSocial, E.TipoEmpresa, E.CreditoMaximo,
       Saldo = IsNull((SELECT Sum(CASE WHEN M.TipoMov = 0 THEN M.Monto ELSE -M.Monto END) FROM TMovs M
                       WHERE M.NumEmpresa = E.NumEmpresa AND M.TipoMov IN (0, 1, 3) AND M.Cancelado = 0 AND M.Fecha <= @FechaHasta), 0)
INTO dbo.TVirtualCredito
FROM TEmpresas E
WHERE E.TipoEmpresa = 2 AND E.Siglas BETWEEN @EmpresaInicial AND @EmpresaFinal
SELECT F.NumEmpresa, F.NumSerie, F.NumFactura, F.Fecha_Emision, F.Monto, F.MontoPagado, Adeudo = F.Monto - F.MontoPagado
INTO dbo.TVirtualFacturas
FROM TFacturas F, dbo.TVirtualCredito C
WHERE F.NumEmpresa = C.NumEmpresa AND F.Cancelada = 0 AND F.Monto > F.MontoPagado AND F.Fecha_Emision <= @FechaHasta
GO
-- La misma cartera entre dos fechas: saldo inicial, cargos, abonos y saldo final de cada empresa.
CREATE PROCEDURE dbo.ReporteCreditoDiferencial @EmpresaInicial varchar(20), @EmpresaFinal varchar(20), @FechaInicial datetime, @FechaFinal datetime
AS
SELECT E.NumEmpresa, E.Siglas, E.RazonSocial, E.TipoEmpresa,
       SaldoInicial = IsNull((SELECT Sum(CASE WHEN M.TipoMov = 0 THEN M.Monto ELSE -M.Monto END) FROM TMovs M
                       WHERE M.NumEmpresa = E.NumEmpresa AND M.TipoMov IN (0, 1, 3) AND M.Cancelado = 0 AND M.Fecha < @FechaInicial), 0),
       Cargos = IsNull((SELECT Sum(M.Monto) FROM TMovs M WHERE M.NumEmpresa = E.NumEmpresa AND M.TipoMov IN (1, 3) AND M.Cancelado = 0
                       AND M.Fecha BETWEEN @FechaInicial AND @FechaFinal), 0),
       Abonos = IsNull((SELECT Sum(M.Monto) FROM TMovs M WHERE M.NumEmpresa = E.NumEmpresa AND M.TipoMov = 0 AND M.Cancelado = 0
                       AND M.Fecha BETWEEN @FechaInicial AND @FechaFinal), 0)
INTO dbo.TVirtualCredito
FROM TEmpresas E
WHERE E.TipoEmpresa = 2 AND E.Siglas BETWEEN @EmpresaInicial AND @EmpresaFinal
SELECT F.NumEmpresa, F.NumSerie, F.NumFactura, F.Fecha_Emision, F.Monto, F.MontoPagado, Adeudo = F.Monto - F.MontoPagado
INTO dbo.TVirtualFacturas
FROM TFacturas F, dbo.TVirtualCredito C
WHERE F.NumEmpresa = C.NumEmpresa AND F.Cancelada = 0 AND F.Monto > F.MontoPagado AND F.Fecha_Emision <= @FechaFinal
GO
-- Relación de débitos: por empresa de débito, abonos, cargos y consumos entre dos fechas (los cargos aparte de
-- los consumos cuando @SepararCargosdeConsumos es 1).
CREATE PROCEDURE dbo.ReporteDebito @EmpresaInicial varchar(20), @EmpresaFinal varchar(20), @FechaInicial datetime, @FechaFinal datetime, @SepararCargosdeConsumos int
AS
SELECT E.NumEmpresa, E.Siglas, E.RazonSocial,
       Abonos = IsNull(Sum(CASE WHEN M.TipoMov = 0 THEN M.Monto END), 0),
       Cargos = IsNull(Sum(CASE WHEN M.TipoMov = 1 OR (M.TipoMov = 3 AND @SepararCargosdeConsumos <> 1) THEN M.Monto END), 0),
       Consumos = IsNull(Sum(CASE WHEN M.TipoMov = 3 AND @SepararCargosdeConsumos = 1 THEN M.Monto END), 0)
FROM TEmpresas E LEFT JOIN TMovs M ON M.NumEmpresa = E.NumEmpresa AND M.Cancelado = 0 AND M.Fecha BETWEEN @FechaInicial AND @FechaFinal
WHERE E.TipoEmpresa = 1 AND E.Siglas BETWEEN @EmpresaInicial AND @EmpresaFinal
GROUP BY E.NumEmpresa, E.Siglas, E.RazonSocial
GO
-- Saldos de las empresas de los tipos dados (3: todos) a una fecha.
CREATE PROCEDURE dbo.ReporteSaldos @EmpresaInicial varchar(20), @EmpresaFinal varchar(20), @FechaHasta datetime, @TipoEmpresa int
AS
SELECT E.NumEmpresa, E.Siglas, E.RazonSocial, E.TipoEmpresa,
       Saldo = IsNull((SELECT Sum(CASE WHEN M.TipoMov = 0 THEN M.Monto ELSE -M.Monto END) FROM TMovs M
                       WHERE M.NumEmpresa = E.NumEmpresa AND M.TipoMov IN (0, 1, 3) AND M.Cancelado = 0 AND M.Fecha <= @FechaHasta), 0)
FROM TEmpresas E
WHERE (E.TipoEmpresa = @TipoEmpresa OR @TipoEmpresa = 3) AND E.Siglas BETWEEN @EmpresaInicial AND @EmpresaFinal
GO
-- Resumen de la estación: ventas por producto y tipo de movimiento entre dos fechas.
CREATE PROCEDURE dbo.ResumenGasolinera @NumEs int, @FechaInicial datetime, @FechaFinal datetime
AS
SELECT M.Producto, M.TipoMov, Volumen = Sum(M.Volumen), Monto = Sum(M.Monto)
FROM TMovs M
WHERE M.NumEs = @NumEs AND M.TipoMov IN (2, 3, 4) AND M.Cancelado = 0 AND M.Fecha BETWEEN @FechaInicial AND @FechaFinal
GROUP BY M.Producto, M.TipoMov
GO
-- Totalizadores de las posiciones de carga (TPosCargaASP): primera y última lectura y lo vendido entre dos fechas.
CREATE PROCEDURE dbo.ReporteTotalizadoresCoves @FechaInicial datetime, @FechaFinal datetime
AS
SELECT M.NumPosCarga, M.Producto, TotalizadorInicial = Min(M.Totalizador), TotalizadorFinal = Max(M.Totalizador),
       Volumen = Sum(M.Volumen), Monto = Sum(M.Monto)
FROM TMovs M
WHERE M.NumPosCarga > 0 AND M.TipoMov IN (2, 3) AND M.Fecha BETWEEN @FechaInicial AND @FechaFinal
GROUP BY M.NumPosCarga, M.Producto
GO
-- Un formato de archivo de texto (columnas [Tabla.Campo,Largo,Decimales/]) para la exportación de movimientos.
INSERT INTO TFormatosRepTexto (Nombre, Formato) VALUES ('MOVIMIENTOS', '[MOV.Fecha,16,0/][MOV.Monto,12,2/]')
GO
-- Un formato de columnas (pasos 1 y 2 del asistente de columnas): sus columnas reportadas, para el paso 3
-- (nuevo_reporte_personalizado3.aspx: cuáles se suman y por cuáles se ordena).
INSERT INTO TFormatosReportes (NumCentroWS, Descripcion, Detallado, Procedimiento, RepGas, RPT, SQL1, SQL2, TipoOpcion, TipoReporte, UrlWS)
VALUES (0, 'Movimientos por Empresa', 1, '', 0, '', '', '', 0, 'TMovs', '')
GO
-- Its table is TMovs (reporte_personalizado runs dbo.ReportePersonalizadoMovs); the date is a condition between
-- two dates (condicion_reporte) and shows as day and time.
INSERT INTO TFormatosReportesColumnas (NumColumnaReporte, NumFormatoReporte, Tabla, Columna, Reporteada, Sumarizada, Ordenado, OrdenColumna, TipoDato,
                                       Condicion, TipoCondicion, FormatoDateTime)
VALUES (1, 2, 'TEmpresas', 'Siglas', 1, 0, 1, 1, 'varchar', 0, '', ''), (2, 2, 'TMovs', 'Fecha', 1, 0, 0, 2, 'datetime', 1, 'Between', 'dd/MM/yyyy HH:mm'),
       (3, 2, 'TMovs', 'Monto', 1, 1, 0, 3, 'money', 0, '', '')
GO
-- Custom column reports (reporte_personalizado.aspx, formats whose table is TMovs or TFacturas): the format's
-- reported columns (Tabla.Columna in OrdenColumna order) of the movements / invoices of database @BD, with the
-- rows its conditions give (Tabla.Columna TipoCondicion ValorCondicion, as condicion_reporte leaves them, dates
-- dd/mm/yyyy) and of company @NumEmpresa when one is given, ordered by its ordered columns, go to
-- dbo.TMovsReportes; the sums of its summed numeric columns to dbo.TMovsReportesSuma.
CREATE PROCEDURE dbo.ReportePersonalizado @TipoReporte int, @BD varchar(100), @NumEmpresa int, @Tabla varchar(20), @Desde varchar(2000)
AS
BEGIN
  DECLARE @Tbl varchar(50), @Col varchar(100), @Tipo varchar(20), @Reporteada int, @Sumarizada int, @Ordenado int,
          @Condicion int, @TipoCondicion varchar(20), @Valor varchar(100)
  DECLARE @Columnas varchar(4000), @Sumas varchar(4000), @Orden varchar(4000), @Where varchar(4000), @Sql varchar(8000)
  SET @Columnas = ''
  SET @Sumas = ''
  SET @Orden = ''
  SET @Where = ' WHERE 1 = 1'
  IF @NumEmpresa > 0 SET @Where = @Where + ' AND ' + @Tabla + '.NumEmpresa = ' + ltrim(str(@NumEmpresa))
  DECLARE Columnas CURSOR FOR
    SELECT LTrim(RTrim(Tabla)), LTrim(RTrim(Columna)), LTrim(RTrim(TipoDato)), Reporteada, Sumarizada, Ordenado, Condicion, LTrim(RTrim(TipoCondicion)), ValorCondicion
    FROM TFormatosReportesColumnas WHERE NumFormatoReporte = @TipoReporte ORDER BY OrdenColumna
  OPEN Columnas
  FETCH NEXT FROM Columnas INTO @Tbl, @Col, @Tipo, @Reporteada, @Sumarizada, @Ordenado, @Condicion, @TipoCondicion, @Valor
  WHILE @@FETCH_STATUS = 0
  BEGIN
    IF @Reporteada = 1
      SET @Columnas = @Columnas + CASE WHEN @Columnas = '' THEN '' ELSE ', ' END + @Tbl + '.' + @Col
    IF @Reporteada = 1 AND @Sumarizada = 1 AND @Tipo IN ('int', 'smallint', 'tinyint', 'bigint', 'money', 'smallmoney', 'decimal', 'numeric', 'float', 'real')
      SET @Sumas = @Sumas + CASE WHEN @Sumas = '' THEN '' ELSE ', ' END + @Col + ' = Sum(' + @Col + ')'
    IF @Ordenado = 1
      SET @Orden = @Orden + CASE WHEN @Orden = '' THEN ' ORDER BY ' ELSE ', ' END + @Tbl + '.' + @Col
    IF @Condicion = 1 AND IsNull(@Valor, '') <> ''
      SET @Where = @Where + ' AND ' + @Tbl + '.' + @Col + ' ' + @TipoCondicion +
                   CASE WHEN @TipoCondicion IN ('IN', 'NOT IN') THEN ' (' + @Valor + ')' ELSE ' ''' + @Valor + '''' END
    FETCH NEXT FROM Columnas INTO @Tbl, @Col, @Tipo, @Reporteada, @Sumarizada, @Ordenado, @Condicion, @TipoCondicion, @Valor
  END
  CLOSE Columnas
  DEALLOCATE Columnas
  IF OBJECT_ID('dbo.TMovsReportes') IS NOT NULL DROP TABLE dbo.TMovsReportes
  IF OBJECT_ID('dbo.TMovsReportesSuma') IS NOT NULL DROP TABLE dbo.TMovsReportesSuma
  IF IsNull(@BD, '') = '' SET @BD = db_name()
  SET @Sql = 'SET DATEFORMAT dmy SELECT ' + @Columnas + ' INTO dbo.TMovsReportes FROM ' + Replace(@Desde, '@BD', @BD) + @Where + @Orden
  EXEC (@Sql)
  IF @Sumas <> ''
  BEGIN
    SET @Sql = 'SELECT ' + @Sumas + ' INTO dbo.TMovsReportesSuma FROM dbo.TMovsReportes'
    EXEC (@Sql)
  END
END
GO
-- The movements, with their company, department, driver, vehicle, product, dispatcher and station.
CREATE PROCEDURE dbo.ReportePersonalizadoMovs @TipoReporte int, @BD varchar(100), @NumEmpresa int
AS
EXEC dbo.ReportePersonalizado @TipoReporte, @BD, @NumEmpresa, 'TMovs',
  '@BD.dbo.TMovs TMovs LEFT JOIN @BD.dbo.TEmpresas TEmpresas ON TEmpresas.NumEmpresa = TMovs.NumEmpresa LEFT JOIN @BD.dbo.TDeptos TDeptos ON TDeptos.NumDepto = TMovs.NumDepto LEFT JOIN @BD.dbo.TConductores TConductores ON TConductores.NumConductor = TMovs.NumConductor LEFT JOIN @BD.dbo.TVehiculos TVehiculos ON TVehiculos.NumVehiculo = TMovs.NumVehiculo LEFT JOIN @BD.dbo.TProductos TProductos ON TProductos.Producto = TMovs.Producto LEFT JOIN @BD.dbo.TDespachadores TDespachadores ON TDespachadores.NumDesp = TMovs.NumDespachador LEFT JOIN @BD.dbo.TEstaciones TEstaciones ON TEstaciones.NumEs = TMovs.NumEs'
GO
-- The invoices, with their company.
CREATE PROCEDURE dbo.ReportePersonalizadoFacts @TipoReporte int, @BD varchar(100), @NumEmpresa int
AS
EXEC dbo.ReportePersonalizado @TipoReporte, @BD, @NumEmpresa, 'TFacturas',
  '@BD.dbo.TFacturas TFacturas LEFT JOIN @BD.dbo.TEmpresas TEmpresas ON TEmpresas.NumEmpresa = TFacturas.NumEmpresa'
GO
-- Reportes especiales a Excel / texto (reporte_especial.aspx, ClassReporteEspecial): las ventas que el centro
-- devolvió por RPVentasGeneral y que la página copió en dbo.RPVentasGeneral (Siglas, RazonSocial, TipoEmpresa,
-- Fecha, Descripcion, Producto, Volumen, Precio, Monto), desglosadas por empresa y producto con los datos de la
-- póliza en cada renglón, en dbo.TMovsReportesEXCEL (el selector la borra antes de cada reporte). Las fechas
-- son días completos (el selector manda 00:00 en ambas). La segunda consulta da las columnas del archivo.
CREATE PROCEDURE dbo.RPVentasDesglosadoEXCEL @FechaInicial datetime, @FechaFinal datetime, @TipoPoliza varchar(10), @NumPoliza int,
    @ConceptoPoliza varchar(100), @FechaPoliza datetime
AS
SELECT FechaPoliza = CONVERT(varchar(10), @FechaPoliza, 103), TipoPoliza = @TipoPoliza, NumPoliza = @NumPoliza, ConceptoPoliza = @ConceptoPoliza,
       V.Siglas, RazonSocial = IsNull(V.RazonSocial, ''), V.Producto, Volumen = Sum(V.Volumen), Monto = Sum(V.Monto)
INTO dbo.TMovsReportesEXCEL
FROM dbo.RPVentasGeneral V
WHERE V.Fecha >= @FechaInicial AND V.Fecha < DATEADD(day, 1, @FechaFinal)
GROUP BY V.Siglas, V.RazonSocial, V.Producto
GO
CREATE PROCEDURE dbo.RPVentasDesglosadoEXCELExcel
AS
SELECT * FROM dbo.TMovsReportesEXCEL ORDER BY Siglas, Producto
GO
-- Lo mismo para las empresas de un tipo de venta (@TipoVenta: el tipo de empresa más uno; 0 todas).
CREATE PROCEDURE dbo.RPVentasDesglosadoEmpresasEXCEL @FechaInicial datetime, @FechaFinal datetime, @TipoVenta int, @TipoPoliza varchar(10),
    @NumPoliza int, @ConceptoPoliza varchar(100), @FechaPoliza datetime
AS
SELECT FechaPoliza = CONVERT(varchar(10), @FechaPoliza, 103), TipoPoliza = @TipoPoliza, NumPoliza = @NumPoliza, ConceptoPoliza = @ConceptoPoliza,
       V.Siglas, RazonSocial = IsNull(V.RazonSocial, ''), V.Producto, Volumen = Sum(V.Volumen), Monto = Sum(V.Monto)
INTO dbo.TMovsReportesEXCEL
FROM dbo.RPVentasGeneral V
WHERE V.Fecha >= @FechaInicial AND V.Fecha < DATEADD(day, 1, @FechaFinal) AND (@TipoVenta = 0 OR V.TipoEmpresa + 1 = @TipoVenta)
GROUP BY V.Siglas, V.RazonSocial, V.Producto
GO
CREATE PROCEDURE dbo.RPVentasDesglosadoEmpresasEXCELExcel
AS
SELECT * FROM dbo.TMovsReportesEXCEL ORDER BY Siglas, Producto
GO
