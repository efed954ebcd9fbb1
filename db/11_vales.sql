-- Vouchers (vales): the state changes of estado_vales.aspx and the list of caducar_vales.aspx.
-- Voucher states (TTEstadoVale): 1 created, 2 printing, 3 printed (in stock, to invoice), 4 in transit
-- (invoiced or lent), 5 received back, 6 lost, 8 expired.
-- Each state change takes the range @ValeInicial..@ValeFinal of product @TipoVale, moves the vouchers
-- that are in the state it starts from, logs it and answers one row: Respuesta = 'OK', or 'ERROR'
-- when no voucher of the range was in that state.

CREATE PROCEDURE dbo.ValesEnTransitoRecibido @ValeInicial int, @ValeFinal int, @TipoVale int, @NumUsuario int, @Fecha datetime
AS
BEGIN
  SET NOCOUNT ON
  IF NOT EXISTS (SELECT * FROM TVales WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 4)
  BEGIN
    SELECT Respuesta = 'ERROR'
    RETURN
  END
  UPDATE TVales SET EstadoVale = 5, FechaRecibido = @Fecha
  WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 4
  INSERT INTO TBitacora (NumUsuario, NumProducto, Descripcion)
  VALUES (@NumUsuario, @TipoVale, 'Vales Recibidos: ' + CAST(@ValeInicial AS varchar(10)) + ' al ' + CAST(@ValeFinal AS varchar(10)))
  SELECT Respuesta = 'OK'
END
GO

CREATE PROCEDURE dbo.ValesRecibidoEnTransito @ValeInicial int, @ValeFinal int, @TipoVale int, @NumUsuario int, @Fecha datetime
AS
BEGIN
  SET NOCOUNT ON
  IF NOT EXISTS (SELECT * FROM TVales WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 5)
  BEGIN
    SELECT Respuesta = 'ERROR'
    RETURN
  END
  UPDATE TVales SET EstadoVale = 4, FechaRecibido = NULL
  WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 5
  INSERT INTO TBitacora (NumUsuario, NumProducto, Descripcion)
  VALUES (@NumUsuario, @TipoVale, 'Vales Regresados a Transito: ' + CAST(@ValeInicial AS varchar(10)) + ' al ' + CAST(@ValeFinal AS varchar(10)))
  SELECT Respuesta = 'OK'
END
GO

CREATE PROCEDURE dbo.ValesImpresoEnTransito @ValeInicial int, @ValeFinal int, @TipoVale int, @NumUsuario int, @Fecha datetime
AS
BEGIN
  SET NOCOUNT ON
  IF NOT EXISTS (SELECT * FROM TVales WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 3)
  BEGIN
    SELECT Respuesta = 'ERROR'
    RETURN
  END
  UPDATE TVales SET EstadoVale = 4, FechaTransito = @Fecha
  WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 3
  INSERT INTO TBitacora (NumUsuario, NumProducto, Descripcion)
  VALUES (@NumUsuario, @TipoVale, 'Vales Impresos a Transito: ' + CAST(@ValeInicial AS varchar(10)) + ' al ' + CAST(@ValeFinal AS varchar(10)))
  SELECT Respuesta = 'OK'
END
GO

CREATE PROCEDURE dbo.ValesPerdidos @ValeInicial int, @ValeFinal int, @TipoVale int, @NumUsuario int, @Fecha datetime
AS
BEGIN
  SET NOCOUNT ON
  IF NOT EXISTS (SELECT * FROM TVales WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale <> 6)
  BEGIN
    SELECT Respuesta = 'ERROR'
    RETURN
  END
  UPDATE TVales SET EstadoVale = 6, FechaCancelado = @Fecha
  WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale <> 6
  INSERT INTO TBitacora (NumUsuario, NumProducto, Descripcion)
  VALUES (@NumUsuario, @TipoVale, 'Vales Perdidos: ' + CAST(@ValeInicial AS varchar(10)) + ' al ' + CAST(@ValeFinal AS varchar(10)))
  SELECT Respuesta = 'OK'
END
GO

