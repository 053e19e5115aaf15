-- The pharmacy and manual sale screens (VentasFarmacia, VentasFarmaciaManuales, VentasManual): what
-- SentVentas.Ventas.Farmacia and Funcion.Farmacia read and write beside the counter sale. A table declared in
-- an earlier file gains the columns listed here.

-- The sale's doctor, technical doctor, cost centre, clinic of origin and remark, and its printings.
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL, CODMEDICO NUMERIC(18,0), CODMEDICOTECNICO NUMERIC(18,0), CODCENTRO NUMERIC(18,0),
    CODCLINICA NUMERIC(18,0), CLINICAORIGEN VARCHAR(80), OBSERVACION VARCHAR(200), IMPRESO INT
)
GO
-- The bank deposits of a sale's income, one per payment line.
CREATE TABLE CAJADEPOSITOS (
    CODFORMACOBRO INT, CODINGRESO NUMERIC(18,0), CODBANCO NUMERIC(18,0), NUMCUENTA VARCHAR(50), NUMDEPOSITO VARCHAR(50),
    CODTIPOCREDITO NUMERIC(18,0), FECHA VARCHAR(10)
)
GO
-- The product families whose products are sold without VAT.
CREATE TABLE FAMILIA (
    CODFAMILIA NUMERIC(18,0) NOT NULL, EXENTA INT
)
GO
-- The order lines that a sale could not cover (the sale screens offer them to the customer's next sale).
CREATE TABLE PEDIDONOCUBIERTO (
    CODPEDIDO NUMERIC(18,0), CODPRODUCTO NUMERIC(18,0), CANTIDADPEN NUMERIC(18,5), ESTADO VARCHAR(1), FECHAVENTA DATETIME
)
GO
