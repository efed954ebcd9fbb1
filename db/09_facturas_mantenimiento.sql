-- Invoices to maintain: a series of their own ('PMF', not electronic) and three companies of their own, with the
-- rows that an invoice leaves: its TFacturas row, its lines (TArticulosFactura) and the sales it took (TMovs type
-- 3, marked with its folio). The invoice maintenance pages (listar_solo_facturas, listar_facturas, factura,
-- pago_facturas, Cancelar_Factura, Cancelar_Factura_Vales, reimpresion_factura, cambio de folio) and the
-- payments spread over several invoices (pagos_facturas) use them, through
-- tests/privivan.Tests/MantenimientoFacturasTests.vb.
INSERT INTO TSeriesFact (NumEs, NumFacturaSerie, NumFormatoFactura, Descripcion, MetodoFacturacionE, SerieBF, SerieElectronica) VALUES (1, 31, 0, 'PMF', '', 'PMF', 0)
GO
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Direccion, Colonia, Ciudad, Estado, DiasCreditoFact, CreditoMaximo, Saldo)
VALUES ('PRUEBA MF CREDITO', 'PMFCRE', 'PMF010101AA1', 2, 1, 'CALLE 1 ', 'CENTRO', 'LEON', 11, 30, 50000, 30000)
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Direccion, Colonia, Ciudad, Estado, DiasCreditoFact, CreditoMaximo, Saldo)
VALUES ('PRUEBA MF CONTADO', 'PMFCON', 'PMF010101AA2', 0, 1, 'CALLE 2 ', 'CENTRO', 'LEON', 11, 0, 0, 0)
GO
-- Folios 1 to 20 of company PRUEBA MF CREDITO (credit, type 2) and 21 to 30 of PRUEBA MF CONTADO (cash,
-- type 1, paid on issue), $1,000.00 each (45.4959 l of product 1 at $21.98, VAT 16 % included).
DECLARE @NumSerie int, @Credito int, @Contado int, @Folio int, @Empresa int, @Tipo int, @Fecha datetime
SELECT @NumSerie = NumSerie FROM TSeriesFact WHERE Descripcion = 'PMF'
SELECT @Credito = NumEmpresa FROM TEmpresas WHERE Siglas = 'PMFCRE'
SELECT @Contado = NumEmpresa FROM TEmpresas WHERE Siglas = 'PMFCON'
SET @Folio = 1
WHILE @Folio <= 30
BEGIN
  IF @Folio <= 20 SELECT @Empresa = @Credito, @Tipo = 2 ELSE SELECT @Empresa = @Contado, @Tipo = 1
  SET @Fecha = DATEADD(minute, @Folio, getdate())
  INSERT INTO TFacturas (NumFactura, NumSerie, NumEmpresa, NumUsuario, Fecha_Emision, Fecha_Real, Fecha_Pago, Concepto, InfoAdicional, Monto, MontoPagado,
                         TipoPago, NumCtaPago, TipoFactura, IVA, SerieElectronica, SerieE, NumFacturaE, Cancelada, FolioInicial, FolioFinal)
  VALUES (@Folio, @NumSerie, @Empresa, 1, @Fecha, @Fecha, CASE @Tipo WHEN 1 THEN @Fecha END, 'CONSUMO DE COMBUSTIBLE', '', 1000,
          CASE @Tipo WHEN 1 THEN 1000 ELSE 0 END, 1, '', @Tipo, 16, 0, '', 0, 0, 0, 0)
  INSERT INTO TArticulosFactura (NumFactura, NumSerie, Descripcion, Volumen, Precio, Monto, IEPS, TotalIEPS, TotalIVA)
  VALUES (@Folio, @NumSerie, 'MAGNA', 45.4959, 21.98, 1000, 0, 0, 137.93)
  INSERT INTO TMovs (NumEs, NumEmpresa, NumUsuario, NumFactura, NumSerie, TipoMov, Producto, Precio, Volumen, Monto, Descripcion, Fecha, FechaIni, FechaFact)
  VALUES (1, @Empresa, 1, @Folio, @NumSerie, 3, 1, 21.98, 45.4959, 1000, 'VENTA', @Fecha, @Fecha, @Fecha)
  SET @Folio = @Folio + 1
