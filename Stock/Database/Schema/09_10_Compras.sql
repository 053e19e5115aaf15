-- The import purchase (ComprasImportacion through SentComprasImportacion): the expenses' total
-- prorated over its lines, and whether its discount takes part in the prorated cost.
CREATE TABLE COMPRAS (
    TOTALPRORRATEO NUMERIC(18,5),
    AFECTATOTALPRORRATEO INT
)
GO
-- The purchase screens CompraCOPIA, CompraCOPIAFennobex and CompraCOPIAVerificacion
-- (SentCompras.Compras): the purchase's PDA, giro phone and check; each line's deposit, batch,
-- expiry and discount; the TPY ranges that Modificar writes; the accounting lines by expense type.
CREATE TABLE COMPRAS (
    NUMEROTOL VARCHAR(20),
    CELGIRO VARCHAR(20),
    VERIFICADO INT
)
GO
CREATE TABLE COMPRASDETALLE (
    CODSUCURSAL NUMERIC(18,0),
    LOTE VARCHAR(50),
    FECHAVCTO DATETIME,
    PORCENDES NUMERIC(18,5)
)
GO
CREATE TABLE TPY (
    CODTPY NUMERIC(18,0) NOT NULL PRIMARY KEY, CODCOMPRA NUMERIC(18,0), CODSUCURSAL NUMERIC(18,0), CODPRODUCTO NUMERIC(18,0), NUMTPY VARCHAR(50),
    CANTIDAD NUMERIC(18,5), FECGRA DATETIME, CODUSUARIO NUMERIC(18,0), CODEMPRESA NUMERIC(18,0), ESTADO INT, FECHACOMPRA DATETIME
)
GO
CREATE TABLE COMPRASTIPOGASTO (
    CODCOMPRA NUMERIC(18,0) NOT NULL, LINEA INT, CODPLANCUENTA NUMERIC(18,0), IMPORTEEXENTA NUMERIC(18,5), IMPORTEGRAVADA NUMERIC(18,5),
    TIPOMOVIMIENTO INT, DESMOVIMIENTO VARCHAR(100), CODTIPOGASTO NUMERIC(18,0)
)
GO
-- The retention that the CompraCOPIA screens propose (the company's first by priority), and the
-- branch of each cost centre that they take as the branch's default.
CREATE TABLE TIPORETENCION (
    CODTIPORETEN NUMERIC(18,0) NOT NULL PRIMARY KEY, CODEMPRESA NUMERIC(18,0), PORCENTAJE NUMERIC(18,5), BASEMINIMA NUMERIC(18,5), PRIORIDAD INT
)
GO
CREATE TABLE CENTROCOSTO (
    CODSUCURSAL NUMERIC(18,0)
)
GO
