-- The tables the A-U screens (issue 19) read and write that no other file declares.

-- Productos en Falta (MDIStock2.13): the products marked missing in a branch, FALTA 1 while they are.
CREATE TABLE FALTA_PROD (
    CODPRODUCTO NUMERIC(18,0) NOT NULL, CODUSUARIO NUMERIC(18,0), CODEMPRESA NUMERIC(18,0), CODSUCURSAL NUMERIC(18,0),
    FECHAFALTA DATETIME, FALTA INT
)
GO

-- Autofactura (and the debit notes' collection branch): the collection branches of a company, with
-- the establishment and dispatch point of their vouchers' numbers.
CREATE TABLE SUCURSAL_COB (
    CODSUCURSALCOB NUMERIC(18,0) NOT NULL PRIMARY KEY, CODEMPRESA NUMERIC(18,0), ESTABLECIMIENTO VARCHAR(3), PUNTO_EXPEDICION VARCHAR(3)
)
GO

-- Ajustes (telephone goods, AjustesNuevo): the adjustment's expiry date.
CREATE TABLE AJUSTE (
    CODAJUSTE NUMERIC(18,0) NOT NULL, FECHAVENCIMIENTO DATETIME
)
GO
