-- The movement, statistics and ranking listings of Informes (Ventas, Devoluciones, Estadísticos,
-- Ranking): the columns that their screens filter on. A table declared in an earlier file gains the
-- columns listed here.

CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL PRIMARY KEY, TIPOPRECIO INT
)
GO
