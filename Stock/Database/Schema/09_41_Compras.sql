-- The chequebooks: a bank account's cheques of one type, the last number used (ULTIMONUMERO) and the
-- last one it holds (RANGO2). The purchase screens' payment panels read the next number when their
-- cheque type box is left (CompraImportacion, Compras, ComprasFormaPago), which closing the screen
-- also does; the debits' saves move it on (SentDebitos, SentAcopio).
CREATE TABLE CHEQUERA (
    CODEMPRESA NUMERIC(18,0), CODBANCO NUMERIC(18,0), CODTIPOCHEQUE NUMERIC(18,0), NUMCUENTA VARCHAR(30),
    RANGO2 NUMERIC(18,0), ULTIMONUMERO NUMERIC(18,0)
)
GO
