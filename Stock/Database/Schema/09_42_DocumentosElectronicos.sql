-- The electronic documents that the menu's screens send besides the sale's invoice, read by 080 (FnFE's
-- VISTA_CABECERA_<kind>_DE and VISTA_DETALLE_<kind>_DE, columns named as the document's fields): the
-- credit note of Devolucion de Venta (DEVOLUCION, DEVOLUCIONDETALLE) and the remission note of Remisión
-- (REMISION, REMISIONDETALLE). Their numbers are establishment (3), point of issue (3) and number (7).

-- The credit note refers to its sale: by the sale's CDC when it went as an electronic invoice
-- (ELECTRONICO 1), else by the printed invoice's timbrado and number. Its reason is the return's, or
-- 2 (devolución).
CREATE VIEW VISTA_CABECERA_NOTADECREDITO_DE AS
SELECT DV.CODDEVOLUCION,
    CAST(SUBSTRING(DV.NUMDEVOLUCION, 1, 3) AS INT) AS establecimientoCodigo,
    CAST(SUBSTRING(DV.NUMDEVOLUCION, 4, 3) AS INT) AS puntoExpedicionCodigo,
    CAST(SUBSTRING(DV.NUMDEVOLUCION, 7, 7) AS INT) AS numeroDocumento,
    RTRIM(DV.TIMBRADO) AS numeroTimbrado,
    DV.FECHADEVOLUCION AS fechaHoraEmision,
    1 AS tipoImpuesto, 'PYG' AS monedaCodigo,
    CASE WHEN LEN(RTRIM(ISNULL(C.RUC, ''))) > 0 THEN 1 ELSE 2 END AS naturalezaReceptorCodigo,
    1 AS tipoOperacionCodigo,
    'PRY' AS paisReceptorCodigo,
    CASE WHEN LEN(RTRIM(ISNULL(C.RUC, ''))) > 0 THEN RTRIM(C.RUC) END AS rucReceptor,
    RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS razonSocialReceptor,
    RTRIM(C.TELEFONO) AS telefonoReceptor,
    RTRIM(C.EMAIL) AS mailReceptor,
    RTRIM(C.NUMCLIENTE) AS codCliente,
    ISNULL(M.NUMMOTIVOEMISION, 2) AS codigoMotivoEmision,
    DV.TOTALEXENTA AS subtotalVentaExento,
    DV.TOTALIVA AS liquidacionTotalIva,
    DV.TOTALGRAVADA AS totalBaseGravada,
    DV.TOTALDEVOLUCION AS totalVentaSinDescuento,
    DV.TOTALDEVOLUCION AS totalPagar,
    DV.TOTALDEVOLUCION AS montoTotalGs,
    CASE WHEN LEN(ISNULL(VD.CDC, '')) > 0 THEN 1 ELSE 0 END AS ELECTRONICO,
    VD.CDC AS cdcDocumentoReferenciado,
    1 AS tipoDocumentoAsociado,
    RTRIM(V.NROTIMBRADO) AS timbradoDocumentoReferenciado,
    CAST(SUBSTRING(V.NUMVENTA, 1, 3) AS INT) AS establecimientoCodigoAsociado,
    CAST(SUBSTRING(V.NUMVENTA, 4, 3) AS INT) AS puntoExpedicionCodigoAsociado,
    SUBSTRING(V.NUMVENTA, 7, 7) AS numeroDocumentoAsociado,
    V.FECHAVENTA AS fechaEmision
FROM DEVOLUCION DV
    JOIN CLIENTES C ON C.CODCLIENTE = DV.CODCLIENTE
    LEFT JOIN VENTAS V ON V.CODVENTA = DV.CODVENTA
    LEFT JOIN VENTASDE VD ON VD.CODVENTA = DV.CODVENTA
    LEFT JOIN MOTIVOEMISION M ON M.CODMOTIVOEMISION = DV.CODMOTIVOEMISION
GO

CREATE VIEW VISTA_DETALLE_NOTADECREDITO_DE AS
SELECT D.CODDEVOLUCION,
    CAST(D.CODPRODUCTO AS VARCHAR(20)) AS codigoInternoItem,
    RTRIM(P.DESPRODUCTO) AS descripcionItem,
    77 AS unidadMedida,
    D.CANTIDADDEVUELTA AS cantidadItem,
    D.PRECIOBRUTO AS precioUnitarioItem,
    D.PRECIOBRUTO * D.CANTIDADDEVUELTA AS valorTotalBrutoPorItem,
    D.PRECIOBRUTO * D.CANTIDADDEVUELTA AS valorTotalVentaItem,
    CASE WHEN D.IVA > 0 THEN 1 ELSE 3 END AS afectacionIvaCodigo,
    100 AS proporcionIvaCodigo,
    D.IVA AS tasaIvaCodigo,
    CASE WHEN D.IVA > 0 THEN ROUND(D.PRECIOBRUTO * D.CANTIDADDEVUELTA * 100 / (100 + D.IVA), 0) ELSE 0 END AS baseGravadaIva,
    CASE WHEN D.IVA > 0 THEN ROUND(D.PRECIOBRUTO * D.CANTIDADDEVUELTA * D.IVA / (100 + D.IVA), 0) ELSE 0 END AS liquidacionIva
FROM DEVOLUCIONDETALLE D
    LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO
GO

-- The remission note without an invoice, by CODREMISION, to the note's customer; its reason is the
-- note's, or 1 (traslado por ventas), issued by the issuer (1).
CREATE VIEW VISTA_CABECERA_NOTAREMISION_SINFAC_DE AS
SELECT R.CODREMISION,
    CAST(SUBSTRING(R.NUMREMISION, 1, 3) AS INT) AS establecimientoCodigo,
    CAST(SUBSTRING(R.NUMREMISION, 4, 3) AS INT) AS puntoExpedicionCodigo,
    CAST(SUBSTRING(R.NUMREMISION, 7, 7) AS INT) AS numeroDocumento,
    RTRIM(R.NROTIMBRADO) AS numeroTimbrado,
    R.FECHAENTREGA AS fechaHoraEmision,
    CASE WHEN LEN(RTRIM(ISNULL(C.RUC, ''))) > 0 THEN 1 ELSE 2 END AS naturalezaReceptorCodigo,
    1 AS tipoOperacionCodigo,
    'PRY' AS paisReceptorCodigo,
    CASE WHEN LEN(RTRIM(ISNULL(C.RUC, ''))) > 0 THEN RTRIM(C.RUC) END AS rucReceptor,
    RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS razonSocialReceptor,
    RTRIM(C.DIRECCION) AS direccionReceptor,
    RTRIM(C.TELEFONO) AS telefonoReceptor,
    RTRIM(C.EMAIL) AS mailReceptor,
    RTRIM(C.NUMCLIENTE) AS codCliente,
    ISNULL(M.NUMMOTIVOEMISION, 1) AS motivoEmisionCodigo,
    1 AS responsableEmisionCodigo,
    R.KMSRECORRIDOS AS kmsEstimadosRecorrido
FROM REMISION R
    JOIN CLIENTES C ON C.CODCLIENTE = R.CODCLIENTE
    LEFT JOIN MOTIVOEMISION M ON M.CODMOTIVOEMISION = R.CODMOTIVOEMISION
GO

CREATE VIEW VISTA_DETALLE_NOTAREMISION_SINFAC_DE AS
SELECT D.CODREMISION,
    CAST(D.CODPRODUCTO AS VARCHAR(20)) AS codigoInternoItem,
    RTRIM(P.DESPRODUCTO) AS descripcionItem,
    77 AS unidadMedida,
    D.CANTIDAD AS cantidadItem
FROM REMISIONDETALLE D
    LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO
GO

-- The branch of a collection point, whose voucher ranges (DETPC) the credit note's screen takes its
-- number and timbrado from.
CREATE TABLE SUCURSAL_COB (
    CODSUCURSALCOB NUMERIC(18,0) NOT NULL,
    CODSUCURSAL NUMERIC(18,0)
)
GO

-- The sale's carrier and driver (suppliers) and vehicle, which the sales screens save and read back
-- (Ventas, VentasConsignacion; the sales listing of 156 reads them too).
CREATE TABLE VENTAS (
    CODVENTA NUMERIC(18,0) NOT NULL,
    CODPROVEEDOR1 NUMERIC(18,0), CODPROVEEDOR2 NUMERIC(18,0), MARCAVEHICULO VARCHAR(50), CHAPAVEHICULO VARCHAR(20)
)
GO
