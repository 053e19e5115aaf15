-- Control de Carga de Remisión (ControlEnvioRemisión) filters the sales by delivery date,
-- price kind and the customer's zone.
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL,
    FECHAENTREGA DATETIME,
    TIPOPRECIO NUMERIC(18,0)
)
GO
CREATE TABLE ZONA (
    CODZONA NUMERIC(18,0) NOT NULL PRIMARY KEY,
    CODEMPRESA NUMERIC(18,0),
    NUMZONA VARCHAR(20),
    DESZONA VARCHAR(200)
)
GO
