-- i25: what the screens P and T read and write.
-- Configuración de Producción de Huevos (ProduccionConfigHuevos, SentProduccionConfig.ProduccionConfigHuevo): each egg with its chick, discard and discarded egg.
CREATE TABLE PRODUCCIONCONFIGHUEVOS (
    CODCONFIGURACION NUMERIC(18,0) NOT NULL,
    CODUSUARIO NUMERIC(18,0),
    CODEMPRESA NUMERIC(18,0),
    CODHUEVO NUMERIC(18,0),
    CODPOLLITOBB NUMERIC(18,0),
    CODDESCARTE NUMERIC(18,0),
    CODHUEVODESCARTE NUMERIC(18,0),
    FECGRA DATETIME
)
GO
