-- The motel's webhook (FrmHabitaciones, Ventas.ProcesarWebhooksPendientes): where the rooms' sales are posted, and which were.
CREATE TABLE CONFIGURACIONWEBHOOK (
    [URL] VARCHAR(300),
    AUTHTOKEN VARCHAR(300),
    MAXREINTENTO INT
)
GO
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL,
    WEBHOOKESTADO INT,
    WEBHOOKREINTENTOS INT
)
GO
