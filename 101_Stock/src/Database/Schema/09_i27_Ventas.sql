-- The sales screens from VariacionPrecioCantidad to VentasManual: the tables and columns that their
-- reports (SentInformes.Informes.i27) and data members read and that no earlier file declares.
-- A table declared in an earlier file gains the columns listed here.

-- The cashiers' shifts that a sale is made in.
CREATE TABLE TURNO (
    CODTURNO NUMERIC(18,0) NOT NULL PRIMARY KEY, NUMTURNO VARCHAR(20), DESTURNO VARCHAR(100), CODEMPRESA NUMERIC(18,0)
)
GO
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL, CODTURNO NUMERIC(18,0)
)
GO
