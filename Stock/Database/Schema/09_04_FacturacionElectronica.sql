-- What the SOAP e-invoice client of JalreNix (Ws.ProcesarLotePorFactura, through
-- Funcion.InsertarKuDE) writes in the header of the movement it sends, and the screens read back: the
-- CDC, the KuDE and the signed XML (both in base64) and the authority's state.

CREATE TABLE VENTAS (CODVENTA NUMERIC(18,0) NOT NULL, CDC VARCHAR(50), KUDE VARCHAR(MAX), XML_FIRMADO VARCHAR(MAX), ESTADOSET VARCHAR(100))
GO
CREATE TABLE TRANFERENCIA (CODTRANSFERENCIA NUMERIC(18,0) NOT NULL, CDC VARCHAR(50), KUDE VARCHAR(MAX), XML_FIRMADO VARCHAR(MAX), ESTADOSET VARCHAR(100))
GO
