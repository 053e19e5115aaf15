-- The tables the A-U screens read and write that no other file declares.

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

-- The hidden timer form (FormTimer): the quote's follow-up notice already given (ESTADOCORREO: 0
-- none, 1 at 24 hours, 2 at 48), the log of notices and movements that its daily mails list
-- (CLASE: 1 invoices, 2 quotes, 3 adjustments, 4 credit notes, 5 inventories, 6 price changes,
-- 7 receipts, 8 receipts from norvodor, 9 cash closings) and the daily mails already sent.
CREATE TABLE PRESUPUESTOVENTAS (
    CODPRESUPUESTO NUMERIC(18,0) NOT NULL, ESTADOCORREO INT
)
GO
CREATE TABLE MOVIMIENTOCORREO (
    CLASE INT, FECHA DATETIME, COMPROBANTE VARCHAR(60), NUMERO VARCHAR(40), MOVIMIENTO VARCHAR(400), ESTADO VARCHAR(100),
    VENDEDOR VARCHAR(100), CLIENTE VARCHAR(150), FECHACOMPROBANTE VARCHAR(10), NUMCLIENTE VARCHAR(40), MONTO VARCHAR(40), OBSERVACION VARCHAR(200)
)
GO
CREATE TABLE CONTROLCORREO (
    FECHA VARCHAR(10), HORA VARCHAR(5)
)
GO

-- Nota de Crédito (NotaCredito, through SentNotaCredito.NotaCredito): the note's timbrado and its kind of
-- transaction (VENTASCONFIG's).
CREATE TABLE DEVOLUCION (
    CODDEVOLUCION NUMERIC(18,0) NOT NULL, NROTIMBRADO VARCHAR(20), CODTIPOTRANSACCION NUMERIC(18,0)
)
GO
