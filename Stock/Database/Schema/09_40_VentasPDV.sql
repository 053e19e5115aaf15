-- The point-of-sale screen VentasPDVnuevo (sentTipoListaPrecio.TipoListaPrecio): the price lists that
-- each collector may sell with.
CREATE TABLE COBRADORTIPOLISTA (
    CODCOBRADOR NUMERIC(18,0) NOT NULL, CODLISTA NUMERIC(18,0) NOT NULL, PRIMARY KEY (CODCOBRADOR, CODLISTA)
)
GO
