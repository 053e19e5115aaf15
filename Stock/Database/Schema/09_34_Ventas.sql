-- The sales screens from VariacionPrecioCantidad to VentasManual: the tables and columns that their
-- reports (SentInformes.Informes.TicketsVentas) and data members read and that no earlier file declares.
-- A table declared in an earlier file gains the columns listed here.

-- The cashiers' shifts that a sale is made in.
CREATE TABLE TURNO (
    CODTURNO NUMERIC(18,0) NOT NULL PRIMARY KEY, NUMTURNO VARCHAR(20), DESTURNO VARCHAR(100), CODEMPRESA NUMERIC(18,0)
)
GO
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL, CODTURNO NUMERIC(18,0), CODRUTA NUMERIC(18,0)
)
GO

-- The sale-change screen (Ventas_modifica): the work orders (O.T.) it invoices, with their labour
-- amount and the materials asked for and given back, the stock transfers (ACR) it invoices, and the
-- labour product of the sales settings.
CREATE TABLE OTCABECERA (
    CODOT NUMERIC(18,0) NOT NULL PRIMARY KEY, NUMOT VARCHAR(20), CODCLIENTE NUMERIC(18,0), FECHACIERRE DATETIME, IMPORTEMANOOBRA NUMERIC(18,2), CODEMPRESA NUMERIC(18,0)
)
GO
CREATE TABLE OTPEDIDOCABECERA (CODOTPEDIDO NUMERIC(18,0) NOT NULL PRIMARY KEY, CODOT NUMERIC(18,0))
GO
CREATE TABLE OTPEDIDODETALLE (CODOTPEDIDO NUMERIC(18,0) NOT NULL, CODPRODUCTO NUMERIC(18,0), CANTIDAD NUMERIC(18,5))
GO
CREATE TABLE OTDEVOLUCIONCABECERA (CODOTDEVOLUCION NUMERIC(18,0) NOT NULL PRIMARY KEY, CODOTPEDIDO NUMERIC(18,0), CODEMPRESA NUMERIC(18,0))
GO
CREATE TABLE OTDEVOLUCIONDETALLE (CODOTDEVOLUCION NUMERIC(18,0) NOT NULL, CODPRODUCTO NUMERIC(18,0), CANTIDAD NUMERIC(18,5))
GO
CREATE TABLE VENTASOT (CODVENTA NUMERIC(18,0) NOT NULL, CODOT NUMERIC(18,0))
GO
CREATE TABLE VENTASASR (CODVENTA NUMERIC(18,0) NOT NULL, CODTRANSFERENCIA NUMERIC(18,0))
GO
CREATE TABLE TRANFERENCIA (CODTRANSFERENCIA NUMERIC(18,0) NOT NULL, ASR INT)
GO
CREATE TABLE VENTASCONFIG (CODEMPRESA NUMERIC(18,0), MANOOBRA NUMERIC(18,0), PORCENRECARGOCREDITO NUMERIC(18,2), DIAPROMO INT)
GO

-- The warehouse sales screen (VentasLX): the promotions by family, line or rubro, their discount, dates
-- and weekdays, and the sale type they are for (0 cash, 1 credit, 2 both), that it looks a product up in.
CREATE TABLE PROMOCION (
    CODPROMOCION NUMERIC(18,0) NOT NULL, CODFAMILIA NUMERIC(18,0), CODLINEA NUMERIC(18,0), CODRUBRO NUMERIC(18,0), PORCENDESC NUMERIC(18,2),
    DESDEFECHA DATETIME, HASTAFECHA DATETIME, LUN INT, MAR INT, MIE INT, JUE INT, VIE INT, SAB INT, DOM INT, TIPOVENTA INT
)
GO

-- The quantity of a sale's line sold beyond the stock with an authorization, and who gave it (VentasLX's ticket).
CREATE TABLE VENTASDETALLE (CODVENTA NUMERIC(18,0) NOT NULL, CANTIDADAUTORIZADA NUMERIC(18,5), AUTORIZADOPOR NUMERIC(18,0))
GO

-- The order lines that a sale could not cover (pending, ESTADO 'P'), which the warehouse sales screen
-- offers again and clears when covered or 60 days after its sale (SentVentasAut's members of Ventas).
CREATE TABLE PEDIDONOCUBIERTO (
    CODPEDIDO NUMERIC(18,0) NOT NULL, CODPRODUCTO NUMERIC(18,0) NOT NULL, CANTIDADPEN NUMERIC(18,5), ESTADO VARCHAR(1), FECHAVENTA DATETIME
)
GO

-- A customer blocked for sales (1), which the warehouse sales screen checks before it sells to one.
CREATE TABLE CLIENTES (CODCLIENTE NUMERIC(18,0) NOT NULL, BLOQUEADO INT)
GO
