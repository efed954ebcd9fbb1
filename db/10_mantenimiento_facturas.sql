-- privivan: stored procedures of invoice maintenance: payments to invoices and to the account,
-- their cancellation, and the cancellation of invoices by type. Saldo of TEmpresas is the money in the
-- company's favour (04_empresas.sql): a sale lowers it, a payment raises it. Movement types, as the code
-- reads them (abonos 0, 7, 11; cargos 1, 8, 12): 7 payment to an invoice, 8 cancelled payment to an invoice,
-- 11 payment to the account, 12 cancelled payment to the account, 10 cancellation of an invoice.

-- A payment of @Monto to one invoice (pago_facturas, pagos_facturas; cancelar_movimientos undoes a cancelled
-- payment with it): the invoice's paid amount grows (Fecha_Pago is set once it is paid in full) and the
-- company's balance rises with a type 7 movement tied to the invoice, dated @Fecha.
CREATE PROCEDURE dbo.PagoFactura @NumEs int, @NumUsuario int, @NumSerie int, @NumFactura int, @Monto money, @Descripcion varchar(100), @Fecha datetime
AS
BEGIN
  Declare @NumEmpresa int, @SaldoAnt money
  Select @NumEmpresa = NumEmpresa From TFacturas Where NumFactura = @NumFactura and NumSerie = @NumSerie and Cancelada = 0
  If @NumEmpresa Is Null
  BEGIN
    RAISERROR('Factura cancelada o no encontrada', 16, 1)
    RETURN
  END
  If @Fecha Is Null Set @Fecha = getdate()
  Update TFacturas Set MontoPagado = MontoPagado + @Monto Where NumFactura = @NumFactura and NumSerie = @NumSerie
  Update TFacturas Set Fecha_Pago = @Fecha Where NumFactura = @NumFactura and NumSerie = @NumSerie and MontoPagado >= Monto
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt + @Monto, FechaUltAbono = @Fecha Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, NumFactura, NumSerie, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, @NumFactura, @NumSerie, 7, @Descripcion, @Monto, @Fecha, @Fecha, @Fecha, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) + @Monto)
END
GO
-- Cancels the payment movement @NumMov (type 7): it is marked cancelled, the invoice owes that amount again and
-- the company's balance drops by it, with a type 8 movement tied to the same invoice.
CREATE PROCEDURE dbo.CancelacionPagoFactura @NumMov int, @NumUsuario int
AS
BEGIN
  Declare @NumEs int, @NumEmpresa int, @NumFactura int, @NumSerie int, @Monto money, @SaldoAnt money
  Select @NumEs = NumEs, @NumEmpresa = NumEmpresa, @NumFactura = NumFactura, @NumSerie = NumSerie, @Monto = Monto
  From TMovs Where NumMov = @NumMov and TipoMov = 7 and Cancelado = 0
  If @Monto Is Null
  BEGIN
    RAISERROR('Pago cancelado o no encontrado', 16, 1)
    RETURN
  END
  Update TMovs Set Cancelado = 1 Where NumMov = @NumMov
  Update TFacturas Set MontoPagado = MontoPagado - @Monto, Fecha_Pago = NULL Where NumFactura = @NumFactura and NumSerie = @NumSerie
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt - @Monto Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, NumFactura, NumSerie, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, @NumFactura, @NumSerie, 8, 'Canc. Pago Factura', @Monto, getdate(), getdate(), getdate(), isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Monto)
END
GO
-- A payment to the company's account that no invoice takes (pagos_facturas: the rest of a payment spread over
-- invoices): the balance rises with a type 11 movement.
CREATE PROCEDURE dbo.PagoCuenta @NumEs int, @NumEmpresa int, @NumUsuario int, @Monto money, @Descripcion varchar(100), @Fecha datetime
AS
BEGIN
  Declare @SaldoAnt money
  If @Fecha Is Null Set @Fecha = getdate()
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt + @Monto, FechaUltAbono = @Fecha Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, 11, @Descripcion, @Monto, @Fecha, @Fecha, @Fecha, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) + @Monto)
END
GO
-- Cancels a payment to the account: the balance drops with a type 12 movement.
CREATE PROCEDURE dbo.CancPagoCuenta @NumEs int, @NumEmpresa int, @NumUsuario int, @Monto money, @Descripcion varchar(100), @Fecha datetime
AS
BEGIN
  Declare @SaldoAnt money
  If @Fecha Is Null Set @Fecha = getdate()
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @NumEmpresa
  Update TEmpresas Set Saldo = @SaldoAnt - @Monto Where NumEmpresa = @NumEmpresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @NumEmpresa, @NumUsuario, 12, @Descripcion, @Monto, @Fecha, @Fecha, @Fecha, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) - @Monto)
