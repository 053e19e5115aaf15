-- The doses of the vending machines' lines (1 to 5), which the debit note screens multiply by each line's counter (Funcion.cmdText).
CREATE TABLE MAQUINADETALLE (
    CODMAQUINA NUMERIC(18,0) NOT NULL,
    CODLINEA VARCHAR(10) NOT NULL,
    CANTIDAD NUMERIC(18,4)
)
GO
