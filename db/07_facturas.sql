-- privivan: stored procedures of invoicing
-- sp_BuscarEmpresas: companies for the invoicing picker (ClassEmpresas.BuscarEmpresas). Each of @Efectivo,
-- @Debito, @Credito and @Esporadica is the TipoEmpresa to include, or -1. The text is searched in the name
-- (and, with @BusquedaDetallada = 1, in the RFC, Siglas and number as well). Facturable = 'SI' when the
-- company has an RFC to invoice to.
CREATE PROCEDURE dbo.sp_BuscarEmpresas @Busqueda varchar(150), @Efectivo int, @Debito int, @Credito int, @Esporadica int, @BusquedaDetallada int
AS
BEGIN
  SELECT TOP 100 E.NumEmpresa, E.EstadoOper, LTrim(RTrim(E.RazonSocial)) AS RazonSocial, LTrim(RTrim(E.RFC)) AS RFC,
         E.TipoEmpresa, TipoEmpresaDescripcion = (SELECT Descripcion FROM TTipoEmpresa WHERE TipoEmpresa = E.TipoEmpresa),
         E.Saldo, Facturable = CASE WHEN LTrim(RTrim(E.RFC)) <> '' THEN 'SI' ELSE 'NO' END
  FROM TEmpresas E
  WHERE E.TipoEmpresa IN (@Efectivo, @Debito, @Credito, @Esporadica)
    AND (E.RazonSocial LIKE '%' + LTrim(RTrim(@Busqueda)) + '%'
         OR (@BusquedaDetallada = 1 AND (E.RFC LIKE '%' + LTrim(RTrim(@Busqueda)) + '%' OR E.Siglas LIKE '%' + LTrim(RTrim(@Busqueda)) + '%'
                                         OR LTrim(Str(E.NumEmpresa)) = LTrim(RTrim(@Busqueda)))))
  ORDER BY E.RazonSocial
END
GO
-- FacturaRapida: registers the invoice whose lines (TArticulosFactura) and movements (TMovs) the page has just
-- written (factura_rapida, factura_vales): the TFacturas row with the series' electronic flag and letters, the
-- IVA of the issue date, the amount paid (@Monto; all of @Total for a cash invoice, which is then paid on
-- issue), and moves the series on to its next folio.
CREATE PROCEDURE dbo.FacturaRapida @NumEs int, @NumEmpresa int, @NumUsuario int, @FechaEmision datetime, @NumSerie int, @NumFactura int,
  @Total money, @Monto money, @Descripcion varchar(255), @TipoPago int, @InfoAdicional varchar(500), @TipoFactura int, @FolioInicial int, @FolioFinal int
AS
BEGIN
  INSERT INTO TFacturas (NumEmpresa, NumFactura, NumSerie, NumUsuario, Concepto, Fecha_Emision, Fecha_Real, Fecha_Pago, FolioInicial, FolioFinal,
                         InfoAdicional, IVA, Monto, MontoPagado, SerieE, SerieElectronica, TipoFactura, TipoPago)
  SELECT @NumEmpresa, @NumFactura, @NumSerie, @NumUsuario, @Descripcion, @FechaEmision, GetDate(), CASE WHEN @Monto >= @Total THEN GetDate() ELSE NULL END,
         @FolioInicial, @FolioFinal, @InfoAdicional, dbo.DameIVA(@FechaEmision), @Total, @Monto, SerieBF, SerieElectronica, @TipoFactura, @TipoPago
  FROM TSeriesFact WHERE NumSerie = @NumSerie
  UPDATE TSeriesFact SET NumFacturaSerie = @NumFactura + 1 WHERE NumSerie = @NumSerie
  UPDATE TEmpresas SET FechaUltFact = GetDate() WHERE NumEmpresa = @NumEmpresa
END
GO
-- FacturaContado: the invoice of a company's unbilled cash sales (factura_contado), whose lines and movements the
-- page has written: paid on issue (TipoFactura 1), and the series moves on to its next folio; the company's
-- last invoice date becomes now (the next period starts there).
CREATE PROCEDURE dbo.FacturaContado @NumEs int, @NumEmpresa int, @NumUsuario int, @FechaEmision datetime, @NumSerie int, @NumFactura int,
  @Monto money, @Articulos varchar(255), @TipoPago int, @InfoAdicional varchar(500)
AS
BEGIN
  INSERT INTO TFacturas (NumEmpresa, NumFactura, NumSerie, NumUsuario, Concepto, Fecha_Emision, Fecha_Real, Fecha_Pago, InfoAdicional, IVA, Monto,
                         MontoPagado, SerieE, SerieElectronica, TipoFactura, TipoPago)
  SELECT @NumEmpresa, @NumFactura, @NumSerie, @NumUsuario, @Articulos, @FechaEmision, GetDate(), GetDate(), @InfoAdicional, dbo.DameIVA(@FechaEmision),
         @Monto, @Monto, SerieBF, SerieElectronica, 1, @TipoPago
  FROM TSeriesFact WHERE NumSerie = @NumSerie
  UPDATE TSeriesFact SET NumFacturaSerie = @NumFactura + 1 WHERE NumSerie = @NumSerie
  UPDATE TEmpresas SET FechaUltFact = GetDate() WHERE NumEmpresa = @NumEmpresa
END
GO
-- FacturaCredito: the credit invoice of a company's tickets (factura_credito_tickets), whose lines and tickets the
-- page has written: unpaid (TipoFactura 2, @MontoPagado), the series moves on to its next folio, and the
-- company's last invoice date becomes the date of the last invoiced ticket (@FechaFinal).
CREATE PROCEDURE dbo.FacturaCredito @NumEs int, @NumEmpresa int, @NumUsuario int, @FechaEmision datetime, @NumSerie int, @NumFactura int,
  @Monto money, @MontoPagado money, @Comentarios varchar(255), @TipoPago int, @InfoAdicional varchar(500), @FechaFinal datetime
