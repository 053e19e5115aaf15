-- Stock > Módulos > Cargar Módulos (ModuloSistema): the catalogue of the modules of each system.

CREATE TABLE MODULOSISTEMAS (
    CODMODULO NUMERIC(18,0) NOT NULL PRIMARY KEY, DESCRIPCION VARCHAR(100), MEDIO INT, SISTEMA VARCHAR(50), FECGRA DATETIME
)
GO