END
GO
-- The common part of every invoice cancellation (Cancelar_Factura, Cancelar_Factura_Vales): the invoice is
-- marked cancelled and a type 10 movement records it. @Abono is what goes back to the company's balance (the
-- part of the invoice still owed, when the charge goes away with the invoice); @Desmarcar = 1 frees the
-- invoice's sales (TMovs 2, 3) so that they can be invoiced again.
CREATE PROCEDURE dbo.CancelarFacturaComun @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int, @Abono int, @Desmarcar int
AS
BEGIN
  Declare @Monto money, @Adeudo money, @SaldoAnt money, @Empresa int
  Select @Empresa = NumEmpresa, @Monto = Monto, @Adeudo = Monto - MontoPagado From TFacturas
  Where NumFactura = @NumFactura and NumSerie = @NumSerie and Cancelada = 0
  If @Monto Is Null
  BEGIN
    RAISERROR('Factura cancelada o no encontrada', 16, 1)
    RETURN
  END
  If @Fecha Is Null Set @Fecha = getdate()
  Update TFacturas Set Cancelada = 1 Where NumFactura = @NumFactura and NumSerie = @NumSerie
  If @Desmarcar = 1
    Update TMovs Set NumFactura = 0, NumSerie = 0 Where NumFactura = @NumFactura and NumSerie = @NumSerie and TipoMov in (2, 3)
  If @Abono = 0 or @Adeudo < 0 Set @Adeudo = 0
  Select @SaldoAnt = isnull(Saldo, 0) From TEmpresas Where NumEmpresa = @Empresa
  Update TEmpresas Set Saldo = @SaldoAnt + @Adeudo Where NumEmpresa = @Empresa
  Insert Into TMovs (NumEs, NumEmpresa, NumUsuario, NumFactura, NumSerie, TipoMov, Descripcion, Monto, Fecha, FechaIni, FechaFact, SaldoAnt, Saldo)
  Values (@NumEs, @Empresa, @NumUsuario, @NumFactura, @NumSerie, 10, 'Cancelacion Factura', @Adeudo, @Fecha, @Fecha, @Fecha, isnull(@SaldoAnt, 0), isnull(@SaldoAnt, 0) + @Adeudo)
END
GO
-- Cash invoices (types 0, 3, 7, 10): the sales were paid when made; they are freed to be invoiced again.
CREATE PROCEDURE dbo.CancelarFacturaContado @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 0, 1
END
GO
-- Debit invoices (type 1): the sales came out of the prepaid balance; they are freed to be invoiced again.
CREATE PROCEDURE dbo.CancelarFacturaDebito @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 0, 1
END
GO
-- Credit invoices (types 2, 4), plain cancellation: the charge goes away with the invoice, so what it still
-- owed goes back to the company's balance; its sales stay with the cancelled invoice.
CREATE PROCEDURE dbo.CancelarFacturaCredito @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 1, 0
END
GO
-- Credit invoices, special cancellation (desmarcar): the sales are freed to be invoiced again, so the company
-- still owes them and its balance stays. @Descripcion ('--' from the caller) is not used.
CREATE PROCEDURE dbo.CancelarFacturaCreditoP @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int, @Descripcion varchar(100) = ''
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 0, 1
END
GO
-- Credit invoices with one VAT rate (type 9): as CancelarFacturaCredito.
CREATE PROCEDURE dbo.CancelarFacturaCredito1IVA @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 1, 0
END
GO
-- The 1 % charge on overdue invoices (type 8): the charge is undone, what it still owed goes back.
CREATE PROCEDURE dbo.CancelarFacturaUnoPorciento @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 1, 0
END
GO
-- Voucher invoices (type 5). Cancelar_Factura_Vales gives the state that each group of the invoice's vouchers
-- takes (@Vendidos: those in state 4, @Recibidos: 5, @Cancelados: 6; 3 = back to the warehouse, free of the
-- invoice; 6 = cancelled; 0 = left as they are); Cancelar_Factura gives none and leaves them.
CREATE PROCEDURE dbo.CancelarFacturaVales @NumEs int, @NumEmpresa int, @NumUsuario int, @Fecha datetime, @NumSerie int, @NumFactura int, @Vendidos int = 0, @Recibidos int = 0, @Cancelados int = 0
AS
BEGIN
  Exec CancelarFacturaComun @NumEs, @NumEmpresa, @NumUsuario, @Fecha, @NumSerie, @NumFactura, 1, 0
  If @Fecha Is Null Set @Fecha = getdate()
  Update TVales Set EstadoVale = Case EstadoVale When 4 Then @Vendidos When 5 Then @Recibidos Else @Cancelados End
  Where NumFactura = @NumFactura and NumSerie = @NumSerie
    and ((EstadoVale = 4 and @Vendidos > 0) or (EstadoVale = 5 and @Recibidos > 0) or (EstadoVale = 6 and @Cancelados > 0))
  Update TVales Set FechaCancelado = @Fecha Where NumFactura = @NumFactura and NumSerie = @NumSerie and EstadoVale = 6 and FechaCancelado Is Null
  Update TVales Set NumFactura = 0, NumSerie = 0 Where NumFactura = @NumFactura and NumSerie = @NumSerie and EstadoVale = 3