AS
BEGIN
  INSERT INTO TFacturas (NumEmpresa, NumFactura, NumSerie, NumUsuario, Concepto, Fecha_Emision, Fecha_Real, InfoAdicional, IVA, Monto, MontoPagado,
                         SerieE, SerieElectronica, TipoFactura, TipoPago)
  SELECT @NumEmpresa, @NumFactura, @NumSerie, @NumUsuario, @Comentarios, @FechaEmision, GetDate(), @InfoAdicional, dbo.DameIVA(@FechaEmision), @Monto,
         @MontoPagado, SerieBF, SerieElectronica, 2, @TipoPago
  FROM TSeriesFact WHERE NumSerie = @NumSerie
  UPDATE TSeriesFact SET NumFacturaSerie = @NumFactura + 1 WHERE NumSerie = @NumSerie
  UPDATE TEmpresas SET FechaUltFact = IsNull(@FechaFinal, GetDate()) WHERE NumEmpresa = @NumEmpresa
END
GO
-- FacturaDebito: the invoice of a debit (prepaid) company's deposit (factura_deposito, without a product): as the
-- page's own product branch does it, the deposit is a movement (TipoMov 7, 'Pago F <folio>') that raises the
-- company's balance, an invoice paid on issue (TipoFactura 1) with one line of the concept and its IVA, and the
-- series moves on to its next folio.
CREATE PROCEDURE dbo.FacturaDebito @NumEs int, @NumEmpresa int, @NumUsuario int, @FechaEmision datetime, @NumSerie int, @NumFactura int,
  @Monto money, @Concepto varchar(255), @TipoPago int, @InfoAdicional varchar(500)
AS
BEGIN
  DECLARE @SaldoAnt money, @IVA money
  SELECT @SaldoAnt = Saldo FROM TEmpresas WHERE NumEmpresa = @NumEmpresa
  SET @IVA = dbo.DameIVA(@FechaEmision)
  INSERT INTO TMovs (NumEs, NumEmpresa, NumDespachador, NumUsuario, TipoMov, Descripcion, SaldoAnt, Saldo, Monto, Producto, Volumen, NumFactura, NumSerie)
  VALUES (@NumEs, @NumEmpresa, 0, @NumUsuario, 7, 'Pago F ' + Str(@NumFactura, 8), @SaldoAnt, @SaldoAnt + @Monto, @Monto, 0, 0, @NumFactura, @NumSerie)
  INSERT INTO TFacturas (NumEmpresa, NumFactura, NumSerie, NumUsuario, Concepto, Fecha_Emision, Fecha_Real, Fecha_Pago, InfoAdicional, IVA, Monto,
                         MontoPagado, SerieE, SerieElectronica, TipoFactura, TipoPago)
  SELECT @NumEmpresa, @NumFactura, @NumSerie, @NumUsuario, @Concepto, @FechaEmision, GetDate(), GetDate(), @InfoAdicional, @IVA, @Monto,
         @Monto, SerieBF, SerieElectronica, 1, @TipoPago
  FROM TSeriesFact WHERE NumSerie = @NumSerie
  INSERT INTO TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA)
  VALUES (@NumFactura, @NumSerie, 1, @Concepto, @Monto, @Monto, 0, 0, @Monto / (1 + @IVA / 100) * (@IVA / 100))
  UPDATE TEmpresas SET Saldo = @SaldoAnt + @Monto, FechaUltFact = GetDate() WHERE NumEmpresa = @NumEmpresa
  UPDATE TSeriesFact SET NumFacturaSerie = @NumFactura + 1 WHERE NumSerie = @NumSerie
END
GO
-- The product of the 1 % charge invoice (cobrar1porciento): its description is the charge line, its price the
-- IVA of the charge invoice. Not for sale (Disponibles 0).
INSERT INTO TProductos (Producto, Codigo, Descripcion, Precio, PrecioFact, Tipo, Disponibles, FolioVales, Unidad) VALUES (12, 'IVA1', 'DIFERENCIA DE IVA', 16, 0, 0, 0, 0, '')
GO
-- FacturaMensualMarcar: after the monthly public-general invoice (factura_mensual_realizar), the product's cash
-- sales of the period that the worksheet (factura_mensual) counts as still to invoice (not cancelled, not
-- invoiced, not of the sale types 6, 7 and 8 it leaves out) are marked with that invoice.
CREATE PROCEDURE dbo.FacturaMensualMarcar @Producto int, @NumFactura int, @NumSerie int, @FechaInicial datetime, @FechaFinal datetime
AS
BEGIN
  UPDATE TMovs SET NumFactura = @NumFactura, NumSerie = @NumSerie
  WHERE Producto = @Producto AND TipoMov = 2 AND Cancelado = 0 AND NumFactura = 0 AND IsNull(TipoVenta, 0) NOT IN (6, 7, 8)
    AND Fecha >= @FechaInicial AND Fecha < @FechaFinal
END
GO
-- An occasional customer (TipoEmpresa 3) for the tests of its edit page (ed_empresa_facturacion): its new-company
-- page (alta_empresa_facturacion) is not in the program. RFC as the pages keep it: 13 characters and a 5-character
-- suffix.
INSERT INTO TEmpresas (RazonSocial, Siglas, RFC, TipoEmpresa, EstadoOper, Estado) VALUES ('CLIENTE ESPORADICO PRUEBA', 'ESPORADICO', 'EPR010101AA1 00001', 3, 1, 14)
GO
