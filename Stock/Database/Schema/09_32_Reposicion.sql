-- The stock days to keep and the stock ceiling that Reposición Nueva proposes (configuration row 1).
CREATE TABLE VENTASCONFIG (
    CODCONFIG NUMERIC(18,0) NOT NULL,
    STOCKMANTENER NUMERIC(18,0),
    STOCKTOPE NUMERIC(18,0)
)
GO