-- A found voucher goes back to the state its dates show: received, in transit, or printed.
CREATE PROCEDURE dbo.ValesEncontrados @ValeInicial int, @ValeFinal int, @TipoVale int, @NumUsuario int, @Fecha datetime
AS
BEGIN
  SET NOCOUNT ON
  IF NOT EXISTS (SELECT * FROM TVales WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 6)
  BEGIN
    SELECT Respuesta = 'ERROR'
    RETURN
  END
  UPDATE TVales SET FechaCancelado = NULL,
    EstadoVale = CASE WHEN FechaRecibido IS NOT NULL THEN 5 WHEN FechaTransito IS NOT NULL THEN 4 ELSE 3 END
  WHERE NumVale BETWEEN @ValeInicial AND @ValeFinal AND TipoVale = @TipoVale AND EstadoVale = 6
  INSERT INTO TBitacora (NumUsuario, NumProducto, Descripcion)
  VALUES (@NumUsuario, @TipoVale, 'Vales Encontrados: ' + CAST(@ValeInicial AS varchar(10)) + ' al ' + CAST(@ValeFinal AS varchar(10)))
  SELECT Respuesta = 'OK'
END
GO

-- Vouchers in transit for more than @Dias days, one row per invoice (NumFactura 0 / NumSerie 0: lent
-- vouchers, put in transit without an invoice). caducar_vales.aspx expires a row by NumFactura + NumSerie.
CREATE PROCEDURE dbo.RPValesCaducadosR @Dias int
AS
BEGIN
  SET NOCOUNT ON
  SELECT Vales = CAST(Count(*) AS varchar(10)) + ' (' + CAST(Min(TVales.NumVale) AS varchar(10)) + ' al ' + CAST(Max(TVales.NumVale) AS varchar(10)) + ')',
    Descripcion = Min(TProductos.Descripcion),
    Factura = IsNull(Min(TSeriesFact.Descripcion), '') + ' ' + CAST(TVales.NumFactura AS varchar(10)),
    RazonSocial = IsNull(Min(TEmpresas.RazonSocial), ''),
    FechaTransito = Convert(char(10), Min(TVales.FechaTransito), 103),
    DiasVencido = Max(DateDiff(day, TVales.FechaTransito, GetDate())),
    TVales.NumFactura, TVales.NumSerie
  FROM TVales
    INNER JOIN TProductos ON TProductos.Producto = TVales.TipoVale
    LEFT JOIN TSeriesFact ON TSeriesFact.NumSerie = TVales.NumSerie
    LEFT JOIN TFacturas ON TFacturas.NumFactura = TVales.NumFactura AND TFacturas.NumSerie = TVales.NumSerie
    LEFT JOIN TEmpresas ON TEmpresas.NumEmpresa = TFacturas.NumEmpresa
  WHERE TVales.EstadoVale = 4 AND DateDiff(day, TVales.FechaTransito, GetDate()) > @Dias
  GROUP BY TVales.NumFactura, TVales.NumSerie
  ORDER BY TVales.NumSerie, TVales.NumFactura
END
GO

-- The voucher catalogue: the elements a voucher format places (Tipo 1 a value read from Tabla,
-- Seleccionar as Igual; 2 the barcode; 3 the fixed text Descripcion), one format for a letter
-- printer (ESC @, then the barcode parameters of ESC ( B) and one voucher product that uses it.
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (1, 'Numero de Vale', 'NumVale', 'NumVale', 'TVales', 1)
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (2, 'Producto', 'Descripcion', 'Descripcion', 'TProductos', 1)
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (3, 'Monto', 'Monto', 'PrecioFact', 'TProductos', 1)
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (4, 'Estacion', 'RazonSocial', 'RazonSocial', 'TEstaciones', 1)
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (5, 'Codigo Barras', '', '', '', 2)
INSERT INTO TElementosVale (NumElementoVale, Descripcion, Igual, Seleccionar, Tabla, Tipo) VALUES (6, 'VALE DE COMBUSTIBLE', '', '', '', 3)
GO
INSERT INTO TTFormatoVale (Descripcion, TamanoVale, Inicio, n1, n2, k, m, s, v1, v2, c) VALUES ('VALE CARTA', 4, '27,64', 15, 0, 5, 2, 0, 60, 0, 0)
GO
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 6, 1, 0, 20, '2')
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 4, 1, 25, 30, '2')
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 2, 2, 0, 20, '2')
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 3, 2, 25, 10, '1')
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 1, 3, 0, 10, '1')
INSERT INTO TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) VALUES (1, 5, 4, 0, 20, '2')
GO
SET IDENTITY_INSERT TProductos ON
INSERT INTO TProductos (Producto, Codigo, Descripcion, Precio, PrecioFact, Tipo, Disponibles, FolioVales, Unidad, NumFormatoVale) VALUES (11, '11', 'VALE 100', 100, 100, 2, 0, 1, 'PZA', 1)
SET IDENTITY_INSERT TProductos OFF
GO
