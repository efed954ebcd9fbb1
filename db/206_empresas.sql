-- privivan: stored procedures of the fleet-credit companies (issue 6): credits and charges to a company's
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
