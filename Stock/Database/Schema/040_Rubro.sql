-- Table of the Rubro screen (Archivos > Tablas > Grupos > Rubro, SentRubro.Rubro): the product groups
-- of each company.

CREATE TABLE RUBRO (
    CODRUBRO NUMERIC(18,0) NOT NULL,
    CODLINEA NUMERIC(18,0),
    CODUSUARIO NUMERIC(18,0),
    CODEMPRESA NUMERIC(18,0),
    NUMRUBRO VARCHAR(50),
    DESRUBRO VARCHAR(200),
    FECGRA DATETIME,
    CONSTRAINT PK_RUBRO PRIMARY KEY (CODRUBRO)
)
GO
