-- The range printing and exporting screens (RangoImpresionTicket, RangoExportacionTicket): a sale's
-- print and PDF export marks, and the record of an exported invoice (enabled for another export until disabled).
CREATE TABLE VENTAS (
    ESTADOIMPRESION INT,
    ESTADOPDF INT
)
GO
CREATE TABLE VENTASREEXPORTACION (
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
