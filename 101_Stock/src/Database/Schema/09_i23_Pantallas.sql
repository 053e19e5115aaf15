-- i23: what the screens M and O read and write.
-- Mantenimiento de Vencimientos (MantenimientoVcto, SentMantenimientoVcto) and the swaps: the stock of a branch by expiry date and lot.
CREATE TABLE PRODUCTOSUCURSALVENCIMIENTO (
    CODPRODUCTO NUMERIC(18,0) NOT NULL,
    CODSUCURSAL NUMERIC(18,0) NOT NULL,
    CANTIDAD NUMERIC(18,5),
    STOCKINICIAL NUMERIC(18,5),
    ULTIMOINVENTARIO DATETIME,
    UBICACION VARCHAR(50),
    FECGRA DATETIME,
    COSTOPPALCIERRE NUMERIC(18,5),
    CANTIDADLIMITE NUMERIC(18,5),
    FECHAVCTO DATETIME,
    LOTE VARCHAR(50)
)
GO
