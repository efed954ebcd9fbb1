-- privivan: stored procedures of invoicing (issue 9)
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
