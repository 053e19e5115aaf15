-- The import purchase (ComprasImportacion through SentComprasImportacion): the expenses' total
-- prorated over its lines, and whether its discount takes part in the prorated cost.
CREATE TABLE COMPRAS (
    TOTALPRORRATEO NUMERIC(18,5),
    AFECTATOTALPRORRATEO INT
)
GO
