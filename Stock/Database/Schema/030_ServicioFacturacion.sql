-- What the electronic-invoicing web-service clients (JalreNix Ws and RucConsulta, through
-- SentVentas.Ventas and Funcion.Funcion) read and write: the service address in VENTASCONFIG and the
-- logs of each exchange.

ALTER TABLE VENTASCONFIG ADD FAC_URL VARCHAR(200)
GO

CREATE TABLE LOGFACTURAELECTRONICA (
    CODIGO NUMERIC(18,0),
    CODTIPOMOV SMALLINT,
    MENSAJE VARCHAR(MAX),
    ENVIADO VARCHAR(MAX),
    RESPUESTA VARCHAR(MAX),
    FECGRA DATETIME
)
GO

CREATE TABLE LOGRUC (
    RUC VARCHAR(30),
    TIPO INT,
    MENSAJE VARCHAR(MAX),
    FECGRA DATETIME
)
GO
