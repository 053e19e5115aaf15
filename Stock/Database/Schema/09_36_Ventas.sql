-- The product's weight, which Ventas por Marca y Cliente lists.
CREATE TABLE PRODUCTOS (
    CODPRODUCTO NUMERIC(18,0) NOT NULL,
    PESO NUMERIC(18,5)
)
GO
