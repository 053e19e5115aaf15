-- The counter sales screens (VentasMinoristas, VentasMinoristasCaja, VentasMayoristas): the columns and
-- tables that their stock check, RUC check and gift cards (SentVentas.Ventas.MostradorComplementos) read and write.

-- Whether a product's stock is checked when sold, and whether it is a gift card.
CREATE TABLE PRODUCTOS (
    CODPRODUCTO NUMERIC(18,0) NOT NULL, CONTROLASTOCK NUMERIC(1,0), TDJREGALO NUMERIC(1,0)
)
GO
-- The customer's nature (person or company) and identification type.
CREATE TABLE CLIENTES (
    CODCLIENTE NUMERIC(18,0) NOT NULL, NATURALEZA NUMERIC(1,0), CODIDENTIFICACION NUMERIC(18,0)
)
GO
-- The gift cards of a branch, by batch (its days of validity); a sale sells one on a line.
CREATE TABLE LOTESTARJETAS (
    CODLOTETARJETA NUMERIC(18,0) NOT NULL PRIMARY KEY, CANTIDADDIAS INT
)
GO
CREATE TABLE TARJETAREGALO (
    CODTARJETA NUMERIC(18,0) NOT NULL PRIMARY KEY, NUMTARJETA NUMERIC(18,0), CODSUCURSAL NUMERIC(18,0), CODLOTETARJETA NUMERIC(18,0),
    CODVENTA NUMERIC(18,0), LINEANUMERO NUMERIC(18,0), CODPRODUCTO NUMERIC(18,0), MONTO NUMERIC(18,5), DIASVEN INT, DEBITO NUMERIC(18,0)
)
GO
-- The containers that went with a transfer (SentTransferencias writes them), and a transfer line's gross
-- quantity, which the wholesale sale reads when it takes a transfer in.
CREATE TABLE TRANSFERENCIAENVASE (
    CODTRANSFERENCIA NUMERIC(18,0) NOT NULL, CODPRODUCTO NUMERIC(18,0), LINEANUMERO NUMERIC(18,0), CODENVASE NUMERIC(18,0),
    CANTIDAD NUMERIC(18,5), PESO NUMERIC(18,5), CONTROLARPESO NUMERIC(1,0), LOTE VARCHAR(50), CONTROLARSTOCK NUMERIC(1,0)
)
GO
CREATE TABLE TRANSFERENCIASDETALLE (
    CODTRANSFERENCIA NUMERIC(18,0) NOT NULL, CANTIDADBRUTA NUMERIC(18,5)
)
GO
-- Whether a container's weight and stock count when a line takes it (the counter screens' container box).
CREATE TABLE ENVASE (
    CODENVASE NUMERIC(18,0) NOT NULL, CONTROLARPESO NUMERIC(1,0), CONTROLARSTOCK NUMERIC(1,0)
)
GO
