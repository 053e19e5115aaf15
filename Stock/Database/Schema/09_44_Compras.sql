-- The withholdings of a purchase: SentCompras.Compras writes each with its payment line, amount,
-- currency and rates (InsertarCopia's INSERT) and reads them back by CODPAGO (DsRecorrerRetencion,
-- which the purchase copies CompraCOPIA and CompraCOPIAVerificacion run on each purchase shown).
-- COMPRASRETENCION gains these columns.
CREATE TABLE COMPRASRETENCION (
    CODRETEN NUMERIC(18,0), CODCOMPRA NUMERIC(18,0), CODPAGO NUMERIC(18,0), IMPORTE NUMERIC(18,5), CODMONEDA NUMERIC(18,0),
    COTIZACION1 NUMERIC(18,5), COTIZACION2 NUMERIC(18,5)
)
GO
