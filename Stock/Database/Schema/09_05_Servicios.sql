-- Visualiza (VisualizaServicesCMD.Program.Iniciar): the customer as it is posted to the service, the log of
-- each post, and the customer's mark and the id under which the service keeps it.
CREATE TABLE CLIENTES (
    CODCLIENTE NUMERIC(18,0) NOT NULL, VISUALIZA BIT, CODVISUALIZA VARCHAR(30), NUMFICHA_VISTA VARCHAR(30)
)
GO
CREATE TABLE ONDAVISUALIZALOG (
    CODCLIENTE NUMERIC(18,0), FECGRA DATETIME, JSONENVIADO VARCHAR(MAX), RESPUESTA VARCHAR(MAX),
    CODUSUARIO VARCHAR(20), TIPOFORMULARIO VARCHAR(50)
)
GO
CREATE VIEW V_MIGRACLIENTE_ELRIVO AS
SELECT CODCLIENTE, CONVERT(VARCHAR(20), CODCLIENTE) AS id_paciente_alterno, RTRIM(NOMBRE) AS nombre, RTRIM(APELLIDO) AS apellido,
       RTRIM(RUC) AS documento, RTRIM(DIRECCION) AS direccion, RTRIM(TELEFONO) AS telefono, RTRIM(EMAIL) AS email
FROM CLIENTES
GO

-- The mobile top-up (VentasDistribuidora.WS_paminicarga): MINICARGA calls the top-up service at @CADENA,
-- the address that carries the top-up, through OLE Automation. It gives the service's answer in
-- @RESPUESTA and returns the top-up's number that the service answered; where the service refused it,
-- the HTTP status made negative, and where it could not be called, the automation's HRESULT.
CREATE PROCEDURE MINICARGA @CADENA VARCHAR(2000), @RESPUESTA VARCHAR(8000) OUTPUT
AS
BEGIN
    DECLARE @OBJETO INT, @HR INT, @ESTADO INT
    EXEC @HR = sp_OACreate 'MSXML2.ServerXMLHTTP', @OBJETO OUT
    IF @HR <> 0 RETURN @HR
    EXEC @HR = sp_OAMethod @OBJETO, 'open', NULL, 'GET', @CADENA, 'false'
    IF @HR = 0 EXEC @HR = sp_OAMethod @OBJETO, 'send'
    IF @HR = 0 EXEC @HR = sp_OAGetProperty @OBJETO, 'status', @ESTADO OUT
    IF @HR = 0 EXEC @HR = sp_OAGetProperty @OBJETO, 'responseText', @RESPUESTA OUT
    EXEC sp_OADestroy @OBJETO
    IF @HR <> 0 RETURN @HR
    IF @ESTADO <> 200 RETURN -@ESTADO
    RETURN CONVERT(INT, @RESPUESTA)
END
GO
