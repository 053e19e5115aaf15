-- The change given and the collector of a cash entry that collects a sale, as the sale's save writes them
-- (SentVentas.Ventas) and the reprint of its ticket reads them (Reimpresión Masiva).
CREATE TABLE CAJAINGRESOS (
    CODINGRESO NUMERIC(18,0) NOT NULL PRIMARY KEY,
    VUELTO NUMERIC(18,2),
    CODCOBRADOR NUMERIC(18,0)
)
GO
-- The voucher type of a delivery, by which Reimpresión de Remisión finds the delivery of a number.
CREATE TABLE VENTASENTREGA (
    CODVENTA NUMERIC(18,0) NOT NULL,
    CODCOMPROBANTE NUMERIC(18,0)
)
GO