END
GO
-- Puts a failed electronic-invoice transaction back in the queue (listar_facturas, listar_solo_facturas,
-- estatus_factura_electronica): state 0 is pending, so the electronic-invoice service takes it again.
CREATE PROCEDURE dbo.FE_ReactivarTransaccion @NumTransaccion int
AS
BEGIN
  If Not Exists (Select * From TTransaccionesFacturaElectronica Where NumTransaccion = @NumTransaccion)
  BEGIN
    RAISERROR('Transaccion no encontrada', 16, 1)
    RETURN
  END
  Update TTransaccionesFacturaElectronica Set Estado = 0, Respuesta = '', Fecha = getdate() Where NumTransaccion = @NumTransaccion
END
GO
-- The state of a queued transaction (factFacturas.EsperarRespuesta polls it): the transaction with the name
-- of its stamped file, once the service has made one.
CREATE PROCEDURE dbo.FE_AUTO_EsperarRespuesta @NumTransaccion int
AS
BEGIN
  Select T.NumTransaccion, T.Operacion, T.Estado, T.Respuesta, T.FechaFactura, T.NumFactura, T.NumFacturaE, T.NumSerie, T.SerieE,
         NombreArchivo = isnull((Select Top 1 NombreArchivo From TFacturasElectronicas Where NumFacturaE = T.NumFacturaE and SerieE = T.SerieE and LTrim(RTrim(NombreArchivo)) <> ''), '')
  From TTransaccionesFacturaElectronica T Where T.NumTransaccion = @NumTransaccion
END
GO
-- The electronic-invoice transactions of a time range (estatus_factura_electronica, factFacturas.CargarTransacciones),
-- newest first: @Operacion '' is every operation (GeneraCFD, CancelaCFD, EnviarCFD); @SoloConError = 1 keeps the
-- ones the service ended with an error (states 3, 5, 7 and 9, as factFacturas.EsperarRespuesta reads them).
CREATE PROCEDURE dbo.FE_CargarTransacciones @FechaInicial datetime, @FechaFinal datetime, @Operacion varchar(50), @SoloConError int
AS
BEGIN
  Select T.NumTransaccion, T.Fecha, T.Operacion,
         Factura = isnull((Select LTrim(RTrim(Descripcion)) From TSeriesFact Where NumSerie = T.NumSerie), '') + LTrim(Str(T.NumFactura)),
         FacturaE = LTrim(RTrim(T.SerieE)) + LTrim(Str(T.NumFacturaE)), T.Estado, T.Respuesta
  From TTransaccionesFacturaElectronica T
  Where T.Fecha Between @FechaInicial and @FechaFinal
    and (LTrim(RTrim(@Operacion)) = '' or T.Operacion = @Operacion)
    and (@SoloConError = 0 or T.Estado in (3, 5, 7, 9))
  Order By T.NumTransaccion Desc
END
GO
-- An invoice's folio is one per series (modifica_facturas refuses a new folio that another invoice of the
-- series already has: "El No. de Factura Nuevo que quiere asignar ya Existe").
CREATE UNIQUE INDEX IX_TFacturas_Folio ON dbo.TFacturas (NumSerie, NumFactura)
GO
