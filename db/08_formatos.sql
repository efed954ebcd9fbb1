-- privivan: the print format of conventional (non-electronic) invoices.
-- A format (TTFormatoFactura) places elements (TElementosFact) at a row, column, size and alignment
-- (TPosFactura, 1 = right, 2 = left); Facturas.ImprimirFactura renders an invoice of a non-electronic series with
-- the format of its series (TSeriesFact.NumFormatoFactura) into the text sent to the printer. Element kinds (Tipo):
-- 1 a field of the invoice (Igual names the column of DatosFacturaImpresion), 2 a field of each invoice line (Igual
-- names the column of TArticulosFactura; one row per line from the element's row, at most NumArtFact lines),
-- 3 a text of the user (its Descripcion; formato_factura adds them with numbers above 100).

-- DatosFacturaImpresion: the fields of one invoice that a format can print: folio, series, issue date, the
-- company's name and address, and the amounts (IVA from the invoice's rate, included in its amount).
CREATE PROCEDURE dbo.DatosFacturaImpresion @NumFactura int, @NumSerie int
AS
BEGIN
  SELECT F.NumFactura, Serie = LTrim(RTrim(S.Descripcion)), Fecha = F.Fecha_Emision, E.RazonSocial, E.RFC, E.Direccion, E.Colonia, E.Ciudad,
         E.CodigoPostal, F.Concepto, F.InfoAdicional, Subtotal = F.Monto - Round(F.Monto - F.Monto / (1 + F.IVA / 100), 2),
         IVA = Round(F.Monto - F.Monto / (1 + F.IVA / 100), 2), Total = F.Monto, ImporteLetra = F.Monto
  FROM TFacturas F
  INNER JOIN TSeriesFact S ON S.NumSerie = F.NumSerie
  LEFT JOIN TEmpresas E ON E.NumEmpresa = F.NumEmpresa
  WHERE F.NumFactura = @NumFactura AND F.NumSerie = @NumSerie
END
GO
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (1, 'Folio', 1, 'NumFactura')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (2, 'Serie', 1, 'Serie')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (3, 'Fecha', 1, 'Fecha')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (4, 'Razon Social', 1, 'RazonSocial')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (5, 'RFC', 1, 'RFC')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (6, 'Direccion', 1, 'Direccion')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (7, 'Colonia', 1, 'Colonia')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (8, 'Ciudad', 1, 'Ciudad')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (9, 'Codigo Postal', 1, 'CodigoPostal')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (10, 'Concepto', 1, 'Concepto')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (11, 'Subtotal', 1, 'Subtotal')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (12, 'IVA', 1, 'IVA')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (13, 'Total', 1, 'Total')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (14, 'Importe con Letra', 1, 'ImporteLetra')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (21, 'Cantidad', 2, 'Volumen')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (22, 'Descripcion Articulo', 2, 'Descripcion')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (23, 'Precio Unitario', 2, 'Precio')
INSERT INTO TElementosFact (NumElementoFact, Descripcion, Tipo, Igual) VALUES (24, 'Importe', 2, 'Monto')
GO
-- formato_factura saves a position by inserting it and updates it when the insert fails: one position per element
-- and format.
CREATE UNIQUE INDEX IX_TPosFactura ON dbo.TPosFactura (NumFormatoFactura, NumElementoFact)
GO
-- Format 0, the format of a series that has none chosen (the series pages store 0), for a letter page of 66 rows
-- with 10 invoice lines. The "no series" row of un-invoiced sales (NumSerie 0) prints nothing.
SET IDENTITY_INSERT TTFormatoFactura ON
INSERT INTO TTFormatoFactura (NumFormatoFactura, Descripcion, NumEs, NumArtFact, TamanoFact, Inicio, RenglonesTickets, ClavePemex, IVADesglosado, AjustarVolumen)
VALUES (0, 'FORMATO GENERAL', 1, 10, 66, 27, 5, '0', 1, 0)
SET IDENTITY_INSERT TTFormatoFactura OFF
UPDATE TSeriesFact SET NumFormatoFactura = NULL WHERE NumSerie = 0
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 2, 3, 60, 8, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 1, 3, 70, 10, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 3, 5, 70, 10, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 4, 8, 10, 60, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 5, 8, 70, 15, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 6, 9, 10, 60, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 7, 10, 10, 30, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 8, 10, 42, 25, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 9, 10, 70, 10, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 21, 14, 2, 10, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 22, 14, 14, 40, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 23, 14, 56, 12, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 24, 14, 70, 12, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 14, 26, 2, 66, 2)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 11, 26, 70, 12, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 12, 27, 70, 12, 1)
INSERT INTO TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) VALUES (0, 13, 28, 70, 12, 1)
GO
