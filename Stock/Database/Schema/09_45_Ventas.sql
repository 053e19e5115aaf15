-- The product line's own discount, which the sales screens (VentasLX, VentasSucursal) read from LINEA
-- when a product is entered and when its discount box is validated. LINEA gains this column.
CREATE TABLE LINEA (
    CODLINEA NUMERIC(18,0) NOT NULL, PORCENTAJEDESCUENTO NUMERIC(18,5)
)
GO
