-- Inicio y trabajos sueltos.
-- Una tarjeta libre en existencia (TLocalizacionId 1) para el usuario de las pruebas de inicio (InicioTests).
INSERT INTO TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) VALUES ('3230000000000001', 0, 1, 0, 0)
-- Dependencias SIGGO del pago electrónico tipo 1 (exportar_ventas_pago_electronico, tipo_transaccion_pago_electronico_m
-- las edita): su descripción es las siglas de la empresa de la dependencia en el centro.
INSERT INTO TDependenciasSiggo (NumDependencia, Descripcion) VALUES (1, 'DEPENDENCIA 1')
INSERT INTO TDependenciasSiggo (NumDependencia, Descripcion) VALUES (2, 'DEPENDENCIA 2')
GO
