-- The manual sale screen (VentasManuales): the retentions of a sale's collection as it saves them,
-- and the record of a printed invoice (enabled for another print until disabled).
CREATE TABLE VENTASRETENCION (
    CODVENTA NUMERIC(18,0) NOT NULL,
    CODFORMACOBRO NUMERIC(18,0),
    NUMRETENCION VARCHAR(20),
    FECHARETENCION VARCHAR(10)
)
GO
CREATE TABLE VENTASREIMPRESION (
    CODVENTA NUMERIC(18,0) NOT NULL,
    CODUSUARIO NUMERIC(18,0),
    CODEMPRESA NUMERIC(18,0),
    CODSUCURSAL NUMERIC(18,0),
    CODCOMPROBANTE NUMERIC(18,0),
    NUMERO VARCHAR(50),
    HABILITADA INT,
    FECGRA DATETIME
)
GO