END
GO
-- A voucher invoice (type 5) of PRUEBA MF CREDITO, folio 501, $600.00 for six vouchers of $100 (product 11,
-- numbers 90001 to 90006): three sold (state 4), two received (5) and one cancelled (6), for
-- Cancelar_Factura_Vales.
DECLARE @NumSerie int, @Credito int, @Vale int, @Fecha datetime
SELECT @NumSerie = NumSerie FROM TSeriesFact WHERE Descripcion = 'PMF'
SELECT @Credito = NumEmpresa FROM TEmpresas WHERE Siglas = 'PMFCRE'
SET @Fecha = getdate()
INSERT INTO TFacturas (NumFactura, NumSerie, NumEmpresa, NumUsuario, Fecha_Emision, Fecha_Real, Concepto, InfoAdicional, Monto, MontoPagado,
                       TipoPago, NumCtaPago, TipoFactura, IVA, SerieElectronica, SerieE, NumFacturaE, Cancelada, FolioInicial, FolioFinal)
VALUES (501, @NumSerie, @Credito, 1, @Fecha, @Fecha, 'VALES DE COMBUSTIBLE', '', 600, 0, 1, '', 5, 16, 0, '', 0, 0, 90001, 90006)
INSERT INTO TArticulosFactura (NumFactura, NumSerie, Descripcion, Volumen, Precio, Monto, IEPS, TotalIEPS, TotalIVA)
VALUES (501, @NumSerie, 'VALE 100', 6, 100, 600, 0, 0, 82.76)
SET @Vale = 90001
WHILE @Vale <= 90006
BEGIN
  INSERT INTO TVales (NumFactura, NumSerie, NumVale, EstadoVale, Fecha, TipoVale)
  VALUES (501, @NumSerie, @Vale, CASE WHEN @Vale <= 90003 THEN 4 WHEN @Vale <= 90005 THEN 5 ELSE 6 END, @Fecha, 11)
  SET @Vale = @Vale + 1
END
GO
-- Two credit invoices of $100.00 (folios 701 and 702) of a third company, PRUEBA MF PAGOS, for payments spread
-- over several invoices (pagos_facturas); a credit company's invoice through factura_rapida also needs a department.
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Direccion, Colonia, Ciudad, Estado, DiasCreditoFact, CreditoMaximo, Saldo)
VALUES ('PRUEBA MF PAGOS', 'PMFPAG', 'PMF010101AA3', 2, 1, 'CALLE 3 ', 'CENTRO', 'LEON', 11, 30, 50000, 0)
GO
DECLARE @NumSerie int, @Empresa int, @Folio int, @Fecha datetime
SELECT @NumSerie = NumSerie FROM TSeriesFact WHERE Descripcion = 'PMF'
SELECT @Empresa = NumEmpresa FROM TEmpresas WHERE Siglas = 'PMFPAG'
SET @Folio = 701
WHILE @Folio <= 702
BEGIN
  SET @Fecha = DATEADD(minute, @Folio - 700, getdate())
  INSERT INTO TFacturas (NumFactura, NumSerie, NumEmpresa, NumUsuario, Fecha_Emision, Fecha_Real, Concepto, InfoAdicional, Monto, MontoPagado,
                         TipoPago, NumCtaPago, TipoFactura, IVA, SerieElectronica, SerieE, NumFacturaE, Cancelada, FolioInicial, FolioFinal)
  VALUES (@Folio, @NumSerie, @Empresa, 1, @Fecha, @Fecha, 'CONSUMO DE COMBUSTIBLE', '', 100, 0, 1, '', 2, 16, 0, '', 0, 0, 0, 0)
  SET @Folio = @Folio + 1
END
GO
