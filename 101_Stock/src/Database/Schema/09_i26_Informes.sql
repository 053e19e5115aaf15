-- i26: what the screens R read.
-- Listado de Cobranzas por Cobrador and Consulta de Cobranzas: the turn of a sale (1 morning, 2 afternoon), which 068's Ventas writes.
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL PRIMARY KEY,
    HORARIO NUMERIC(18,0)
)
GO
